Public Class MenuTests
    ''' <summary>
    ''' The menu starts with the program's title and version, and bits 0, 1 and 2 of the INI's
    ''' Processing value hide the log and switch buttons and show the serial button.
    ''' </summary>
    <Fact>
    Public Sub MenuStartsAndProcessingPicksTheButtons()
        Dim saved As String = File.ReadAllText(SeldeZa.Config.IniFilePath)
        Try
            For Each flag In {0, 7}
                SeldeZa.Config.WritePrivateProfileString("Application Settings", "Processing", flag.ToString(), SeldeZa.Config.IniFilePath)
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
        Finally
            File.WriteAllText(SeldeZa.Config.IniFilePath, saved)
        End Try
    End Sub
End Class
