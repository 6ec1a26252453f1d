' Supervises two external tick helpers and merges their output into one shared tick history.
' StartStream1 and StartStream2 launch Ticks_1.exe and Ticks_2.exe, each with its own folder, and
' restart a helper that has vanished or has sent no new tick for about seven passes. KeyTicks
' answers a helper's "key" request through that folder's out and in files. LoadTicks reads each
' helper's latest tick, keeps the newer of the two, pushes it to the front of DataTicks under a
' lock shared with FilesOut, and publishes it through a named memory map. FilesOut serializes a
' snapshot of the history to disk, and every loop stores the milliseconds of its last pass in
' TZOut.
Imports System.IO
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.Serialization.Formatters.Binary

Module StreamTicks
    Public NameSaveTicks As String
    Public NamesFilesHistory As String
    Public FolderName1 As String = "Ticks_1\"
    Public FolderName2 As String = "Ticks_2\"
    ''' <summary>
    ''' These are background threads, so they do not keep the process alive once the foreground
    ''' threads end.
    ''' </summary>
    Public StartSt1 As New Threading.Thread(AddressOf StartStream1) With {.IsBackground = True}
    Public StartSt2 As New Threading.Thread(AddressOf StartStream2) With {.IsBackground = True}
    Public KeyTc As New Threading.Thread(AddressOf KeyTicks) With {.IsBackground = True}
    Public LoadTc As New Threading.Thread(AddressOf LoadTicks) With {.IsBackground = True}
    Public FlOut As New Threading.Thread(AddressOf FilesOut) With {.IsBackground = True}
    ''' <summary>
    ''' An id of 0 means no helper is running for that stream. The supervising loops reset it to 0
    ''' whenever they close a helper or find it gone.
    ''' </summary>
    Public ProcessId1, ProcessId2 As Integer
    Public StatusConnect As Boolean = False
    ''' <summary>
    ''' Slot n holds the clock value at the start of a loop's pass, and TZOut(n) holds that pass's
    ''' length in ms. Slots 0 and 1 are the supervisors, 2 is KeyTicks, 3 is LoadTicks and 6 is
    ''' FilesOut.
    ''' </summary>
    Public TickStartTimes(10) As Long
    Public TZOut(10) As Long
    Public ProcessAlive1, ProcessAlive2 As Boolean
    ''' <summary>
    ''' 0 means no helper, 1 means launched with no tick seen yet, and 2 means ticks are arriving.
    ''' KeyTicks and LoadTicks only read a helper whose status is at least 1.
    ''' </summary>
    Public WorkStatus1, WorkStatus2 As Integer
    ''' <summary>
    ''' Counts supervisor passes since the last new tick. LoadTicks resets it to 0 each time it
    ''' accepts a newer tick.
    ''' </summary>
    Public SecondsWithoutTicks1, SecondsWithoutTicks2 As Integer
    Public RestartCountdown1, RestartCountdown2 As Integer
    ''' <summary>
    ''' Holds the time of the newest tick accepted from each helper. A record is taken only if its
    ''' time is strictly greater.
    ''' </summary>
    Public LastTicksIn1, LastTicksIn2 As Long

#Region "     "
    ''' <summary>
    ''' Runs once a second. It confirms the helper still exists, launches one when connected and
    ''' none runs, closes it when disconnected, and otherwise counts down toward a restart.
    ''' </summary>
    Public Sub StartStream1()
        Do
            TickStartTimes(0) = My.Computer.Clock.TickCount
            ProcessAlive1 = False
            If ProcessId1 > 0 Then
                ProcessAlive1 = False
                Dim prList As Process
                ' An id missing from the running processes means the helper has exited. The id is
                ' then cleared, so the next connected pass launches a new helper.
                For Each prList In Process.GetProcesses()
                    If prList.Id = ProcessId1 Then ProcessAlive1 = True
                Next
                If ProcessAlive1 = False Then
                    Application.DoEvents()
                    ' Each On Error Resume Next resets Err, and the handler stays active for the
                    ' rest of the procedure. A failing process call is therefore passed over and
                    ' the loop keeps running.
                    On Error Resume Next
                    Process.GetProcessById(ProcessId1).CloseMainWindow()
                    ProcessId1 = 0
                    Threading.Thread.Sleep(500)
                End If
            End If

            If StatusConnect = True Then
                If ProcessId1 = 0 Then
                    ' The exchange files are removed first, so neither the new helper nor
                    ' LoadTicks sees a command or tick left by the previous helper.
                    DeleteFilesTick1()
                        Threading.Thread.Sleep(500)
                        Application.DoEvents()
                        On Error Resume Next
                    ' Shell returns the new process id, or 0 if nothing started. A nonzero id
                    ' marks the stream as launched (status 1) and clears its silence counter.
                    ProcessId1 = Shell("Ticks_1.exe", AppWinStyle.MinimizedFocus, False)
                    If ProcessId1 > 0 Then
                        SecondsWithoutTicks1 = 0
                        WorkStatus1 = 1
                    End If
                    Threading.Thread.Sleep(500)

                Else
                    ' With no new tick, SecondsWithoutTicks climbs from 0 to 6 while the countdown
                    ' shows 5 down to 0. On the seventh pass the countdown is -1, so the helper is
                    ' asked to close and its id is cleared, and the following pass relaunches it.
                    RestartCountdown1 = 5 - SecondsWithoutTicks1
                    SecondsWithoutTicks1 += 1
                    If RestartCountdown1 < 0 Then
                        RestartCountdown1 = 0
                        Application.DoEvents()
                        On Error Resume Next
                        Process.GetProcessById(ProcessId1).CloseMainWindow()
                        ProcessId1 = 0
                        WorkStatus1 = 0
                    End If
                End If
            Else
                If ProcessId1 > 0 Then
                    Application.DoEvents()
                    On Error Resume Next
                    Process.GetProcessById(ProcessId1).CloseMainWindow()
                    ProcessId1 = 0
                    WorkStatus1 = 0
                End If
            End If
            TZOut(0) = My.Computer.Clock.TickCount - TickStartTimes(0)
            Threading.Thread.Sleep(1000)
        Loop
    End Sub
    ''' <summary>
    ''' Performs the same supervision as StartStream1 for the second helper, using Ticks_2.exe,
    ''' FolderName2 and slot 1 of the timing arrays.
    ''' </summary>
    Public Sub StartStream2()
        Do
            TickStartTimes(1) = My.Computer.Clock.TickCount
            ProcessAlive2 = False
            If ProcessId2 > 0 Then
                ProcessAlive2 = False
                Dim prList As Process
                For Each prList In Process.GetProcesses()
                    If prList.Id = ProcessId2 Then ProcessAlive2 = True
                Next
                If ProcessAlive2 = False Then
                    Application.DoEvents()
                    On Error Resume Next
                    Process.GetProcessById(ProcessId2).CloseMainWindow()
                    ProcessId2 = 0
                    Threading.Thread.Sleep(500)
                End If
            End If

            If StatusConnect = True Then
                If ProcessId2 = 0 Then
                    DeleteFilesTick2()
                        Threading.Thread.Sleep(500)
                        Application.DoEvents()
                        On Error Resume Next
                    ProcessId2 = Shell("Ticks_2.exe", AppWinStyle.MinimizedFocus, False)
                    If ProcessId2 > 0 Then
                        SecondsWithoutTicks2 = 0
                        WorkStatus2 = 1
                    End If
                    Threading.Thread.Sleep(500)

                Else
                    RestartCountdown2 = 5 - SecondsWithoutTicks2
                    SecondsWithoutTicks2 += 1
                    If RestartCountdown2 < 0 Then
                        RestartCountdown2 = 0
                        Application.DoEvents()
                        On Error Resume Next
                        Process.GetProcessById(ProcessId2).CloseMainWindow()
                        ProcessId2 = 0
                        WorkStatus2 = 0
                    End If
                End If
            Else
                If ProcessId2 > 0 Then
                    Application.DoEvents()
                    On Error Resume Next
                    Process.GetProcessById(ProcessId2).CloseMainWindow()
                    ProcessId2 = 0
                    WorkStatus2 = 0
                End If
            End If
            TZOut(1) = My.Computer.Clock.TickCount - TickStartTimes(1)
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    ''' <summary>
    ''' Every 500 ms, for each launched helper, reads out_ticks.dat. When it holds exactly "key",
    ''' writes "key", a fixed number and Instrument, joined by "&amp;", into in_ticks.dat.
    ''' </summary>
    Public Sub KeyTicks()
        Dim BufferCommand_1 As String = ""
        Dim BufferCommand_2 As String = ""
        Dim KId As Integer
        Do
            TickStartTimes(2) = My.Computer.Clock.TickCount
            If StatusConnect = True Then
                    If WorkStatus1 >= 1 Then
                        ' Makes up to ten read attempts. The repeated On Error Resume Next clears
                        ' Err before each try, so Err.Number reflects only this read and the first
                        ' success ends the loop.
                        For KId = 0 To 9
                            Application.DoEvents()
                            On Error Resume Next
                        BufferCommand_1 = My.Computer.FileSystem.ReadAllText(FolderName1 & "out_ticks.dat", Text.Encoding.ASCII)
                            If Err.Number = 0 Then Exit For
                        Next
                    If BufferCommand_1 = "key" Then
                            Dim InComm As String = "key" & "&" & "1089" & "&" & Instrument
                            Application.DoEvents()
                            On Error Resume Next
                        My.Computer.FileSystem.WriteAllText(FolderName1 & "in_ticks.dat", InComm, False, Text.Encoding.ASCII)
                            If Err.Number = 0 Then Threading.Thread.Sleep(100)
                        End If
                    End If
                    If WorkStatus2 >= 1 Then
                        For KId = 0 To 9
                            Application.DoEvents()
                            On Error Resume Next
                        BufferCommand_2 = My.Computer.FileSystem.ReadAllText(FolderName2 & "out_ticks.dat", Text.Encoding.ASCII)
                            If Err.Number = 0 Then Exit For
                        Next
                    If BufferCommand_2 = "key" Then
                            Dim InComm As String = "key" & "&" & "2636" & "&" & Instrument
                            Application.DoEvents()
                            On Error Resume Next
                        My.Computer.FileSystem.WriteAllText(FolderName2 & "in_ticks.dat", InComm, False, Text.Encoding.ASCII)
                            If Err.Number = 0 Then Threading.Thread.Sleep(100)
                        End If
                    End If
            End If
            TZOut(2) = My.Computer.Clock.TickCount - TickStartTimes(2)
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    ''' <summary>
    ''' Polls about every 5 ms. Each helper file holds fields joined by "&amp;": "tick" first, a
    ''' time in field 1 and a value in field 4. Only a time newer than the last one accepted from
    ''' that helper updates that stream.
    ''' </summary>
    Public Sub LoadTicks()
        Dim BufferTicks_1 As String = ""
        Dim BufferTicks_2 As String = ""
        Dim BufferTicks As String = ""
        Dim DiData() As String
        Dim TickNow_1 As Long
        Dim TickNow_2 As Long
        Dim IndexKopi As Integer = 0
        Dim ArInChar() As Char
        Dim DCount As Integer
        Dim MapFile As MemoryMappedFile = Nothing
        Dim OldMapFile As MemoryMappedFile

        Do
            TickStartTimes(3) = My.Computer.Clock.TickCount
            If StatusConnect = True Then
                If WorkStatus1 >= 1 Then
                    BufferTicks_1 = ""
                    On Error Resume Next
                    BufferTicks_1 = My.Computer.FileSystem.ReadAllText(FolderName1 & Instrument + ".dat", Text.Encoding.ASCII)
                    If BufferTicks_1 <> "" Then
                        DiData = BufferTicks_1.Split("&")
                        If DiData(0) = "tick" Then
                            TickNow_1 = Val(Trim(DiData(1)))
                            If LastTicksIn1 < TickNow_1 Then
                                LastTicksIn1 = TickNow_1
                                ' The first accepted tick moves a launched helper from status 1 to
                                ' 2.
                                If WorkStatus1 = 1 Then WorkStatus1 = 2
                                TickStreamData1(0) = TickNow_1
                                TickStreamData1(1) = Val(Trim(DiData(4)))
                                StreamState1 = 1
                                SecondsWithoutTicks1 = 0
                            End If
                        End If
                    End If
                End If
                If WorkStatus2 >= 1 Then
                    BufferTicks_2 = ""
                    On Error Resume Next
                    BufferTicks_2 = My.Computer.FileSystem.ReadAllText(FolderName2 & Instrument + ".dat", Text.Encoding.ASCII)
                    If BufferTicks_2 <> "" Then
                        DiData = BufferTicks_2.Split("&")
                        If DiData(0) = "tick" Then
                            TickNow_2 = Val(Trim(DiData(1)))
                            If LastTicksIn2 < TickNow_2 Then
                                LastTicksIn2 = TickNow_2
                                If WorkStatus2 = 1 Then WorkStatus2 = 2
                                TickStreamData2(0) = Val(Trim(DiData(1)))
                                TickStreamData2(1) = Val(Trim(DiData(4)))
                                StreamState2 = 1
                                SecondsWithoutTicks2 = 0
                            End If
                        End If
                    End If
                End If
                ' These two checks keep the newer stream. With DataTicksMemory at 100, stream 1 at
                ' 103 and stream 2 at 105, the first check takes 103 and the second replaces it
                ' with 105; a stream 2 at 102 would be skipped. When neither stream is newer,
                ' BufferTicks stays empty and nothing is stored.
                If DataTicksMemory(0) < TickStreamData1(0) Then
                    DataTicksMemory(0) = TickStreamData1(0)
                    DataTicksMemory(1) = TickStreamData1(1)
                    ' Str puts a space before a positive number and Trim removes it, giving a
                    ' record such as "12345&1.25".
                    BufferTicks = Trim(Str(DataTicksMemory(0))) & "&" & Trim(Str(DataTicksMemory(1)))
                End If
                If DataTicksMemory(0) < TickStreamData2(0) Then
                    DataTicksMemory(0) = TickStreamData2(0)
                    DataTicksMemory(1) = TickStreamData2(1)
                    BufferTicks = Trim(Str(DataTicksMemory(0))) & "&" & Trim(Str(DataTicksMemory(1)))
                End If

                If BufferTicks <> "" Then
                    SyncLock DataTicks
                        ' Shifts each entry one place toward the end, dropping the last, to free
                        ' slot 0 for the newest tick. Scanning downward, IndexKopi ends at the
                        ' lowest slot above 0 that was empty before the shift. For example, with
                        ' ticks in slots 0 to 2 it becomes 3, which is the last filled slot after
                        ' the insert. When no slot is empty, it keeps its previous value.
                        For Tt = TickCapacity To 1 Step -1
                            If DataTicks(0, Tt) = 0 Then IndexKopi = Tt
                            DataTicks(0, Tt) = DataTicks(0, Tt - 1)
                            DataTicks(1, Tt) = DataTicks(1, Tt - 1)
                        Next
                        DataTicks(0, 0) = DataTicksMemory(0)
                        DataTicks(1, 0) = DataTicksMemory(1)
                    End SyncLock
                    BufferTicks = BufferTicks & "&" & Trim(Str(IndexKopi))

                    ArInChar = BufferTicks
                    DCount = ArInChar.Length
                    ' Same layout as MemorySinxroOut. "12345&1.25&3" is 12 chars, so the record needs
                    ' 4 + 24 = 28 bytes. A map keeps the size it was first made with, so it takes a
                    ' whole page, room for any longer record. The previous handle is closed once the
                    ' new one is open.
                    OldMapFile = MapFile
                    MapFile = MemoryMappedFile.CreateOrOpen(Instrument + ".dat", Environment.SystemPageSize)
                    If OldMapFile IsNot Nothing Then OldMapFile.Dispose()

                    ' An Int32 character count goes at byte 0, then the two-byte characters from
                    ' byte 4. MemoryOutFlag then signals that a new record is in the map.
                    Using ViewAccessorK = MapFile.CreateViewAccessor(0, DCount * 2 + 4)
                        ViewAccessorK.Write(0, DCount)
                        ViewAccessorK.WriteArray(4, ArInChar, 0, ArInChar.Length)
                    End Using
                    MemoryOutFlag = 1
                    BufferTicks = ""

                End If
            End If
            TZOut(3) = My.Computer.Clock.TickCount - TickStartTimes(3)
            Threading.Thread.Sleep(5)
        Loop
    End Sub
