Imports System.IO
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Each test runs one relay session on the shared Ticks window. It picks a symbol, clicks Start,
''' checks what Ticks leaves in its globals, helper folders, history file or memory map, and then
''' stops the relay so the next test finds it idle. The helpers replay &lt;symbol&gt;.txt one line a
''' second, so tests that need ticks write those files before starting. They take base epochs from
''' NextEpoch, which keep rising across tests.
''' </summary>
Public Class RelayTests

    <Fact>
    Public Sub Job03_StartNeedsSymbolAndQuietHeartbeat()
        Window()
        ' Seeds the first tick slot so the check below shows that a successful start clears it.
        DataTicks(0, 5) = 1
        Relay("R_75")
        Assert.Equal(0, DataTicks(0, 5))
        Assert.Equal(NameSaveTicks & "\R_75.tck", NamesFilesHistory)
        Pick("R_50")
        ' While relaying, a new pick is refused: both the symbol and the box text stay R_75.
        Assert.Equal(("R_75", "R_75"), (Instrument, Window.DmInstrument.Text))
        StopRelay()

        ' StopRelay leaves nothing picked, so Start without a symbol must not connect.
        Click()
        Assert.False(StatusConnect)

        Pick("R_50")
        ' With MemorySinxroOut called just before, Start is refused even for a known symbol, and
        ' the box turns red.
        MemorySinxroOut()
        Click()
        Assert.False(StatusConnect)
        Assert.Equal(Color.Red, Window.DmInstrument.BackColor)
    End Sub

    <Fact>
    Public Sub Job04_SilentHelperIsStartedAnewAndClosedOnStop()
        Relay("R_25")
        Assert.True(Until(Function() ProcessId1 > 0 AndAlso ProcessId2 > 0))
        Dim First As Integer = ProcessId1
        Assert.True(Running(First))

        ' No feed file is written for R_25, so the first helper sends no ticks. Ticks must replace
        ' it with a new process and end the old one.
        Assert.True(Until(Function() ProcessId1 > 0 AndAlso ProcessId1 <> First))
        Assert.True(Until(Function() Not Running(First)))
        Dim Helpers = {ProcessId1, ProcessId2}
        StopRelay()
        Assert.True(Until(Function() Not (Running(Helpers(0)) OrElse Running(Helpers(1)))))
    End Sub

    <Fact>
    Public Sub Job05_KeyRequestsAreAnsweredPerHelper()
        Relay("R_10 (1сек)")
        ' Each helper writes "key" to its out_ticks.dat and polls in_ticks.dat for a three-field
        ' answer. For the same symbol, 1HZ10V, the two helpers get different middle fields.
        Assert.True(Until(Function() Read(FolderName1 & "in_ticks.dat") = "key&1089&1HZ10V"))
        Assert.True(Until(Function() Read(FolderName2 & "in_ticks.dat") = "key&2636&1HZ10V"))
        StopRelay()
    End Sub

    <Fact>
    Public Sub Job06_NewerTicksMergeIntoHistoryAndMemoryMap()
        Dim T As Long = NextEpoch()
        ' Helper 1 replays T+2 and then T+1, so its second tick is older than its first. Helper 2
        ' holds the newest tick, T+3.
        Feed(FolderName1, "1HZ50V", (T + 2) & " 10.2", (T + 1) & " 10.1")
        Feed(FolderName2, "1HZ50V", (T + 3) & " 20.3")
        Relay("R_50 (1сек)")

        ' This waits until helper 1 has written its second line, and the sleep gives Ticks time to
        ' read it. The stream still shows T+2 because older ticks are not taken.
        Assert.True(Until(Function() Read(FolderName1 & "1HZ50V.dat").StartsWith("tick&" & (T + 1))))
        Threading.Thread.Sleep(200)
        Assert.Equal({T + 2, 10.2}, TickStreamData1.Take(2))
        ' The merged copies keep the newest tick of both helpers, T+3 from helper 2.
        Assert.Equal({T + 3, 20.3}, {DataTicksMemory(0), DataTicksMemory(1)})
        Assert.Equal({T + 3, 20.3}, {DataTicks(0, 0), DataTicks(1, 0)})
        Using Map = MemoryMappedFile.OpenExisting("1HZ50V.dat"), View = Map.CreateViewAccessor()
            ' The map holds an Int32 character count at offset 0 and the characters from offset 4.
            Dim Text(View.ReadInt32(0) - 1) As Char
            View.ReadArray(4, Text, 0, Text.Length)
            Assert.Equal((T + 3) & "&20.3&1", New String(Text))
        End Using
        StopRelay()
    End Sub

    <Fact>
    Public Sub Job07_HistoryFileHoldsTicksNewestFirst()
        Dim T As Long = NextEpoch()
        Feed(FolderName1, "1HZ100V", (T + 1) & " 1.5", (T + 2) & " 2.5")
        Relay("R_100 (1сек)")

        Assert.True(Until(Function() Window.LabFilesNum.Text = "1"))
        Dim History(,) As Double = Nothing
        ' The history file can be absent or half written while Ticks saves it, so a failed read
        ' counts as not yet and is retried.
        Assert.True(Until(Function()
                              Try
                                  Using Saved As Stream = File.OpenRead(NamesFilesHistory)
                                      History = New BinaryFormatter().Deserialize(Saved)
                                  End Using
                                  Return History(0, 0) = T + 2
                              Catch
                                  Return False
                              End Try
                          End Function))
        ' A bound of 50000 means 50001 columns, with epochs in row 0 and quotes in row 1.
        Assert.Equal(50000, History.GetUpperBound(1))
        ' Newest first: T+2 in column 0, T+1 in column 1, and the unused column 2 still zero.
        Assert.Equal({T + 2, 2.5, T + 1, 1.5, 0}, {History(0, 0), History(1, 0), History(0, 1), History(1, 1), History(0, 2)})
        StopRelay()
    End Sub

    <Fact>
    Public Sub Job08_HeartbeatOfARelayTurnsItsSymbolRed()
        Feed(FolderName1, "RDBULL", NextEpoch() & " 7.7")
        Relay("Bull")
        Assert.True(Until(Function() MemorySinxroIn() <= 7))
        StopRelay()
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Pick("Bull")
        Assert.Equal(Color.Red, Window.DmInstrument.BackColor)
    End Sub

    <Fact>
    Public Sub Job10_StopOnlyOnceConfirmedClearsAndClosesHelpers()
        Feed(FolderName1, "R_10", NextEpoch() & " 5.5")
        Relay("R_10")
        Assert.True(Until(Function() Exists(NamesFilesHistory) AndAlso Exists(FolderName2 & "out_ticks.dat")))
        Dim History As String = NamesFilesHistory
        Dim Helpers = {ProcessId1, ProcessId2}

        ' Cancelling the confirmation leaves the relay, the symbol, the history name and the
        ' history file as they were.
        Click("Cancel")
        Assert.True(StatusConnect)
        Assert.Equal(("R_10", History), (Instrument, NamesFilesHistory))
        Assert.True(Exists(History))

        StopRelay()
        ' Only a confirmed stop clears these values, zeroes the stored quotes and deletes the
        ' history and exchange files.
        Assert.Equal(("", "", "", 0, 0), (Instrument, Window.DmInstrument.Text, NamesFilesHistory, WorkStatus1, HistoryIndexMax))
        Assert.Equal({0.0, 0.0}, {DataTicksMemory(1), TickStreamData1(1)})
        Assert.False(Exists(History) OrElse Exists(FolderName1 & "R_10.dat") OrElse Exists(FolderName1 & "in_ticks.dat") OrElse Exists(FolderName2 & "out_ticks.dat"))
        Assert.True(Until(Function() Not (Running(Helpers(0)) OrElse Running(Helpers(1)))))
    End Sub
End Class
