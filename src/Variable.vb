''' <summary>
''' Holds the state shared across the tick program. This includes the history (time in row 0, value
''' in row 1) and its saved copy, used from slot 0 to TickCapacity, plus each stream's latest tick,
''' the merged newest tick, status flags and the integer settings array.
''' </summary>
Module Variable
    Public SinxroError As Boolean
    Public DataTicks(2, 50000) As Double
    Public CopyDataTicks(2, 50000) As Double
    Public HistoryIndexMax As Integer = 0
    Public TickCapacity As Integer = 49999
    Public InsText As String = ""
    Public Instrument As String = ""
    Public CountZnak As Integer = 100
    Public UNIX As Long
    Public EndUnix As Long
    Public SrtUnix As String
    Public InUnix As Long
    Public MyDrive As String
    Public TickStreamData1(2) As Double
    Public TickStreamData2(2) As Double
    Public DataTicksMemory(2) As Double
    Public StreamState1, StreamState2, MemoryOutFlag, FilesOutFlag As Integer
    Public botSetup(10) As Integer
    Public MemoryOutData As String
End Module
