Public Class MenuTests
    Implements IDisposable

    Private ReadOnly Saved As String = File.ReadAllText(SeldeZa.Config.IniFilePath)

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(SeldeZa.Config.IniFilePath, Saved)
    End Sub

    ''' <summary>
    ''' The menu starts with the program's title and version, and bits 0, 1 and 2 of the INI's
    ''' Processing value hide the log and switch buttons and show the serial button.
    ''' </summary>
    <Fact>
    Public Sub MenuStartsAndProcessingPicksTheButtons()
        For Each flag In {0, 7}
            Ini("Processing", flag.ToString())
            Using menu As New SeldeZa.FormMenu
                menu.Show()
                Application.DoEvents()
                Assert.Matches("^SeldeZa Ver\.\d+\.\d+\.\d+\.\d+$", menu.Text)
                Assert.Equal(flag = 0, menu.ButtonLog.Visible)
                Assert.Equal(flag = 0, menu.ButtonDIP.Visible)
                Assert.Equal(flag = 7, menu.ButtonSerial.Visible)
                Assert.True(menu.ButtonPort.Visible)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' A stored port that fails its check makes an operation ask for one (FormPort with its
    ''' message); Cancel stops the operation. The port button asks without the message, and the
    ''' chosen port is written to the INI.
    ''' </summary>
    <Fact>
    Public Sub PortIsAskedForWhenItFailsAndChosenPortIsStored()
        AppInfo.PortNumber = "/nonexistent/ttyNone"
        Using menu As New SeldeZa.FormMenu
            menu.Show()
            Answering(AddressOf menu.ButtonLog.PerformClick,
                      Answer(Of FormPort)(Sub(f) f.ButtonCancel.PerformClick(), Function(f) f.LabelMessage.Visible))
            Assert.Single(Application.OpenForms)
            Answering(AddressOf menu.ButtonPort.PerformClick,
                      Answer(Of FormPort)(Sub(f)
                                              f.ComboPort.Text = "/tmp/ttyChosen"
                                              f.ButtonOK.PerformClick()
                                          End Sub, Function(f) Not f.LabelMessage.Visible))
        End Using
        AppInfo.LoadSettings()
        Assert.Equal("/tmp/ttyChosen", AppInfo.PortNumber)
    End Sub

    ''' <summary>
    ''' The serial button (Processing bit 2) opens DialogSerialCode: an empty code is refused with
    ''' a message and nothing is sent; a good code reaches the unit and DialogExec shows the result.
    ''' </summary>
    <Fact>
    Public Sub SerialCodeIsCheckedAndWrittenToTheUnit()
        Ini("Processing", "4")
        Using line As New UnitLine("-system 5"), menu As New SeldeZa.FormMenu
            menu.Show()
            Dim message As String = "", result As String = ""
            Answering(AddressOf menu.ButtonSerial.PerformClick,
                      Answer(Of DialogSerialCode)(Sub(f) f.ButtonWrite.PerformClick()),
                      Answer(Of DialogMessage)(Sub(f)
                                                   message = f.TextBox1.Text
                                                   f.Yes_Button.PerformClick()
                                               End Sub),
                      Answer(Of DialogSerialCode)(Sub(f)
                                                      Assert.Contains("Serial=" & vbLf, line.State & vbLf)
                                                      f.TextSerial.Text = "SN-0042"
                                                      f.ButtonWrite.PerformClick()
                                                  End Sub),
                      Answer(Of DialogExec)(Sub(f)
                                                result = f.LabelComplete.Text
                                                f.Close()
                                            End Sub, Function(f) f.ButtonClose.Visible),
                      Answer(Of DialogSerialCode)(Sub(f) f.Close()))
            Assert.Equal(Global.SeldeZa.My.Resources.LogMessages.T_InputError, message)
            Assert.Equal(Global.SeldeZa.My.Resources.LogMessages.SettingOK, result)
            Assert.Contains("Serial=SN-0042", line.State)
        End Using
    End Sub
End Class
