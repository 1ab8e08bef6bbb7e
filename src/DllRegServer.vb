''' <summary>
''' Registers or unregisters a COM DLL by running Windows' regsvr32 silently and waiting for it.
''' </summary>
Public Class DllRegServer

    Private Soubor As String

    Public Sub New(ByVal FullFileName As String)
        Soubor = FullFileName
    End Sub

    Public Sub Register()
        RunRegSvr32("/s """ & Soubor & """")
    End Sub

    Public Sub UnRegister()
        RunRegSvr32("/s /u """ & Soubor & """")
    End Sub

    Private Sub RunRegSvr32(ByVal Arguments As String)
        Dim info As New ProcessStartInfo("regsvr32", Arguments)
        info.UseShellExecute = False
        info.CreateNoWindow = True
        Using regsvr As Process = Process.Start(info)
            regsvr.WaitForExit()
        End Using
    End Sub

End Class
