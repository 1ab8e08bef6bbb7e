''' <summary>
''' Harbor Tides, the sample product that the setup installs: it shows the tide table that is
''' installed beside it, or the .tide file it was opened with.
''' </summary>
Public Class TideTable
    Inherits Form

    Public Shared Sub Main(ByVal Args() As String)
        Dim Soubor As String = IO.Path.Combine(Application.StartupPath, "Tides.csv")
        If Args.Length > 0 Then Soubor = Args(0)
        Application.Run(New TideTable(Soubor))
    End Sub

    Public Sub New(ByVal Soubor As String)
        Me.Text = "Harbor Tides - " & IO.Path.GetFileName(Soubor)
        Me.Controls.Add(New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, _
            .ScrollBars = ScrollBars.Vertical, .Text = IO.File.ReadAllText(Soubor)})
    End Sub

End Class
