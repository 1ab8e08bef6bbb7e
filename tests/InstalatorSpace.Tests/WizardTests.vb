''' <summary>
''' Drives frmMain page by page through a Wizard and checks what the user sees: the language page,
''' which tab jumps and Back moves are allowed, the welcome page's verdict on installed versions,
''' prerequisites and rights, the licence gate, the copied files, errors during installation, and
''' the completion page's offer. Each test sets up its registry entries, placed files, principal or
''' blocked paths before the form is opened, because frmMain's fields, such as defDir, take their
''' values when it is created.
''' </summary>
Public Class WizardTests

#Region "Language"

    <Fact>
    Public Sub OpensOnTheLanguagePageWithBothFlagsAndTheIcon()
        Using w As New Wizard
            w.Open()
            ' Opening lands on the language page because defPge is 0.
            Assert.Same(w.Form.tbpLingua, w.Form.TabControl.SelectedTab)
            Assert.True(w.Form.btnEN.Visible And w.Form.btnCZ.Visible)
            Assert.Equal(4, w.Form.imgLingua.Images.Count)
            Assert.NotNull(w.Form.btnEN.Image)
            ' In English the Czech button shows its black-and-white flag.
            Assert.Equal(3, w.Form.btnCZ.ImageIndex)
            Assert.NotNull(w.Form.btnCZ.Image)
            Assert.Equal(IconBytes(Global.InstalatorSpace.My.Resources.InIcon), IconBytes(w.Form.Icon))
        End Using
    End Sub

    <Fact>
    Public Sub CzechLoadsTheCzechLicenceWithTheProductName()
        Using w As New Wizard
            w.Open()
            w.Form.btnCZ.PerformClick()
            ' The version in the title comes from sFiles(0), whose version is the setup's.
            Assert.StartsWith(" Instalace - Harbor Tides 1.2.0", w.Form.Text)
            Assert.Contains("UJEDN", w.Form.txtLicense.Text)
            Assert.Contains("Harbor Tides", w.Form.txtLicense.Text)
            ' No -appName- marker may remain once the product name is filled in.
            Assert.DoesNotContain("-appName-", w.Form.txtLicense.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Icon has no value equality, so both icons are saved to bytes and the arrays are compared.
    ''' </summary>
    Private Function IconBytes(ByVal Ikona As Drawing.Icon) As Byte()
        Using pamet As New MemoryStream
            Ikona.Save(pamet)
            Return pamet.ToArray
        End Using
    End Function

#End Region

#Region "NextBack"

    <Fact>
    Public Sub TabClicksAndBackFollowThePageRules()
        Using w As New Wizard
            w.Open()
            ' From the language page a tab click is refused and the tab snaps back.
            w.Form.TabControl.SelectedIndex = 4
            Assert.Same(w.Form.tbpLingua, w.Form.TabControl.SelectedTab)
            w.ClickNext()
            ' From the welcome page the licence tab can be clicked directly; Next then reads
            ' Install and waits for acceptance.
            w.Form.TabControl.SelectedIndex = 3
            Assert.Same(w.Form.tbpLicense, w.Form.TabControl.SelectedTab)
            Assert.Equal("Install", w.Form.btnNext.Text)
            Assert.False(w.Form.btnNext.Enabled)
            ' Back from the licence goes to the destination page, not to the page the jump started
            ' from.
            w.Form.btnBack.PerformClick()
            Assert.Same(w.Form.tbpFolder, w.Form.TabControl.SelectedTab)
        End Using
    End Sub

#End Region

#Region "Welcome"

    <Fact>
    Public Sub WelcomeSaysWhenTheSameVersionIsInstalled()
        Using w As New Wizard
            ' The copied program has the setup's own version, so the welcome page only notes it
            ' and Next still leads on.
            w.PlaceInstalled(Path.Combine(Wizard.TestDir, "HarborTides.exe"))
            w.Open()
            w.ClickNext()
            Assert.Contains("already on your computer", w.Form.lblWelcomeInfo.Text)
            w.ClickNext()
            Assert.Same(w.Form.tbpFolder, w.Form.TabControl.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub WelcomeLocksWhenANewerVersionIsInstalled()
        Using w As New Wizard
            ' xunit.core carries the file version 2.9.3, newer than the setup's 1.2.0.
            w.PlaceInstalled(GetType(FactAttribute).Assembly.Location)
            w.Open()
            w.ClickNext()
            Assert.Contains("can NOT replace new version 2.9.3", w.Form.lblWelcomeInfo.Text)
            Assert.False(w.Form.btnNext.Visible)
            ' While the page is locked, jumping to the destination tab is refused too.
            w.Form.TabControl.SelectedIndex = 2
            Assert.Same(w.Form.tbpWelcome, w.Form.TabControl.SelectedTab)
        End Using
    End Sub

    <Fact>
    Public Sub WelcomeLinksMissingPrerequisites()
        Using w As New Wizard
            ' No prerequisite entries exist here, because the Wizard's cleanup removed the test
            ' ones.
            w.Open()
            w.ClickNext()
            Assert.True(w.Form.llbFramework.Visible)
            Assert.True(w.Form.llbSQL.Visible)
            Assert.Contains(".NET Framework 4.8", w.Form.llbFramework.Text)
            Assert.Contains("SQL Server Compact 3.5", w.Form.llbSQL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WelcomeHidesTheLinksWhenPrerequisitesAreInstalled()
        Using w As New Wizard
            w.PlacePrerequisites()
            w.Open()
            w.ClickNext()
            Assert.False(w.Form.llbFramework.Visible)
            Assert.False(w.Form.llbSQL.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutAdminRightsTheWizardStopsAtWelcomeAndClosesWithoutAsking()
        Using w As New Wizard
            ' A user in no role, so no administrator.
            Threading.Thread.CurrentPrincipal = New Security.Principal.GenericPrincipal(New Security.Principal.GenericIdentity("user"), {})
            ' This comes after the Wizard's constructor, which sets the Windows principal.
            w.Open()
            w.ClickNext()
            Assert.False(w.Form.btnNext.Visible)
            Assert.True(w.Form.lblWelcomeStop.Visible)
            ' Back to the language page brings Next back; closing then asks nothing and the form
            ' is disposed.
            w.Form.btnBack.PerformClick()
            Assert.True(w.Form.btnNext.Visible)
            Assert.False(w.CloseAsUser())
            Assert.True(w.Form.IsDisposed)
        End Using
    End Sub

#End Region

#Region "Folder"

    <Fact>
    Public Sub AnUnwritableDestinationRefusesTheLicenceTabAndInstall()
        Using w As New Wizard
            ' No file can be created in /proc, so the destination's write probe fails.
            Environment.SetEnvironmentVariable("ProgramFiles", "/proc")
            w.Open()
            w.ClickNext(2)
            ' The licence tab cannot be reached by a click; Next still goes there, but Install
            ' stays disabled after acceptance.
            w.Form.TabControl.SelectedIndex = 3
            Assert.Same(w.Form.tbpFolder, w.Form.TabControl.SelectedTab)
            w.ClickNext()
            w.Form.chkLicense.Checked = True
            Assert.False(w.Form.btnNext.Enabled)
        End Using
    End Sub

#End Region

#Region "License"

    <Fact>
    Public Sub NextWaitsForTheLicenceToBeAccepted()
        Using w As New Wizard
            w.Open()
            ' Language, welcome and destination lead to the licence.
            w.ClickNext(3)
            Assert.Same(w.Form.tbpLicense, w.Form.TabControl.SelectedTab)
            Assert.False(w.Form.btnNext.Enabled)
            w.Form.chkLicense.Checked = True
            Assert.True(w.Form.btnNext.Enabled)
            w.Form.chkLicense.Checked = False
            Assert.False(w.Form.btnNext.Enabled)
        End Using
    End Sub

#End Region

#Region "Install"

    <Fact>
    Public Sub InstallsEveryFileByteForByteAndReportsIt()
        Using w As New Wizard
            w.Install()
            For Each soubor As String In {"HarborTides.exe", "Tides.csv", "Help\Readme.txt", "Uninstall.exe"}
                ' The main program sits beside the tests and the other sources in Payload, looked
                ' up by bare file name without the Help folder.
                Dim zdroj As String = Path.Combine(Wizard.TestDir, If(soubor = "HarborTides.exe", "", "Payload"), Path.GetFileName(soubor))
                Dim cil As String = w.InstallFolder & "\" & soubor
                Assert.Equal(File.ReadAllBytes(zdroj), File.ReadAllBytes(cil))
                ' AddToInstall lists each installed file's destination in txtInstall.
                Assert.Contains(cil, w.Form.txtInstall.Text)
            Next soubor
            ' OnlyRemove files are not installed.
            Assert.False(File.Exists(w.InstallFolder & "\Settings.ini"))
        End Using
    End Sub

    <Fact>
    Public Sub TheWizardCannotBeClosedWhileInstalling()
        Using w As New Wizard
            ' This runs before any message is pumped, so the worker is still busy when the close
            ' is tried.
            w.Install(Sub()
                          Assert.False(w.CloseAsUser())
                          Assert.False(w.Form.IsDisposed)
                      End Sub)
            ' The refused close does not stop the installation from finishing.
            Assert.True(File.Exists(w.InstallFolder & "\Uninstall.exe"))
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeWrittenIsReportedAndAFailedInstallIsNotShownAsDone()
        Using w As New Wizard
            ' A folder stands where the readme goes, so that one file cannot be created.
            Directory.CreateDirectory(w.InstallFolder & "\Help\Readme.txt")
            ' There is one error message, answered No, and the other files are still copied, so
            ' Next stays enabled.
            Assert.Equal(1, w.Install())
            Assert.True(w.Form.btnNext.Enabled)
            Assert.True(File.Exists(w.InstallFolder & "\Uninstall.exe"))
        End Using
        Using w As New Wizard
            ' A file stands where the Help folder goes, so the install stops at the readme.
            Directory.CreateDirectory(w.InstallFolder)
            File.WriteAllText(w.InstallFolder & "\Help", "")
            ' Again there is one message, but here the install stops, so Next stays disabled and a
            ' close asks first.
            Assert.Equal(1, w.Install())
            Assert.False(w.Form.btnNext.Enabled)
            Assert.Equal("Installation failed.", w.Form.lblInstall.Text)
            ' CloseAsUser answers No, which leaves the form open for Dispose, whose Close skips
            ' the question.
            Assert.True(w.CloseAsUser())
        End Using
    End Sub

#End Region

#Region "Finish"

    <Fact>
    Public Sub CompletionOffersTheDownloadPagesOnlyWhilePrerequisitesAreMissing()
        Using w As New Wizard
            w.Install()
            ' No prerequisites are recorded, so the box offers both download pages instead of
            ' running the program.
            Assert.Equal("Open download page for .NET Framework and SQL Server Compact", w.Form.chkRun.Text)
        End Using
        Using w As New Wizard
            w.PlacePrerequisites()
            w.Install()
            Assert.Equal("Run newly installed program.", w.Form.chkRun.Text)
        End Using
    End Sub

#End Region

End Class
