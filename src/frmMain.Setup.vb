''' <summary>
''' The per-product part of the setup: the values, files and prerequisites of the product that
''' this setup carries, here the sample product Harbor Tides.
''' </summary>
Partial Class frmMain

#Region "Settings"

    Private Const appName As String = "Harbor Tides"
    ' The name for files, folder and registry key.
    Private Const appSafeName As String = "HarborTides"
    ' One-line descriptions for the welcome page and the shortcuts.
    Private Const appCZ As String = "Tabulka přílivu a odlivu vašeho přístavu"
    Private Const appEN As String = "The tide table of your harbour"
    Private Const sCompany As String = "Quayside Software"
    Private Const sAuthor As String = "Quayside Software"
    Private Const sURL As String = "http://www.example.com/harbortides"
    ' With actLnk, a click on lblMadeBy opens sURL.
    Private Const actLnk As Boolean = True
    ' autoLge asks Windows for the user's language; off, defLge decides (True Czech, False English).
    Private Const autoLge As Boolean = False
    Private defLge As Boolean = False
    ' The page the wizard opens on: 0 language, 1 welcome, 2 destination, 3 licence, 4 install, 5 completion.
    Private defPge As Integer = 0
    ' The default parent folder; Load adds appSafeName to it for the install folder.
    Private defDir As String = Environment.GetEnvironmentVariable("ProgramFiles") & "\" & sCompany
    ' autoEndPage moves on to the completion page as soon as the installation ends.
    Private Const autoEndPage As Boolean = False
    ' Initial states of the completion page's boxes.
    Private Const MenuShortcut As Boolean = True
    Private Const DesktopShortcut As Boolean = True
    Private Const RunProgram As Boolean = True
    ' File extensions, ";"-separated and without the dot, that open with the main program.
    Private Const RegExtensions As String = "tide"
    ' The SQL Server Compact version that the product needs; "" for none.
    Private Const verSQL As String = "3.5"

    Private sFiles() As mySourceFiles

    ''' <summary>
    ''' One file of the product, packed as the resource InstalatorSpace.Name.Extension.zip. Size is
    ''' in units of 1000 bytes. Destination replaces the install folder and Folder is a subfolder
    ''' of it. OnlyRemove files are not installed, only removed with the product, and a Database
    ''' file is not overwritten without asking.
    ''' </summary>
    Public Structure mySourceFiles
        Public Name As String
        Public Extension As String
        Public Size As Integer
        Public Version As String
        Public Destination As String
        Public Folder As String
        Public OnlyRemove As Boolean
        Public Database As Boolean
    End Structure

#End Region

#Region "Files"

    Private Sub loadFiles()
        ReDim sFiles(3)

        ' The main program comes first: its version is the setup's version.
        sFiles(0).Name = appSafeName
        sFiles(0).Extension = "exe"
        sFiles(0).Size = 8
        sFiles(0).Version = "1.2.0"

        sFiles(1).Name = "Tides"
        sFiles(1).Extension = "csv"
        sFiles(1).Size = 1
        sFiles(1).Database = True

        sFiles(2).Name = "Readme"
        sFiles(2).Extension = "txt"
        sFiles(2).Size = 1
        sFiles(2).Folder = "Help"

        ' The program writes its settings itself, so they are only removed with it.
        sFiles(3).Name = "Settings"
        sFiles(3).Extension = "ini"
        sFiles(3).OnlyRemove = True
    End Sub

    Private Sub loadFramework()
        FW(0) = New Framework("2.0", 22.4)
        FW(1) = New Framework("3.5", 197)
        FW(2) = New Framework("4.8", 111)
        FW(2).Required = True

        checkFramework()
    End Sub

    ''' <summary>
    ''' This runs on the BackgroundWorker thread after the copy loop, and reports through AddText
    ''' what was installed and where.
    ''' </summary>
    Private Sub AddToInstall()
        Dim zprava As String = IIf(defLge, "Program " & appName & " " & appVer & " byl nainstalován:", _
            appName & " " & appVer & " has been installed:")
        For Each sourceFile As mySourceFiles In sFiles
            If Not sourceFile.OnlyRemove Then zprava &= NR & sourceFile.Destination
        Next sourceFile
        AddText(zprava)
    End Sub

#End Region

End Class
