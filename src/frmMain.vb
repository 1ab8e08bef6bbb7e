' Runs a two-language (Czech/English) Windows Forms setup wizard for the program described by the
' sFiles list and the app* settings. On load it stops a second copy and sums the required space.
' It also checks that each file has an embedded resource, reads any earlier install location and
' version from the Uninstall registry key, and fills the UI through ChangeLanguage before
' SwitchPage shows the start page. SwitchPage is the single place that moves between numbered
' pages; page 4 starts bgwInstall, whose Install routine decompresses each embedded GZip resource
' to its target, registers system DLLs and writes Uninstall and file-type registry values. The
' Finish button then runs FinishSetup for shortcuts and launching. Shared fields such as defPge,
' defLge, defDir, Konec, NoSpace and DisableSwitch carry state between these steps, so
' ChangeLanguage must set the button captions before SwitchPage reads them.
Imports System.Reflection
Imports System.Runtime.InteropServices

Public Class frmMain

    ''' <summary>
    ''' Version of the program already in the target folder, cut to three parts, or Nothing when no
    ''' such file exists; ChangeLanguage tests it against "" and VB treats Nothing as equal to "".
    ''' </summary>
    Private defVer As String
    ''' <summary>
    ''' Version of the first sFiles entry, which is the main program; shown in the title and
    ''' compared with defVer.
    ''' </summary>
    Private appVer As String
    ''' <summary>
    ''' Uninstall subkey named by appSafeName; read at load for InstallLocation and written by
    ''' Install after copying.
    ''' </summary>
    Private regPath As String
    ''' <summary>
    ''' Short tag from getPlatform; decides which frameworks count as preinstalled and whether
    ''' database files go to My Documents.
    ''' </summary>
    Private WinName As String

    ''' <summary>
    ''' Localized button captions set by ChangeLanguage; SwitchPage picks among lNext, lInstall and
    ''' lFinish for the Next button.
    ''' </summary>
    Private lBack As String
    Private lNext As String
    Private lInstall As String
    Private lFinish As String

    ''' <summary>
    ''' Comma-joined versions of required frameworks that were not found, for example "2.0, 3.5"; an
    ''' empty string means none is missing and hides the framework link.
    ''' </summary>
    Private misFramework As String
    ''' <summary>
    ''' Holds verSQL while no matching SQL Server Compact entry is found in the registry, otherwise
    ''' "".
    ''' </summary>
    Private misSQL As String

    ''' <summary>
    ''' Carriage return plus line feed, used to break lines inside message texts.
    ''' </summary>
    Private NR As String = ControlChars.Cr & ControlChars.Lf

    ''' <summary>
    ''' Shared memory opened at load; SwitchPage writes an exit message into it, and it is reset
    ''' when the form closes or the install finishes.
    ''' </summary>
    Private ZJShareMem As New mySharedMemory
    ''' <summary>
    ''' freeByte is the free space of defDir's drive; appByte is the sum of every sFiles size times
    ''' 1000, for example the added Uninstall entry of size 80 contributes 80000.
    ''' </summary>
    Private freeByte, appByte As Long
    ''' <summary>
    ''' Close gate read by FormClosing: 1 closes without asking, 0 asks the user first, and any
    ''' other value (-1 while installing) cancels every close attempt.
    ''' </summary>
    Private Konec As Integer
    ''' <summary>
    ''' Evaluated once when the form is created; a non-admin can only leave the welcome page by
    ''' closing.
    ''' </summary>
    Private Admin As Boolean = My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator)

    'Framework
    Public Delegate Sub SetTextCallback(ByVal [Text] As String)
    Public Delegate Sub AddTextCallback(ByVal [Text] As String)

    Private FWpage As String = "http://www.microsoft.com/downloads/results.aspx?displaylang=en&freeText=framework"
    Private SQLpage As String = "http://www.microsoft.com/downloads/en/results.aspx?displaylang=en&freeText=sql+server+compact"
    ''' <summary>
    ''' Three framework entries, indices 0 to 2; checkFramework recomputes Installed and only
    ''' entries with Required set end up in misFramework.
    ''' </summary>
    Private FW(2) As Framework
    Public Structure Framework
        Public Version As String
        Public Size As Single
        Public Installed As Boolean
        Public Required As Boolean
        ''' <summary>
        ''' Required and Installed are left at their default False by this constructor.
        ''' </summary>
        Public Sub New(ByVal InstalledVersion As String, ByVal FileSizeMB As Single)
            Me.Version = InstalledVersion
            Me.Size = FileSizeMB
        End Sub
    End Structure

