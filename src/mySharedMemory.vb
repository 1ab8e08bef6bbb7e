''' <summary>
''' A named block of shared memory through which the setup tells a running copy of the product
''' to quit. The text is kept as UTF-8 bytes, ended by a zero byte.
''' </summary>
Public Class mySharedMemory

    Private Const Capacity As Integer = 1024
    Private Pamet As IO.MemoryMappedFiles.MemoryMappedFile
    Private Pohled As IO.MemoryMappedFiles.MemoryMappedViewAccessor

    Public Sub Open(ByVal Name As String)
        Pamet = IO.MemoryMappedFiles.MemoryMappedFile.CreateOrOpen(Name, Capacity)
        Pohled = Pamet.CreateViewAccessor()
    End Sub

    Public Sub Put(ByVal Text As String)
        ResetMemory()
        Dim bajty() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
        Pohled.WriteArray(0, bajty, 0, Math.Min(bajty.Length, Capacity - 1))
    End Sub

    Public Sub ResetMemory()
        Pohled.WriteArray(0, New Byte(Capacity - 1) {}, 0, Capacity)
    End Sub

End Class
