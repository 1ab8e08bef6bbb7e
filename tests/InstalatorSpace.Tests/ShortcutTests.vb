Public Class ShortcutTests

    <Fact>
    Public Sub FinishWritesTheMenuAndDesktopShortcuts()
        Using w As New Wizard
            Directory.CreateDirectory(Path.GetDirectoryName(Wizard.DesktopLink))
            w.Install()
            w.ClickNext()
            w.Form.chkMenu.Checked = True
            w.Form.chkDesktop.Checked = True
            w.Form.chkRun.Checked = False
            w.ClickNext()

            Dim program As String = w.InstallFolder & "\HarborTides.exe"
            AssertShortcut(Wizard.MenuFolder & "\Harbor Tides\Harbor Tides.lnk", program, w.InstallFolder)
            AssertShortcut(Wizard.MenuFolder & "\Harbor Tides\Uninstall Harbor Tides.lnk", w.InstallFolder & "\Uninstall.exe", w.InstallFolder)
            AssertShortcut(Wizard.DesktopLink, program, w.InstallFolder)
        End Using
    End Sub

    ''' <summary>
    ''' The link holds the target's path in the system code page, and its working folder and
    ''' description in UTF-16.
    ''' </summary>
    Private Sub AssertShortcut(ByVal Link As String, ByVal Target As String, ByVal Folder As String)
        ' Latin-1 turns each byte into one character, so byte runs can be searched as text.
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Dim bajty As String = latin1.GetString(File.ReadAllBytes(Link))
        Assert.Contains(latin1.GetString(Text.Encoding.Default.GetBytes(Target & vbNullChar)), bajty)
        For Each retezec As String In {Folder, "The tide table of your harbour"}
            Assert.Contains(latin1.GetString(Text.Encoding.Unicode.GetBytes(retezec)), bajty)
        Next retezec
    End Sub

End Class
