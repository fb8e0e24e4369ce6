''' <summary>
''' What the tests of the screens share: the INI beside the program, the file dialog, and two
''' drivers of modal dialogs, each from a timer: Answering for work that opens dialogs, Play for a
''' screen that FormMenu opens.
''' </summary>
Friend Module Screens
    Sub Ini(key As String, value As String)
        Config.WritePrivateProfileString("Application Settings", key, value, Config.IniFilePath)
    End Sub

    Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(All(k)))
    End Function

    Function IsFileDialog(f As Form) As Boolean
        Return All(f).OfType(Of ComboBox)().Any(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function

    ''' <summary>Types a path into the topmost (Mono) file dialog and accepts it: "" keeps the proposed name, Nothing cancels.</summary>
    Sub FileName(path As String)
        Dim d = Application.OpenForms.Cast(Of Form)().Last()
        If path <> "" Then All(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        CType(If(path Is Nothing, d.CancelButton, d.AcceptButton), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs work, which opens modal dialogs, while a timer answers them: step i is handed the
    ''' topmost form and returns the action to queue on it, or Nothing while that form is not its one.
    ''' </summary>
    Sub Answering(work As Action, ParamArray steps As Func(Of Form, Action)())
        Dim i As Integer = 0, deadline = Now.AddSeconds(30)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim top = Application.OpenForms.Cast(Of Form)().Last()
                                   Dim act = If(i < steps.Length, steps(i)(top), Nothing)
                                   If act IsNot Nothing Then
                                       i += 1 : top.BeginInvoke(act)
                                   ElseIf Now > deadline AndAlso Not TypeOf top Is FormMenu Then
                                       top.Close()
                                   End If
                               End Sub
            t.Start()
            work()
        End Using
        Assert.Equal(steps.Length, i)
    End Sub

    ''' <summary>A step of Answering that acts on the topmost form when it is a T (and ready).</summary>
    Function Answer(Of T As Form)(act As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing) As Func(Of Form, Action)
        Return Function(f) If(TypeOf f Is T AndAlso (ready Is Nothing OrElse ready(CType(f, T))), CType(Sub() act(CType(f, T)), Action), Nothing)
    End Function

    ''' <summary>
    ''' Opens FormMenu, presses the button that open picks and, once the screen (the last T) is
    ''' open, runs one step per tick while busy is False for the open forms and no step is still
    ''' running, unless a dialog is on top for the next step to answer. Each step runs from a
    ''' one-shot timer (a Mono timer does not tick inside its own handler, and BeginInvoke would
    ''' restore the culture a step changes). Closes everything after the last step (or 60 s) and
    ''' rethrows what a step threw. Returns the last screen opened.
    ''' </summary>
    Function Play(Of T As Form)(open As Func(Of FormMenu, Button), busy As Func(Of Form(), Boolean), ParamArray steps As Action(Of T)()) As T
        Dim menu As New FormMenu, screen As T = Nothing, i = -1, running = 0, failure As Exception = Nothing
        Dim deadline = Now.AddSeconds(60), tick As New Timer With {.Interval = 200}
        Dim post = Sub(a As Action, counted As Integer)
                       running += counted
                       Dim once As New Timer With {.Interval = 1}
                       AddHandler once.Tick, Sub()
                                                 once.Dispose()
                                                 Try
                                                     a()
                                                 Catch ex As Exception
                                                     failure = If(failure, ex)
                                                 End Try
                                                 running -= counted
                                             End Sub
                       once.Start()
                   End Sub
        AddHandler tick.Tick,
            Sub()
                Dim forms = Application.OpenForms.Cast(Of Form)().ToArray()
                Dim box = forms.FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box IsNot Nothing Then failure = If(failure, New Exception("Message: " & box.Text)) : box.Close() : Return
                If Now > deadline Then failure = If(failure, New TimeoutException(String.Join(",", forms.Select(Function(f) f.Name))))
                screen = If(forms.OfType(Of T)().LastOrDefault(), screen)
                Dim top = forms.Last()
                If failure Is Nothing AndAlso (busy(forms) OrElse running > 0 AndAlso (top Is menu OrElse top Is screen)) Then Return
                If i < 0 Then
                    i = 0 : post(Sub() open(menu).PerformClick(), 0)
                ElseIf i < steps.Length AndAlso failure Is Nothing Then
                    If screen Is Nothing Then Return
                    Dim s = steps(i), f = screen
                    i += 1 : post(Sub() s(f), 1)
                ElseIf forms.Length > 1 Then
                    top.Close()
                Else
                    tick.Stop() : menu.Close()
                End If
            End Sub
        tick.Start()
        Application.Run(menu)
        If failure IsNot Nothing Then Throw New Exception("step " & i, failure)
        Return screen
    End Function
End Module
