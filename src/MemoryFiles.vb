Imports System.IO.MemoryMappedFiles

Module MemoryFiles
    ''' <summary>
    ''' Holds the newest heartbeat map: a named map lives only while a handle to it is open, so a map
    ''' left to the garbage collector is lost before 7 s have passed.
    ''' </summary>
    Private MapFileSinxroUnix As MemoryMappedFile

    ''' <summary>
    ''' Layout of the shared map is a 4-byte Int32 character count followed by UTF-16 chars at 2
    ''' bytes each. For example, 10 chars take 4 + 20 = 24 bytes.
    ''' </summary>
    Public Sub MemorySinxroOut()
        Dim ArOutUnix() As Char
        ArOutUnix = SrtUnix
        Dim DCount As Integer = ArOutUnix.Length
        Dim OldMapFile As MemoryMappedFile = MapFileSinxroUnix
        MapFileSinxroUnix = MemoryMappedFile.CreateOrOpen(Instrument + "SinxroOut.dat", DCount * 2 + 4)
        If OldMapFile IsNot Nothing Then OldMapFile.Dispose()

        Using ViewAccessorK = MapFileSinxroUnix.CreateViewAccessor(0, DCount * 2 + 4)
            ViewAccessorK.Write(0, DCount)
            ViewAccessorK.WriteArray(4, ArOutUnix, 0, ArOutUnix.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the count first, then that many chars starting at offset 4. Returns UNIX minus the
    ''' number that Val parses from the text.
    ''' </summary>
    Public Function MemorySinxroIn() As Long
        Dim DCount As Integer
        Dim ArInChar() As Char
        Dim ZnakFile As MemoryMappedFile = MemoryMappedFile.CreateOrOpen(Instrument + "SinxroOut.dat", DCount * 2 + 4)
        Using ZnakAccessor = ZnakFile.CreateViewAccessor(0, 4, MemoryMappedFileAccess.Read)
            DCount = ZnakAccessor.ReadInt32(0)
        End Using
        Using ZnakAccessor = ZnakFile.CreateViewAccessor(4, DCount * 2, MemoryMappedFileAccess.Read)
            ReDim ArInChar(0 To DCount - 1)
            ZnakAccessor.ReadArray(0, ArInChar, 0, DCount)
        End Using
        ZnakFile.Dispose()
        Return UNIX - Val(New String(ArInChar))
    End Function

End Module
