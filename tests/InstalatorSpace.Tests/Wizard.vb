<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmMain as a user does. Each wizard gets its own ProgramFiles folder, and the registry
''' and the shortcut folders are cleared of the sample product before and after it.
''' </summary>
Public Class Wizard
    Implements IDisposable

    Public Const UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
    Public Shared ReadOnly TestDir As String = AppDomain.CurrentDomain.BaseDirectory
    Public Shared ReadOnly MenuFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\Quayside Software"
    Public Shared ReadOnly DesktopLink As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\Harbor Tides.lnk"

    Public Form As frmMain
    Public ProgramFiles As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public InstallFolder As String = ProgramFiles & "\Quayside Software\HarborTides"

    Public Sub New()
        ' The application start sets the Windows user, whom frmMain's Admin field reads.
        Threading.Thread.CurrentPrincipal = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
        Directory.CreateDirectory(ProgramFiles)
        Environment.SetEnvironmentVariable("ProgramFiles", ProgramFiles)
        CleanUp()
    End Sub

#Region "Steps"

    Public Sub Open()
        Form = New frmMain
        Form.Show()
        Application.DoEvents()
    End Sub

    Public Sub ClickNext(Optional ByVal Times As Integer = 1)
        For i As Integer = 1 To Times
            Form.btnNext.PerformClick()
            Application.DoEvents()
        Next i
    End Sub

    ''' <summary>
    ''' Language, welcome, destination and licence, then Install; returns how many messages were
    ''' shown (each answered No) by the time the installation has ended. WhileInstalling runs
    ''' right after Install is clicked.
    ''' </summary>
    Public Function Install(Optional ByVal WhileInstalling As Action = Nothing) As Integer
        Open()
        Form.btnEN.PerformClick()
        ClickNext(3)
        Form.chkLicense.Checked = True
        ' No message is pumped before WhileInstalling, so the installation cannot have ended.
        Form.btnNext.PerformClick()
        If WhileInstalling IsNot Nothing Then WhileInstalling()
        Dim konec As Date = Now.AddMinutes(1)
        Return AnswerMessages(Sub()
                                  Do While Form.bgwInstall.IsBusy
                                      Assert.True(Now < konec, "The installation did not end within a minute.")
                                      Application.DoEvents()
                                      Threading.Thread.Sleep(20)
                                  Loop
                              End Sub)
    End Function

    ''' <summary>
    ''' Closes the wizard as its close box does. A quit question is answered No, so the wizard
    ''' stays; returns whether one was asked.
    ''' </summary>
    Public Function CloseAsUser() As Boolean
        Return AnswerMessages(Sub()
                                  Form.Close()
                                  Application.DoEvents()
                              End Sub) > 0
    End Function

    ''' <summary>
    ''' Runs Steps while a timer answers No to every message box; returns how many were shown.
    ''' </summary>
    Public Function AnswerMessages(ByVal Steps As Action) As Integer
        Dim zpravy As New HashSet(Of Form)
        Using hodiny As New Timer With {.Interval = 200}
            AddHandler hodiny.Tick, Sub()
                                         For Each okno As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Form).ToList
                                             zpravy.Add(okno)
                                             okno.DialogResult = DialogResult.No
                                         Next okno
                                     End Sub
            hodiny.Start()
            Steps()
        End Using
        Return zpravy.Count
    End Function

    ''' <summary>
    ''' Puts the file where a previous installation left the main program, and records that
    ''' installation in the registry as Install does.
    ''' </summary>
    Public Sub PlaceInstalled(ByVal Program As String)
        Directory.CreateDirectory(InstallFolder)
        File.Copy(Program, InstallFolder & "\HarborTides.exe")
        Using klic As RegistryKey = Registry.LocalMachine.CreateSubKey(UninstallKey & "HarborTides")
            klic.SetValue("InstallLocation", InstallFolder)
        End Using
    End Sub

    ''' <summary>
    ''' Records .NET Framework 4.8 and SQL Server Compact 3.5 among the uninstall entries.
    ''' </summary>
    Public Sub PlacePrerequisites()
        Registry.LocalMachine.CreateSubKey(UninstallKey & "Test .NET Framework").SetValue("DisplayName", "Microsoft .NET Framework 4.8")
        Registry.LocalMachine.CreateSubKey(UninstallKey & "Test SQL Server Compact").SetValue("DisplayName", "Microsoft SQL Server Compact 3.5 SP2 ENU")
    End Sub

    ''' <summary>
    ''' Text in the named shared memory, up to its first zero byte.
    ''' </summary>
    Public Shared Function ReadSharedMemory(ByVal Name As String) As String
        Using pamet = IO.MemoryMappedFiles.MemoryMappedFile.OpenExisting(Name), pohled = pamet.CreateViewStream()
            Dim bajty As New List(Of Byte)
            Dim b As Integer = pohled.ReadByte()
            Do Until b <= 0
                bajty.Add(CByte(b))
                b = pohled.ReadByte()
            Loop
            Return Text.Encoding.UTF8.GetString(bajty.ToArray)
        End Using
    End Function

#End Region

#Region "CleanUp"

    Public Sub Close()
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then
            ' Konec 1 lets the wizard close without asking.
            GetType(frmMain).GetField("Konec", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Form, 1)
            Form.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        CleanUp()
        Directory.Delete(ProgramFiles, True)
    End Sub

    Private Sub CleanUp()
        For Each klic As String In {"HarborTides", "Test .NET Framework", "Test SQL Server Compact"}
            Registry.LocalMachine.DeleteSubKeyTree(UninstallKey & klic, False)
        Next klic
        Registry.ClassesRoot.DeleteSubKeyTree(".tide", False)
        Registry.ClassesRoot.DeleteSubKeyTree("HarborTides", False)
        If Directory.Exists(MenuFolder) Then Directory.Delete(MenuFolder, True)
        File.Delete(DesktopLink)
    End Sub

#End Region

End Class