#Region "FormEvents"

    ''' <summary>
    ''' Re-entrancy guard between SwitchPage and TabControl_Selecting, so a page change made in code
    ''' does not start a second SwitchPage through the tab event.
    ''' </summary>
    Private EnableSwitch As Boolean
    ''' <summary>
    ''' Set when the user is not an admin or a newer version is installed; no shown code clears it,
    ''' so it blocks forward navigation for the rest of the run.
    ''' </summary>
    Private DisableSwitch As Boolean
    ''' <summary>
    ''' True when the drive lacks room or the folder cannot be written; keeps Next disabled on page
    ''' 3 and blocks tab clicks.
    ''' </summary>
    Private NoSpace As Boolean

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The process list includes this copy, so an upper bound above 0 means at least two copies
        ' run; with one copy the array has one element, bound 0, and loading continues.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then End

        With FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' Appends major.minor.build of this executable's file version to the label's existing
            ' text.
            Me.lblMadeBy.Text = lblMadeBy.Text & " " & .FileMajorPart & "." & .FileMinorPart & "." & .FileBuildPart
        End With

        Me.Icon = My.Resources.InIcon

        ' WinName must be known before any framework check, since checkFramework reads it.
        WinName = Me.getPlatform()


        Me.loadFramework()
        loadFiles()
        ' loadFiles is expected to put the main program first; its version becomes the setup
        ' version.
        Me.appVer = sFiles(0).Version

        ' Appends an Uninstall.exe entry of size 80 as the last element; FinishSetup names the
        ' last exe's shortcut "Uninstall" and the registry UninstallString points to this file.
        Dim i As Integer = UBound(sFiles) + 1
        ReDim Preserve sFiles(i)
        sFiles(i).Name = "Uninstall"
        sFiles(i).Extension = "exe"
        sFiles(i).Size = 80

        ' The key passed here must match the "NORNENEX:" prefix that SwitchPage writes when the user
        ' leaves the welcome page.
        ZJShareMem.Open("NORNENEX")

        regPath = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & appSafeName
        ' Uses the earlier InstallLocation only when IsFolder accepts it; otherwise defDir keeps
        ' its default.
        Dim tmp As String = clsNGSRegistry.QueryRegValue(4, regPath, "InstallLocation", defDir)
        If IsFolder(tmp) Then defDir = tmp
        ' The box may then get appSafeName appended: with defDir "C:\Apps" the box shows
        ' "C:\Apps\" plus appSafeName, while a folder already named appName or appSafeName is
        ' shown as is.
        txtFolder.Text = defDir

        'propojení názvu programu s defaultní složkou
        If LCase(GetName(defDir)) <> LCase(appName) And LCase(GetName(defDir)) <> LCase(appSafeName) Then txtFolder.Text &= "\" & appSafeName

        ' Only the first character of defDir is used as the drive name, so defDir is expected to
        ' start with a drive letter.
        freeByte = New IO.DriveInfo(Strings.Left(defDir, 1)).TotalFreeSpace

        ' Sets NoSpace and the colors of the free-space label and folder box for the current
        ' defDir.
        measureSpace()

        'Zkontroluje, že všechny soubory obsahují jméno a příponu
        Dim resources() As String = [Assembly].GetExecutingAssembly().GetManifestResourceNames()
        Dim sourceFile As mySourceFiles
        Dim resourceName As String
        For Each sourceFile In sFiles
            ' Every entry counts toward the required space, including OnlyRemove entries that are
            ' never copied.
            appByte += sourceFile.Size * 1000
            If Not sourceFile.OnlyRemove Then
                Dim found As Boolean = False
                For Each resourceName In resources
                    ' A match must start after position 0, so the name must follow a prefix such
                    ' as "InstalatorSpace.", the form DecompressFile builds; a match at the very
                    ' start is not counted.
                    If resourceName.IndexOf(sourceFile.Name & "." & sourceFile.Extension) > 0 Then
                        found = True
                        Exit For
                    End If
                Next resourceName
                ' An entry with an empty name is always reported, even if the search matched.
                If (sourceFile.Name = "") Then found = False
                ' A missing resource only shows a message; loading continues and the later
                ' decompression of that entry will fail.
                If found = False Then MessageBox.Show("Missing source of file " & UCase(sourceFile.Name & "." & sourceFile.Extension) & ".zip", "Assembly Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Next sourceFile

        'Jestli je zadaná destinace, kam se instaluje
        Dim defFile As String = defDir & "\" & appSafeName & "." & sFiles(0).Extension
        If IsFile(defFile) Then defVer = GetVersion(defFile, 3)

        'vypsání verzí
        txtInstall.Text = SourceToString("Versions.txt")
        txtInstall.SelectionStart = Len(txtInstall.Text)
        txtInstall.SelectionLength = 0

        chkMenu.Checked = MenuShortcut
        chkDesktop.Checked = DesktopShortcut
        chkRun.Checked = RunProgram

        ' With automatic language choice, Czech is chosen only when the user locale's English
        ' language name is exactly "Czech".
        If autoLge Then defLge = IIf(GetLocalLge() = "Czech", True, False)
        ' ChangeLanguage runs before SwitchPage so the Next captions exist when SwitchPage sets
        ' the button text.
        ChangeLanguage(defLge)
        SwitchPage(defPge)

        ' When the link is off, the label keeps a normal cursor instead of a link cursor.
        If Not actLnk Then lblMadeBy.Cursor = Cursors.Default

    End Sub
#End Region

    ''' <summary>
    ''' Tests the OS full name for substrings in a fixed order and returns the first match, for
    ''' example "Microsoft Windows XP Professional" gives "XP"; names matching none give "unknown".
    ''' </summary>
    Private Function getPlatform() As String
        Dim plat As String = My.Computer.Info.OSFullName
        If plat.Contains("98") Then
            Return "98"
        ElseIf plat.Contains("2000") Then
            Return "2000"
        ElseIf plat.Contains("Me") Then
            Return "Me"
        ElseIf plat.Contains("XP") Then
            Return "XP"
        ElseIf plat.Contains("Vista") Then
            Return "Vista"
        ElseIf plat.Contains("7") Then
            Return "7"
        Else
            plat = Nothing
            Return "unknown"
        End If
    End Function

#Region "Install"

    ''' <summary>
    ''' Recomputes which required .NET Framework versions and which SQL Server Compact version are
    ''' missing, from the OS tag and the DisplayName of every Uninstall subkey.
    ''' </summary>
    Private Sub checkFramework()

        Dim Regstring As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
        Dim regKeys() As String = clsNGSRegistry.QueryRegKeys(4, Regstring)

        ' Starts by assuming the SQL version is missing; with an empty verSQL it stays empty and
        ' no SQL check runs.
        misSQL = verSQL

        Dim i As Integer
        Dim rKey As String
        Dim ii As Integer
        Dim iz As Integer

        'Vynulování
        For i = 0 To UBound(FW)
            ' Installed is reset first so a repeated call does not keep marks from an earlier
            ' scan.
            FW(i).Installed = False
            Select Case FW(i).Version
                Case "2.0"
                    ' Framework 2.0 counts as present on Vista and 7, 3.5 only on 7, without any
                    ' registry entry.
                    If WinName = "Vista" Or WinName = "7" Then FW(i).Installed = True
                Case "3.5"
                    If WinName = "7" Then FW(i).Installed = True
            End Select

        Next
        For Each rKey In regKeys
            For ii = 0 To UBound(FW)
                ' Substring test, so a DisplayName such as "Microsoft .NET Framework 3.5 SP1"
                ' marks version "3.5" as installed.
                If clsNGSRegistry.QueryRegValue(4, Regstring & rKey, "DisplayName", "").Contains(".NET Framework " & FW(ii).Version) Then FW(ii).Installed = True
                If verSQL <> "" Then
                    If clsNGSRegistry.QueryRegValue(4, Regstring & rKey, "DisplayName", "").Contains("SQL Server Compact " & verSQL) Then misSQL = ""
                End If
            Next ii
        Next rKey

        'Sort missing frameworks
        misFramework = ""
        For iz = 0 To UBound(FW)
            ' Joins with ", " after the first item, for example missing required 2.0 and 3.5 give
            ' "2.0, 3.5".
            If FW(iz).Required = True And FW(iz).Installed = False Then misFramework &= IIf(misFramework = "", "", ", ") & FW(iz).Version
        Next iz
    End Sub

#End Region

#Region "Functions&Subs"

    ''' <summary>
    ''' A non-admin can always close; otherwise Konec 0 asks for confirmation and -1 during
    ''' installation cancels the close without asking.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Admin = False Then
            Konec = 1
        End If
        If Konec = 0 Then
            Dim zprava As String
            If defLge Then zprava = "Opravdu chcete ukončit instalaci programu " & appName & "?"
            If Not defLge Then zprava = "Are you sure you want to quit " & appName & " setup?"
            If MessageBox.Show(zprava, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Konec = 1
            End If
        End If
        If Konec <> 1 Then e.Cancel = True
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the shared memory block when the wizard closes.
        ZJShareMem.ResetMemory()
    End Sub

    Private Sub lblMadeBy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblMadeBy.Click
        ' Opens sURL only when the link is enabled.
        If actLnk Then Process.Start(sURL)
    End Sub

    ''' <summary>
    ''' Returns a positive number when newVer is higher, 0 when equal and negative when lower,
    ''' comparing dot parts as integers left to right and stopping at the first difference. For
    ''' example old "1.2.9" and new "1.2.10" give 10 - 9 = 1. When newVer has more parts and all
    ''' shared parts are equal, it returns 1 ("1.2" vs "1.2.1"); extra parts in oldVer are ignored,
    ''' so "1.2.1" vs "1.2" gives 0. A non-numeric part makes CInt throw.
    ''' </summary>
    Private Function CompareVersions(ByVal oldVer As String, ByVal newVer As String) As Integer
        Dim newArray() As String = Split(newVer, ".")
        Dim oldArray() As String = Split(oldVer, ".")
        Dim Vystup As Integer = 0
        For t = 0 To UBound(newArray)
            If t > UBound(oldArray) Then Return 1
            Vystup = CInt(newArray(t)) - CInt(oldArray(t))
            If Vystup <> 0 Then Exit For
        Next t
        Return Vystup
    End Function

    ''' <summary>
    ''' Reads the file's FileVersion string and shortens it to at most Size dot-separated parts.
    ''' </summary>
    Private Function GetVersion(ByVal FullFileName As String, Optional ByVal Size As Integer = 4) As String
        With FileVersionInfo.GetVersionInfo(FullFileName)
            Return ShortVersion(.FileVersion, Size)
        End With
    End Function

    Private Function ShortVersion(ByVal Version As String, ByVal Size As Integer) As String
        Do Until Version.Split(".".ToCharArray).GetUpperBound(0) < Size
            Version = Version.Substring(0, Version.LastIndexOf("."))
        Loop
        Return Version
    End Function

    ''' <summary>
    ''' Scales by powers of 1000 and rounds with CInt, which rounds halves to even: 1,500,000 gives
    ''' "2MB" and 2,500,000 also gives "2MB". Values of 10^15 or more are printed raw with "?B".
    ''' Inside this class it hides the VB FormatNumber function.
    ''' </summary>
    Private Function FormatNumber(ByVal Number As Long) As String
        Select Case Number
            Case Is < 1000
                Return Number & "B"
            Case Is < 1000000
                Return CInt(Number / 1000) & "kB"
            Case Is < 1000000000
                Return CInt(Number / 1000000) & "MB"
            Case Is < 1000000000000
                Return CInt(Number / 1000000000) & "GB"
            Case Is < 1000000000000000
                Return CInt(Number / 1000000000000) & "TB"
        End Select
        Return Number & "?B"
    End Function

    ''' <summary>
    ''' Any exception from building the FileInfo, such as illegal path characters, is reported as
    ''' False rather than thrown.
    ''' </summary>
    Public Function IsFile(ByVal Soubor As String) As Boolean
        If Soubor = "" Then Return False
        Try
            Dim infSoubor As IO.FileInfo
            infSoubor = New IO.FileInfo(Soubor)
            If infSoubor.Exists = False Then Return False
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Accepts an existing, readable folder unless its last path part is a listed system folder
    ''' name or it is hidden. A drive root is accepted before the hidden tests.
    ''' </summary>
    Public Function IsFolder(ByVal Folder As String) As Boolean
        If Folder = "" Then Return False

        Dim jmeno As String = LCase(GetName(Folder))
        If jmeno = "system volume information" Or _
            jmeno = "documents and settings" Or _
            jmeno = "recycler" Or _
            jmeno = "$recycle.bin" Or _
            jmeno = "recycled" Or _
            jmeno = "windows" Or _
            jmeno = "programdata" Or _
            jmeno = "msocache" Or _
            jmeno = "users" Then Return False

        Try
            Dim infAdresar As New IO.DirectoryInfo(Folder)

            If infAdresar.Exists = False Then Return False

            'Root directory is OK
            If infAdresar.Root.ToString = infAdresar.FullName Then Return True

            'Hidden folders are not OK
            If infAdresar.Attributes = (IO.FileAttributes.Hidden Or IO.FileAttributes.Directory) Then Return False
            ' The attribute tests compare the whole attribute set for equality, so only these
            ' exact combinations are rejected.
            If infAdresar.Attributes = (IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.Directory) Then Return False
            If infAdresar.Attributes = (IO.FileAttributes.Hidden Or IO.FileAttributes.System Or IO.FileAttributes.Directory) Then Return False

            ' tests if folder acces OK
            infAdresar.GetFiles("*.txt", IO.SearchOption.TopDirectoryOnly)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Deletes the file if it exists, retrying after each failure until it succeeds or the user
    ''' picks Cancel. A missing file counts as success; an empty path returns False, which Install
    ''' uses to skip copying.
    ''' </summary>
    Public Function KillFile(ByVal FullFileName As String) As Boolean
        If FullFileName = "" Then Return False
        Do
            Try
                Dim infSoubor As IO.FileInfo

                infSoubor = New IO.FileInfo(FullFileName)
                If infSoubor.Exists Then infSoubor.Delete()

            Catch ex As Exception
                Dim otaz As String

                otaz = IIf(defLge, "Některý ze spuštěných programů používá tento soubor.", "This file is used by some running application.")

                If MessageBox.Show(ex.Message & NR & otaz, Me.Text, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
                Continue Do
            End Try
            Exit Do
        Loop

        Return True
    End Function

    ''' <summary>
    ''' Returns the part after the last backslash, for example "C:\Apps\Tool.exe" gives "Tool.exe",
    ''' and "Tool" when dExtension is False; a path ending in a backslash gives "".
    ''' </summary>
    Public Function GetName(ByVal dPath As String, Optional ByVal dExtension As Boolean = True) As String
        'přebere celý název souboru nebo složku a ořízne vše v názvu před posledním lomítkem
        'True/False odstraní nebo ponechá příponu za posledním tečkou
        If dPath = "" Then Return ""
        Dim vystup As String
        Dim cesty() As String = Split(dPath, "\")

        vystup = cesty(UBound(cesty))
        If Not dExtension Then vystup = Strings.Left(vystup, vystup.LastIndexOf("."))

        Return vystup
    End Function

    ''' <summary>
    ''' Reads the embedded resource "InstalatorSpace.&lt;name.ext&gt;.zip" fully into memory, takes
    ''' the uncompressed length from its last four bytes, decompresses into a buffer of that size
    ''' and writes it to toFile. Only access and IO errors are caught and shown; any other exception
    ''' reaches the worker and ends the install through e.Error.
    ''' </summary>
    Private Sub DecompressFile(ByVal fromSource As String, ByVal toFile As String)
        'dekompreze souboru
        Dim decStream As System.IO.Stream = [Assembly].GetExecutingAssembly().GetManifestResourceStream("InstalatorSpace." & fromSource & ".zip")
        Dim binaryReader As New System.IO.BinaryReader(decStream)
        Dim Data() As Byte = binaryReader.ReadBytes(decStream.Length)
        Dim CompressedStream As New System.IO.MemoryStream(Data)
        Dim FileStream As IO.FileStream = Nothing
        Dim UncompressionStream As System.IO.Compression.GZipStream = Nothing
        Dim DataSizeBytes() As Byte = Nothing

        Try
            ' Create a GZip stream
            UncompressionStream = New System.IO.Compression.GZipStream(CompressedStream, _
               System.IO.Compression.CompressionMode.Decompress, True)

            ' Array that'll hold the original file's size
            DataSizeBytes = New Byte(5 - 1) {}

            ' Get the original file's size
            Dim intDataPosition As Integer = CompressedStream.Length - 4
            CompressedStream.Position = intDataPosition
            CompressedStream.Read(DataSizeBytes, 0, 4)

            'Set the MemoryStream's Position to 0 
            'so that we can read it from the begining.
            CompressedStream.Position = 0
            ' Calculate the original file's size
            Dim fileSize As Integer = BitConverter.ToInt32(DataSizeBytes, 0)

            ' To hold the data after it's been uncompressed.
            Dim decompressedBytes(fileSize + 100) As Byte

            ' Read the file from the GZipStream
            Dim totalBytesRead As Integer = 0, _
                bytesRead As Integer = 0

            Do
                'Read decompressed content and save it the more byte array
                bytesRead = UncompressionStream.Read(decompressedBytes, _
                                                     totalBytesRead, _
                                                     100)
                ' Read returns 0 only at the end of the compressed data, which ends the loop.
                If bytesRead = 0 Then Exit Do

                totalBytesRead += bytesRead

            Loop

            ' Create a FileStream to save the 
            ' uncompressed file to disk
            FileStream = New System.IO.FileStream(toFile, IO.FileMode.Create)

            ' Write the uncompressed file to disk.
            FileStream.Write(decompressedBytes, 0, totalBytesRead)
            FileStream.Flush()

        Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is IO.IOException
            Dim zprava As String = IIf(defLge, "Přístup odmítnut do umístění ", "Access denied to path ") & toFile
            MessageBox.Show(zprava, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            If Not binaryReader Is Nothing Then
                binaryReader.Close()
            End If

            If Not decStream Is Nothing Then
                decStream.Close()
            End If

            ' Close CompressedStream
            If Not CompressedStream Is Nothing Then
                CompressedStream.Close()
            End If

            If Not decStream Is Nothing Then
                decStream.Close()
            End If

            ' Close UncompressionStream
            If Not UncompressionStream Is Nothing Then
                UncompressionStream.Close()
            End If

            ' Close FileStream
            If Not FileStream Is Nothing Then
                FileStream.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks Windows, through the ANSI GetLocaleInfoA, for the English name of the user's default
    ''' language, for example "Czech". The returned count includes the ending null character, hence
    ''' nLen - 1.
    ''' </summary>
    Private Function GetLocalLge() As String
        Const LOCALE_USER_DEFAULT = &H400
        Const LOCALE_SENGLANGUAGE = &H1001
        Dim tmpStr As String
        Dim nLen As Integer

        tmpStr = New String(vbNullChar, 256)
        nLen = GetLocaleInfo(LOCALE_USER_DEFAULT, LOCALE_SENGLANGUAGE, tmpStr, Len(tmpStr))

        GetLocalLge = Strings.Left(tmpStr, nLen - 1)

    End Function
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer

    ''' <summary>
    ''' Builds the text one byte at a time with Chr, which maps bytes through the current ANSI code
    ''' page, so the resource has to be stored in that single-byte encoding.
    ''' </summary>
    Private Function SourceToString(ByVal SourceName As String) As String
        'načítá obsah jakéhokoliv zdroje
        Dim SourceStream As System.IO.Stream = [Assembly].GetExecutingAssembly().GetManifestResourceStream("InstalatorSpace." & SourceName)
        Dim binaryReader As New System.IO.BinaryReader(SourceStream)

        Dim SourceBytes As Byte() = binaryReader.ReadBytes(SourceStream.Length)
        binaryReader.Close()
        SourceStream.Close()
        SourceToString = ""
        For i As Integer = LBound(SourceBytes) To UBound(SourceBytes)
            SourceToString &= Chr(SourceBytes(i))
        Next
    End Function

#End Region

#Region "NextBack"

    'Zjišťuje referenci na momentálně viditelnou stránku
    Private Sub SwitchPage(ByVal setPge As Integer)

        'Auto next, ukončí spolu druhou instanci
        If setPge > defPge And defPge = 1 Then ZJShareMem.Put("NORNENEX:" & appSafeName & ":EXIT")
        ' SwitchPage is the only method shown that assigns defPge, so every page change passes
        ' through here.
        defPge = setPge
        ' When TabControl_Selecting called this, EnableSwitch is already True and the tab is not
        ' set again; otherwise setting SelectedIndex raises Selecting, which sees True and does
        ' nothing. Resetting it afterwards lets the next user tab click through.
        If Not EnableSwitch Then
            EnableSwitch = True
            TabControl.SelectedIndex = setPge
        End If
        EnableSwitch = False

        ' Back is hidden on page 0 and on pages 4 and 5, so an install cannot be re-entered and no
        ' one can step back out of it.
        btnBack.Visible = IIf(setPge = 0 Or setPge = 4 Or setPge = 5, False, True)

        ' Page 3 shows the Install caption and page 5 Finish; all other pages show Next.
        btnNext.Text = IIf(setPge = 3, lInstall, IIf(setPge = 5, lFinish, lNext))

        btnNext.Enabled = IIf(setPge = 3 Or setPge = 4, False, True)
        ' While navigation is blocked, Next is shown only on page 0.
        btnNext.Visible = IIf(DisableSwitch = True, IIf(setPge = 0, True, False), True)

        ' Page 3 allows Next only after the license box is checked and the folder passed
        ' measureSpace.
        If setPge = 3 And chkLicense.Checked = True And NoSpace = False Then btnNext.Enabled = True

        'Start instalace
        If setPge = 4 Then
            ' Konec -1 makes FormClosing cancel every close until RunWorkerCompleted sets it back
            ' to 0.
            Konec = -1
            bgwInstall.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Handles the user clicking a tab. It refuses when the index is above 3, when the wizard is on
    ''' page 4 or 5, or when navigation or space is blocked; otherwise it moves through SwitchPage
    ''' with the guard already set.
    ''' </summary>
    Private Sub TabControl_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl.Selecting
        If EnableSwitch = False Then
            If TabControl.SelectedIndex > 3 Or defPge = 4 Or defPge = 5 Or DisableSwitch = True Or NoSpace = True Then
                e.Cancel = True
            Else
                EnableSwitch = True
                SwitchPage(TabControl.SelectedIndex)
            End If
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        SwitchPage(defPge - 1)
    End Sub

    ''' <summary>
    ''' On page 5 it runs FinishSetup and sets Konec to 1 so Close does not ask for confirmation; on
    ''' every other page it steps one page forward.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click

        Select Case defPge
            Case 5
                btnNext.Enabled = False
                FinishSetup()
                Konec = 1
                Me.Close()
            Case Else
                SwitchPage(defPge + 1)
        End Select

    End Sub

#End Region

#Region "Language"

    ''' <summary>
    ''' Sets every caption for the chosen language and also recomputes the welcome layout, the admin
    ''' warning and the version verdict. When the installed version is newer, it returns early, so
    ''' the framework note, folder, license and completion texts are not updated in that case.
    ''' </summary>
    Private Sub ChangeLanguage(ByVal setLge As Boolean)

        ' The note is moved down and shortened to make room for the download links when something
        ' is missing.
        If misFramework <> "" Or misSQL <> "" Then
            lblWelcomeNote.Top = 163
            lblWelcomeNote.Height = 28
        Else
            lblWelcomeNote.Top = 133
            lblWelcomeNote.Height = 58
        End If
        llbFramework.Visible = If(misFramework = "", False, True)
        llbSQL.Visible = If(misSQL = "", False, True)

        If Admin Then
            lblWelcomeNext.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
            lblWelcomeStop.Visible = False
        Else
            lblWelcomeNext.ForeColor = Color.FromArgb(192, 0, 0)
            lblWelcomeStop.Visible = True
            DisableSwitch = True
        End If

        Dim zprava As String
        ' True means Czech; the flag is kept for every later message.
        defLge = setLge

        If setLge Then
            'Czech LGE
            btnCZ.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaption)
            btnEN.ForeColor = Color.FromKnownColor(KnownColor.InactiveCaption)
            btnCZ.ImageIndex = 2
            btnEN.ImageIndex = 1

            Me.Text = " Instalace - " & appName & " " & appVer

            tbpWelcome.Text = "   Uvítání   "
            tbpLicense.Text = "   Licence   "
            tbpFolder.Text = "   Umístění   "
            tbpInstall.Text = "  Instalace   "
            tbpFinish.Text = "   Ukončení   "

            gbxLingua.Text = "Choose your language"

            lNext = "Pokračovat"
            lFinish = "Dokončit"
            lInstall = "Instalovat"
            btnNext.Text = lNext
            btnBack.Text = "Zpátky"

            lblLingua.Text = "Klikněte na Pokračovat"

            zprava = "Vítejte do instalace programu "
            ' The extra word is added to the heading only for names shorter than 15 characters.
            If Len(appName) < 15 Then zprava &= "ObvoZo "
            lblWelcomeHead.Text = zprava & appName

            lblWelcomeClose.Text = appCZ

            lblWelcomeInfo.Text = "Instalace nahraje software " & appName & " verze " & appVer & " na Váš počítač. "
            If defVer = "" Then
                lblWelcomeInfo.Text &= "Pokud máte již nainstalovanou jinou verzi tohoto programu, stará verze bude nahrazena novou."
            Else
                ' A positive result means the setup is newer and zero the same version; a negative
                ' one, for example installed "1.3.0" against setup "1.2.5", blocks navigation and
                ' leaves through Exit Sub.
                Select Case CompareVersions(defVer, appVer)
                    Case 0
                        lblWelcomeInfo.Text &= "Tuto verzi softwaru již máte ve svém počítači. Pokud nechcete přeinstalovat současnou verzi, ukončete instalaci."
                    Case Is > 0
                        lblWelcomeInfo.Text &= "Stará verze " & defVer & " bude nahrazena novou verzí softwaru. Pokud ji nechcete nahrát, ukončete instalaci."
                    Case Is < 0
                        lblWelcomeInfo.Text = "Touto starší verzí " & appVer & " softwaru " & appName & NR & "NEMŮŽETE nahradit novější verzi " & defVer & ", " & NR & "kterou máte na svém počítači."
                        lblWelcomeNote.Text = "Ukončete prosím instalační program."
                        lblWelcomeNext.Text = "Klikněte na křížek pro ukončení instalace."
                        DisableSwitch = True
                        Exit Sub
                End Select
            End If

            If misFramework <> "" Or misSQL <> "" Then
                lblWelcomeNote.Text = "Musíte stáhnout a nainstalovat "
                If misFramework <> "" Then
                    llbFramework.Text = ".NET Framework " & misFramework & " nenalezen - otevřít stránky Microsoftu"
                    lblWelcomeNote.Text &= "Framework"
                End If
                If misSQL <> "" Then
                    llbSQL.Text = "SQL Server Compact " & misSQL & " nenalezen - otevřít stránky Microsoftu"
                    ' The conjunction is added only when the note no longer ends in a space, that
                    ' is, after "Framework" was appended; with both missing the text ends
                    ' "...Framework a SQL server.".
                    lblWelcomeNote.Text &= If(Microsoft.VisualBasic.Right(lblWelcomeNote.Text, 1) = " ", "", " a ") & "SQL server"
                End If
                lblWelcomeNote.Text &= "."
            Else
                lblWelcomeNote.Text = "Instalace nemůže nahradit staré soubory, pokud jsou používány.  " & _
                 "Z tohoto důvodu musíte ukončit všechny spuštěné verze instalovaného programu před pokračováním této instalace."
            End If

            If Admin Then
                lblWelcomeNext.Text = "Klikněte na tlačítko POKRAČOVAT pro pokračování v instalaci."
            Else
                lblWelcomeNext.Text = "Nemáte administrátorské oprávnění pro instalaci tohoto softwaru."
                lblWelcomeStop.Text = "Spusťte instalaci pravým klikem přes volbu Spustit jako správce."
            End If

            gbxFolder.Text = "Vyberte cílovou složku"
            btnFolder.Text = "Procházet..."
            ' Shows the required and free byte counts scaled by FormatNumber.
            lblFolderNeed.Text = "Potřebné místo: " & FormatNumber(appByte)
            lblFolderFree.Text = "Volné místo: " & FormatNumber(freeByte)

            fbdFolder.Description = "Zvolte složku, kam se má nainstalovat program " & appName & ":"
            lblFolder.Text = "Instalace nyní nahraje program " & appName & " do následující složky. " & _
              "Pro instalaci do jiné složky klikněte na PROCHÁZET a vyberte jinou složku. " & _
              "Pro pokračování klikněte na tlačítko DALŠÍ."

            ' The license text still holds the -appName- placeholder, which is replaced after both
            ' branches.
            txtLicense.Text = SourceToString("czLicense.txt")
            chkLicense.Text = "Souhlasím s podmínkami Licenčního ujednání"
            lblLicense.Text = "Jestliže souhlasíte se všemi podmínkami ujednání, zaškrtněte níže uvedenou volbu. " & _
                "Pro instalaci programu " & appName & " je nutné souhlasit s licenčním ujednáním."

            gbxCompletion.Text = "Zvolte závěrečné úlohy"
            lblCompletion.Text = "klikněte na Dokončit"
            chkMenu.Text = "Vytvořit spouštěcí odkazy v start menu."
            chkDesktop.Text = "Vytvořit zástupce programu na ploše."
            chkRun.Text = "Spustit právě nainstalovaný program."

        Else
            'ENglish LGE
            btnEN.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaption)
            btnCZ.ForeColor = Color.FromKnownColor(KnownColor.InactiveCaption)
            btnEN.ImageIndex = 0
            btnCZ.ImageIndex = 3

            Me.Text = " Setup - " & appName & " " & appVer

            tbpWelcome.Text = "  Welcome  "
            tbpLicense.Text = "  License  "
            tbpFolder.Text = "  Destination  "
            tbpInstall.Text = "  Installation  "
            tbpFinish.Text = "  Completion  "

            gbxLingua.Text = "Zvolte si jazyk"

            lNext = "Next"
            lFinish = "Finish"
            lInstall = "Install"
            btnNext.Text = lNext
            btnBack.Text = "Back"

            lblLingua.Text = "Click  Next  to  continue"

            zprava = "Welcome to the "
            If Len(appName) < 15 Then zprava &= "ObvoZo "
            lblWelcomeHead.Text = zprava & appName & " Setup program "

            lblWelcomeClose.Text = appEN

            lblWelcomeInfo.Text = "Setup will install the software " & appName & " version " & appVer & " on your computer. "
            If defVer = "" Then
                lblWelcomeInfo.Text &= "If you have installed this software before, old version will be replaced with new version of this program. "
            Else
                Select Case CompareVersions(defVer, appVer)
                    Case 0
                        lblWelcomeInfo.Text &= "This software version is already on your computer. If you do not want to reinstall current version, exit setup program."
                    Case Is > 0
                        lblWelcomeInfo.Text &= "Old software version " & defVer & " will be replaced with new version. If you do not want to install new version, exit setup."
                    Case Is < 0
                        lblWelcomeInfo.Text = "Setup contains old sofware version " & appVer & NR & "which can NOT replace new version " & defVer & " on your computer. "
                        lblWelcomeNote.Text = "Please exit setup program."
                        lblWelcomeNext.Text = "Click on cross to exit setup program."
                        DisableSwitch = True
                        Exit Sub
                End Select
            End If

            If misFramework <> "" Or misSQL <> "" Then
                lblWelcomeNote.Text = "You have to download and install "
                ' Same assembly as the Czech branch, giving "...Framework and SQL server." when
                ' both are missing.
                If misFramework <> "" Then
                    llbFramework.Text = ".NET Framework " & misFramework & "  Not found, open Microsoft webpage"
                    lblWelcomeNote.Text &= "Framework"
                End If
                If misSQL <> "" Then
                    llbSQL.Text = "SQL Server Compact " & misSQL & " Not found, open Microsoft webpage"
                    lblWelcomeNote.Text &= If(Microsoft.VisualBasic.Right(lblWelcomeNote.Text, 1) = " ", "", " and ") & "SQL server"
                End If
                lblWelcomeNote.Text &= "."
            Else
                lblWelcomeNote.Text = "Setup can not update files that are in use. Therefore you must exit all running versions of installed program before " & _
                "continuing of this Setup program."
            End If

            If Admin Then
                lblWelcomeNext.Text = "Click on button NEXT to continue with the Setup."
            Else
                lblWelcomeNext.Text = "Sorry but you must have Admin Rights to install this software."
                lblWelcomeStop.Text = "Run installation again as Administrator (by rightclick menu)."
            End If

            gbxFolder.Text = "Select install folder"
            btnFolder.Text = "Browse..."
            lblFolderNeed.Text = "Space required: " & FormatNumber(appByte)
            lblFolderFree.Text = "Space available: " & FormatNumber(freeByte)

            fbdFolder.Description = "Select the folder to install " & appName & " in:"
            lblFolder.Text = "Setup will install " & appName & " in the following folder. " & _
             " To install in a different folder, click on button BROWSE and select another folder. Click on button NEXT to continue."

            ' English license text from the embedded resource, also with the placeholder replaced
            ' below.
            txtLicense.Text = SourceToString("enLicense.txt")
            chkLicense.Text = "I accept the terms in the License Agreement"
            lblLicense.Text = "If you accept the terms of license agreement, click on the check box below. " & _
             "You must accept the license agreement to install " & appName & ". Then click on button NEXT."

            gbxCompletion.Text = "Check final tasks"
            lblCompletion.Text = "click Finish this setup"
            chkMenu.Text = "Create program´s shortcuts in Start Menu."
            chkDesktop.Text = "Create program´s shortcut in Desktop."
            chkRun.Text = "Run newly installed program."

        End If

        ' Runs for both languages unless the version check returned early.
        lblWelcomeClose.Width = lblWelcomeHead.Width

        ' Replaces every -appName- placeholder in whichever license text was loaded.
        txtLicense.Text = txtLicense.Text.Replace("-appName-", appName)
        txtLicense.SelectionStart = 0
        txtLicense.SelectionLength = 0

    End Sub

    Private Sub btnEN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEN.Click
        ChangeLanguage(False)
    End Sub

    Private Sub btnCZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCZ.Click
        ChangeLanguage(True)
    End Sub

    Private Sub llbFramework_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbFramework.LinkClicked
        ' Opens the download search page with the default handler for web addresses and marks the
        ' link as visited.
        Process.Start(FWpage)
        llbFramework.LinkVisited = True
    End Sub

    Private Sub llbSQL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbSQL.LinkClicked
        Process.Start(SQLpage)
        llbSQL.LinkVisited = True
    End Sub

#End Region

#Region "Folder"

    Private Sub btnFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFolder.Click
        ' The dialog opens at the current defDir, not at the text box path that may include
        ' appSafeName.
        fbdFolder.SelectedPath = defDir

        OpenFolderBrowseDialog()

    End Sub

    ''' <summary>
    ''' Shows the folder dialog; Cancel changes nothing. A path shorter than 5 characters, such as
    ''' "D:\" with 3, is refused as a drive root and the dialog reopens by recursion. After a valid
    ''' choice, defDir, the text box, the free space and the space flags are all refreshed.
    ''' </summary>
    Private Sub OpenFolderBrowseDialog()
        If fbdFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If Len(fbdFolder.SelectedPath) < 5 Then
                Dim zprava As String
                If defLge Then
                    zprava = "Do kořenového adresáře " & fbdFolder.SelectedPath & " nemůžete instalovat. Vyberte nějakou složku v něm."
                Else
                    zprava = "You can not install to rootdir " & fbdFolder.SelectedPath & ". Please select any folder in rootdir."
                End If
                MessageBox.Show(zprava, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                OpenFolderBrowseDialog()
                Exit Sub
            End If
            defDir = fbdFolder.SelectedPath
            txtFolder.Text = defDir

            'propojení názvu programu se složkou
            If LCase(GetName(defDir)) <> LCase(appName) And LCase(GetName(defDir)) <> LCase(appSafeName) Then txtFolder.Text &= "\" & appSafeName

            freeByte = New IO.DriveInfo(Strings.Left(defDir, 1)).TotalFreeSpace

            measureSpace()
        End If
    End Sub

    ''' <summary>
    ''' Sets NoSpace when the drive's free bytes are below appByte or when a test file cannot be
    ''' written. Two labels are recolored; the Next button is not touched here and is updated by the
    ''' license checkbox handler.
    ''' </summary>
    Private Sub measureSpace()
        Dim zprava As String
        NoSpace = False

        lblFolderFree.Text = IIf(defLge, "Volné místo: ", "Space available: ") & FormatNumber(freeByte)
        If freeByte < appByte Then
            lblFolderFree.ForeColor = Color.Red
            NoSpace = True
        Else
            lblFolderFree.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        End If

        Try
            zprava = defDir
            ' When defDir contains sCompany, the test file goes in the folder before it:
            ' "C:\Apps\" + sCompany + "\Tool" is tested as "C:\Apps\access.to", the -1 dropping
            ' the backslash.
            If zprava.Contains(sCompany) Then
                zprava = zprava.Substring(0, zprava.IndexOf(sCompany) - 1)
            End If
            zprava &= "\access.to"
            ' Creating and deleting a file on channel 1 proves write access; any failure lands in
            ' the Catch and marks the folder red.
            FileOpen(1, zprava, OpenMode.Output)
            FileClose(1)
            KillFile(zprava)
            txtFolder.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        Catch
            txtFolder.ForeColor = Color.Red
            NoSpace = True
        End Try

    End Sub

#End Region

#Region "License"

    Private Sub chkLicense_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkLicense.CheckedChanged
        ' Next depends on both the license checkbox and the space check.
        btnNext.Enabled = IIf(chkLicense.Checked = True And NoSpace = False, True, False)
    End Sub

#End Region

#Region "Install"

    ''' <summary>
    ''' Sets the status label from any thread; from the worker thread it calls itself again on the
    ''' UI thread through Invoke, which waits until the UI has done it.
    ''' </summary>
    Private Sub SetText(ByVal [Text] As String)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If (Me.lblInstall.InvokeRequired) Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.Invoke(d, New Object() {[Text]})
        Else
            Me.lblInstall.Text = [Text]
        End If
    End Sub

    ''' <summary>
    ''' Appends text after three line breaks and scrolls to the end, marshaling to the UI thread the
    ''' same way as SetText.
    ''' </summary>
    Private Sub AddText(ByVal [Text] As String)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If (Me.txtInstall.InvokeRequired) Then
            Dim d As New AddTextCallback(AddressOf AddText)
            Me.Invoke(d, New Object() {[Text]})
        Else
            txtInstall.Text = txtInstall.Text & NR & NR & NR & [Text]
            txtInstall.SelectionStart = Len(txtInstall.Text)
            txtInstall.SelectionLength = 0
            txtInstall.ScrollToCaret()
        End If
    End Sub

    Private Sub bgwInstall_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwInstall.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' Runs the whole install on the worker thread; an exception thrown here arrives in
        ' RunWorkerCompleted as e.Error.
        Install(worker, e)

    End Sub

    Private Sub bgwInstall_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwInstall.ProgressChanged
        ' Values come from Install as whole percentages.
        Me.pgbInstall.Value = e.ProgressPercentage
    End Sub

    Private Sub bgwInstall_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwInstall.RunWorkerCompleted

        ' Clears the shared memory once the worker has ended, whether or not it succeeded.
        ZJShareMem.ResetMemory()

        SetText(IIf(defLge, "Klikněte na tlačítko POKRAČOVAT.", "Click on button NEXT to continue."))
        btnNext.Enabled = True
        ' Back to 0, so closing now asks for confirmation again.
        Konec = 0
        ' An install that stopped partway shows its error and leaves Next off, so the wizard can
        ' only be closed.
        If e.Error IsNot Nothing Then
            btnNext.Enabled = False
            SetText(IIf(defLge, "Instalace se nezdařila.", "Installation failed."))
            MessageBox.Show(e.Error.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Runs the framework check again after installing; if something is still missing, the Run
        ' checkbox is turned into opening the download pages, marked by Tag "FW" for FinishSetup.
        checkFramework()
        If misFramework <> "" Or misSQL <> "" Then
            chkRun.Text = If(defLge, "Otevřít stránky pro .NET Framework a", "Open download page for .NET Framework and") & " SQL Server Compact"
            chkRun.Tag = "FW"
        End If
        ' With autoEndPage, the wizard moves straight to the completion page.
        If autoEndPage Then SwitchPage(5)
    End Sub
    ''' <summary>
    ''' Copies each non-OnlyRemove entry to its folder, then writes the registry. Each copied
    ''' entry's Destination is replaced by its full file path, which FinishSetup and the registry
    ''' values read afterwards.
    ''' </summary>
    Private Sub Install(ByVal worker As System.ComponentModel.BackgroundWorker, _
            ByVal e As System.ComponentModel.DoWorkEventArgs)

        ' Takes the folder from the text box, so an appended appSafeName becomes part of defDir
        ' from here on.
        defDir = txtFolder.Text

        Dim z As Integer
        Dim celk As Long

        For z = 0 To UBound(sFiles)
            If Not sFiles(z).OnlyRemove Then

                'nastaví i-tý soubor k zápisu
                Dim CopyFile As String = sFiles(z).Name & "." & sFiles(z).Extension
                Dim tmpFolder As String = defDir

                ' On 7, Vista and XP, database files go to My Documents under sCompany instead of
                ' the program folder.
                If WinName = "7" Or WinName = "Vista" Or WinName = "XP" Then
                    If sFiles(z).Database Then
                        tmpFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & sCompany
                    End If
                End If

                'cíl adresáře
                Dim systemDll As Boolean = IIf(sFiles(z).Destination = Environment.GetFolderPath(Environment.SpecialFolder.System), True, False)
                ' An explicit Destination overrides both the program folder and the database
                ' folder; Folder then adds a subfolder.
                If sFiles(z).Destination <> "" Then tmpFolder = sFiles(z).Destination
                If sFiles(z).Folder <> "" Then tmpFolder &= "\" & sFiles(z).Folder
                Dim myDir As IO.DirectoryInfo
                myDir = New IO.DirectoryInfo(tmpFolder)
                myDir.Create()
                Dim ToFile As String = tmpFolder & "\" & CopyFile
                sFiles(z).Destination = ToFile

                'uninstall starých dll souborů
                If systemDll AndAlso IsFile(ToFile) Then
                    If CompareVersions(GetVersion(ToFile), sFiles(z).Version) > 0 Then
                        SetText(IIf(defLge, "Soubor " & CopyFile & " je odregistrováván...", "File " & CopyFile & " is unregistering..."))
                        Dim Server As DllRegServer = New DllRegServer(ToFile)
                        Server.UnRegister()
                    Else
                        ToFile = ""
                    End If


                End If

                SetText(IIf(defLge, "Soubor " & CopyFile & " je kopírován...", "File " & CopyFile & " is copying..."))

                Dim save As Boolean = True
                ' An existing database is kept unless the user answers Yes; the default button is
                ' No.
                If sFiles(z).Database And IsFile(ToFile) Then
                    Dim myRes As String = _
                        IIf(defLge, "Soubor " & CopyFile & " již existuje." & NR & "Chcete tuto databázi přepsat?", _
                        "File " & CopyFile & " already exists." & NR & "Do you want to overwrite this database?")
                    If MessageBox.Show(myRes, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        save = False
                    End If
                End If

                'kopírování samotné
                If save AndAlso KillFile(ToFile) Then
                    DecompressFile(CopyFile, ToFile)

                    'DLL regserver
                    If systemDll Then
                        SetText(IIf(defLge, "Soubor " & CopyFile & " se registruje...", "File " & CopyFile & " is registering..."))
                        Dim Server As DllRegServer = New DllRegServer(ToFile)
                        Server.Register()
                    End If
                End If


                celk += sFiles(z).Size * 1000
                ' Percent of the summed required bytes: with appByte 1,000,000 and 250 kB done so
                ' far, the bar shows 25.
                worker.ReportProgress(CInt((celk / appByte) * 100))
            End If
        Next z

        ' Runs after every file is in place and before the registry values are written.
        AddToInstall()

        SetText(IIf(defLge, "Probíhá zápis do registru...", "Writing to register..."))
        ' DisplayIcon points at the main program's full path stored in its Destination during the
        ' loop.
        clsNGSRegistry.CreateValue(4, regPath, "DisplayIcon", sFiles(0).Destination)
        clsNGSRegistry.CreateValue(4, regPath, "DisplayName", appName)
        clsNGSRegistry.CreateValue(4, regPath, "DisplayVersion", appVer)
        clsNGSRegistry.CreateValue(4, regPath, "HelpLink", sURL)
        clsNGSRegistry.CreateValue(4, regPath, "InstallLocation", defDir)
        clsNGSRegistry.CreateValue(4, regPath, "Publisher", sAuthor)
        clsNGSRegistry.CreateValue(4, regPath, "UninstallString", defDir & "\Uninstall.exe")
        clsNGSRegistry.CreateValue(4, regPath, "UrlInfoAbout", sURL)
        clsNGSRegistry.CreateValue(4, regPath, "UrlUpdateInfo", sURL)
        clsNGSRegistry.CreateValue(4, regPath, "DefaultLanguage", IIf(defLge, "Czech", "English"))

        ' RegExtensions is split on ";" and each part is linked to the main program.
        Dim Extensions() As String = Split(RegExtensions, ";")
        For Each ref As String In Extensions
            clsNGSRegistry.RegFileType(ref, appSafeName, sFiles(0).Destination)
        Next

    End Sub

#End Region

#Region "CreateShortcut"

    ''' <summary>
    ''' Saves a shortcut to FullName whose working folder is the part before the last backslash and
    ''' whose icon is the first icon of the target itself.
    ''' </summary>
    Private Sub CreateShortcut(ByVal SCName As String, ByVal FullName As String, ByVal Popis As String)
        With New MSjogren.Samples.ShellLink.VB.ShellShortcut(SCName)
            .Path = FullName
            .WorkingDirectory = FullName.Substring(0, FullName.LastIndexOf("\"))
            .Arguments = ""
            .Description = Popis
            .IconPath = FullName
            .IconIndex = 0
            .WindowStyle = ProcessWindowStyle.Normal
            .Save()
        End With
    End Sub

#End Region

#Region "Finish"

    ''' <summary>
    ''' Creates Start menu and desktop shortcuts as chosen, then either opens the two download pages
    ''' (Tag "FW") or starts the main program with defDir as its working folder.
    ''' </summary>
    Private Sub FinishSetup()

        Dim i As Integer
        Dim shortcutName As String

        ' Start menu shortcuts go in a Programs subfolder sCompany\appName, created when needed.
        Dim linkCesta As String = Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\" & sCompany & "\" & appName & "\"

        If chkMenu.Checked Then
            Dim linkFolder As New IO.DirectoryInfo(linkCesta)
            linkFolder.Create()
            For i = 0 To UBound(sFiles)
                If LCase(sFiles(i).Extension) = "exe" And sFiles(i).OnlyRemove = False Then
                    ' Index 0 is the main program and the last index is the Uninstall entry added
                    ' at load; any other exe is named by its file name.
                    Select Case i
                        Case 0
                            shortcutName = appName
                        Case UBound(sFiles)
                            shortcutName = IIf(defLge, "Odebrat ", "Uninstall ") & appName
                        Case Else
                            shortcutName = sFiles(i).Name
                    End Select
                    CreateShortcut(linkCesta & shortcutName & ".lnk", sFiles(i).Destination, IIf(defLge, appCZ, appEN))
                End If
            Next i
        End If

        Dim linkplocha As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\"

        If chkDesktop.Checked Then
            CreateShortcut(linkplocha & appName & ".lnk", sFiles(0).Destination, IIf(defLge, appCZ, appEN))
        End If

        If chkRun.Checked Then
            ' The Tag "FW" is set only by RunWorkerCompleted, when frameworks or SQL Server
            ' Compact are still missing.
            If chkRun.Tag.ToString = "FW" Then
                Process.Start("iexplore.exe", FWpage)
                Process.Start("iexplore.exe", SQLpage)
            Else
                Dim newP As New Process
                newP.StartInfo.FileName = sFiles(0).Destination
                newP.StartInfo.WorkingDirectory = defDir
                newP.Start()
            End If
        End If

    End Sub

#End Region

End Class
