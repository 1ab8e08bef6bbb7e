''' <summary>
''' Checks what the setup leaves in the registry and in shared memory, and how clsNGSRegistry
''' answers for what is missing. The tests that write the product's keys run inside a Wizard, whose
''' constructor and Dispose delete those keys and the shortcuts, so nothing one test writes can
''' satisfy another. The query test creates and deletes its own key.
''' </summary>
Public Class RegistryTests

#Region "Install"

    <Fact>
    Public Sub InstallWritesTheUninstallEntryAndTheFileType()
        Using w As New Wizard
            w.Install()
            ' InstallFolder lies under the Wizard's temporary ProgramFiles folder, which defDir
            ' reads when frmMain is created.
            Dim program As String = w.InstallFolder & "\HarborTides.exe"
            Using klic As RegistryKey = Registry.LocalMachine.OpenSubKey(Wizard.UninstallKey & "HarborTides")
                Assert.Equal("Harbor Tides", klic.GetValue("DisplayName"))
                Assert.Equal("1.2.0", klic.GetValue("DisplayVersion"))
                Assert.Equal(program, klic.GetValue("DisplayIcon"))
                Assert.Equal(w.InstallFolder, klic.GetValue("InstallLocation"))
                Assert.Equal(w.InstallFolder & "\Uninstall.exe", klic.GetValue("UninstallString"))
                Assert.Equal("Quayside Software", klic.GetValue("Publisher"))
                ' English, because Install picks btnEN on the language page.
                Assert.Equal("English", klic.GetValue("DefaultLanguage"))
            End Using
            Assert.Equal("HarborTides", Registry.ClassesRoot.OpenSubKey(".tide").GetValue(""))
            Assert.Equal(program & ",0", Registry.ClassesRoot.OpenSubKey("HarborTides\DefaultIcon").GetValue(""))
            Assert.Equal("""" & program & """ ""%1""", Registry.ClassesRoot.OpenSubKey("HarborTides\shell\open\command").GetValue(""))
        End Using
    End Sub

#End Region

#Region "SharedMemory"

    <Fact>
    Public Sub LeavingTheWelcomePageTellsTheProductToQuitAndClosingClearsIt()
        Using w As New Wizard
            w.Open()
            w.ClickNext(2)
            Assert.Equal("NORNENEX:HarborTides:EXIT", Wizard.ReadSharedMemory("NORNENEX"))
            w.Close()
            ' ReadSharedMemory stops at the first zero byte, so a block cleared to zeros reads as
            ' an empty string.
            Assert.Equal("", Wizard.ReadSharedMemory("NORNENEX"))
        End Using
    End Sub

#End Region

#Region "clsNGSRegistry"

    <Fact>
    Public Sub QueriesAnswerTheDefaultForWhatIsMissing()
        Assert.Equal("none", clsNGSRegistry.QueryRegValue(4, "SOFTWARE\No Such Key", "InstallLocation", "none"))
        ' The key exists but is empty, so the value is the missing part; Finally deletes the key
        ' even when the assertion fails.
        Registry.LocalMachine.CreateSubKey("SOFTWARE\Test Key").Close()
        Try
            Assert.Equal("none", clsNGSRegistry.QueryRegValue(4, "SOFTWARE\Test Key", "No Such Value", "none"))
        Finally
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Test Key")
        End Try
        Assert.Empty(clsNGSRegistry.QueryRegKeys(4, "SOFTWARE\No Such Key"))
    End Sub

    <Fact>
    Public Sub AnEmptyExtensionRegistersNoFileType()
        Using New Wizard
            clsNGSRegistry.RegFileType("", "HarborTides", "/opt/HarborTides.exe")
            ' RegFileType returns on an empty extension before touching HKEY_CLASSES_ROOT, so not
            ' even the ProgID key appears.
            Assert.Null(Registry.ClassesRoot.OpenSubKey("HarborTides"))
        End Using
    End Sub

#End Region

End Class