#End Region
    ''' <summary>
    ''' Every 100 ms, checks whether the newest time in DataTicks is later than the copy's. If so,
    ''' it copies the whole history, records the highest filled slot in HistoryIndexMax and
    ''' serializes the copy to NamesFilesHistory.
    ''' </summary>
    Public Sub FilesOut()
        Dim OIndex As Integer = 0
        Do
            TickStartTimes(6) = My.Computer.Clock.TickCount
            If CopyDataTicks(0, 0) < DataTicks(0, 0) Then
                FilesOutFlag = 1
                Dim TIndexList As Integer
                ' LoadTicks waits to shift the history until the copy is whole.
                SyncLock DataTicks
                    For TIndexList = 0 To TickCapacity
                        CopyDataTicks(0, TIndexList) = DataTicks(0, TIndexList)
                        CopyDataTicks(1, TIndexList) = DataTicks(1, TIndexList)
                        ' LoadTicks fills slots from 0 upward, so the last slot with a positive
                        ' time is the highest filled index.
                        If CopyDataTicks(0, TIndexList) > 0 Then OIndex = TIndexList
                    Next
                End SyncLock
                HistoryIndexMax = OIndex
                Dim binaryFormatterTicks As New BinaryFormatter()
                On Error Resume Next
                ' Tries the write up to 21 times and stops at the first pass that leaves
                ' Err.Number at 0.
                For t = 0 To 20
                    Using FileTicks As Stream = File.Create(NamesFilesHistory)
                        binaryFormatterTicks.Serialize(FileTicks, CopyDataTicks)
                    End Using
                    If Err.Number = 0 Then Exit For
                Next
            End If
            TZOut(6) = My.Computer.Clock.TickCount - TickStartTimes(6)
            Threading.Thread.Sleep(100)
        Loop
    End Sub
End Module
