' Stand-in for MSjogren.Samples.ShellLink.VB.ShellShortcut, an outside sample class that no
' package registry serves. Written from frmMain's CreateShortcut alone: it holds the members that
' CreateShortcut sets, and Save writes the .lnk file itself in the Shell Link binary format
' (MS-SHLLINK) instead of going through the Windows shell.
Namespace MSjogren.Samples.ShellLink.VB

    Public Class ShellShortcut

        Private Const HasLinkInfo As Integer = &H2
        Private Const HasName As Integer = &H4
        Private Const HasWorkingDir As Integer = &H10
        Private Const HasArguments As Integer = &H20
        Private Const HasIconLocation As Integer = &H40
        Private Const IsUnicode As Integer = &H80

        Private LinkFile As String

        Public Path As String = ""
        Public WorkingDirectory As String = ""
        Public Arguments As String = ""
        Public Description As String = ""
        Public IconPath As String = ""
        Public IconIndex As Integer
        Public WindowStyle As ProcessWindowStyle = ProcessWindowStyle.Normal

        Public Sub New(ByVal LinkFile As String)
            Me.LinkFile = LinkFile
        End Sub

        Public Sub Save()
            Dim flags As Integer = HasLinkInfo Or IsUnicode
            If Description <> "" Then flags = flags Or HasName
            If WorkingDirectory <> "" Then flags = flags Or HasWorkingDir
            If Arguments <> "" Then flags = flags Or HasArguments
            If IconPath <> "" Then flags = flags Or HasIconLocation

            Using w As New IO.BinaryWriter(IO.File.Create(LinkFile))
                ' ShellLinkHeader
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray)
                w.Write(flags)
                w.Write(0)                      ' FileAttributes
                w.Write(New Byte(23) {})        ' CreationTime, AccessTime, WriteTime
                w.Write(0)                      ' FileSize
                w.Write(IconIndex)
                w.Write(ShowCommand)
                w.Write(New Byte(11) {})        ' HotKey and the reserved fields

                ' LinkInfo: a VolumeID with an empty label and the target's local path
                Dim basePath() As Byte = System.Text.Encoding.Default.GetBytes(Path & vbNullChar)
                Dim headerSize As Integer = &H1C
                Dim volumeSize As Integer = &H11
                Dim suffixOffset As Integer = headerSize + volumeSize + basePath.Length
                w.Write(suffixOffset + 1)       ' LinkInfoSize
                w.Write(headerSize)
                w.Write(1)                      ' VolumeIDAndLocalBasePath
                w.Write(headerSize)             ' VolumeIDOffset
                w.Write(headerSize + volumeSize) ' LocalBasePathOffset
                w.Write(0)                      ' CommonNetworkRelativeLinkOffset
                w.Write(suffixOffset)           ' CommonPathSuffixOffset
                w.Write(volumeSize)
                w.Write(3)                      ' DRIVE_FIXED
                w.Write(0)                      ' DriveSerialNumber
                w.Write(&H10)                   ' VolumeLabelOffset
                w.Write(CByte(0))               ' the empty label
                w.Write(basePath)
                w.Write(CByte(0))               ' the empty CommonPathSuffix

                ' StringData
                If Description <> "" Then WriteString(w, Description)
                If WorkingDirectory <> "" Then WriteString(w, WorkingDirectory)
                If Arguments <> "" Then WriteString(w, Arguments)
                If IconPath <> "" Then WriteString(w, IconPath)

                w.Write(0)                      ' TerminalBlock
            End Using
        End Sub

        ''' <summary>
        ''' SW_SHOWNORMAL, SW_SHOWMAXIMIZED or SW_SHOWMINNOACTIVE, the three that a link may hold.
        ''' </summary>
        Private ReadOnly Property ShowCommand As Integer
            Get
                Select Case WindowStyle
                    Case ProcessWindowStyle.Maximized
                        Return 3
                    Case ProcessWindowStyle.Minimized
                        Return 7
                End Select
                Return 1
            End Get
        End Property

        Private Sub WriteString(ByVal w As IO.BinaryWriter, ByVal Text As String)
            w.Write(CShort(Text.Length))
            w.Write(System.Text.Encoding.Unicode.GetBytes(Text))
        End Sub

    End Class

End Namespace
