' Drives a status window for a tick-collecting program. On load it prepares working folders,
' restores the saved window position and starts five background threads: StartSt1, StartSt2,
' KeyTc, LoadTc and FlOut. A timer handler then repaints labels each tick from shared variables
' such as WorkStatus1/2, TickStreamData1/2, DataTicksMemory and TZOut. The connect button enables
' the session only when both StartSt threads are alive and MemorySinxroIn() returns more than 7;
' disconnecting or closing the window deletes the tick files. On close, the position is saved, the
' threads are aborted and the files are removed.
Imports System.IO
Imports System.Threading

Public Class FormSrart
    Private Sub FormSrart_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Splitting on ":" keeps the drive letter of the start-up path: "D:\Apps\Bot" gives "D",
        ' so MyDrive becomes "D:" and NameSaveTicks becomes "D:\TicksData". A path with no colon
        ' leaves the whole path in element 0.
        Dim SplitDrive() As String = Application.StartupPath.Split(":")
        MyDrive = SplitDrive(0) & ":"
        NameSaveTicks = MyDrive & "\" & "TicksData"

        ' Ticks_1 and Ticks_2 are relative, so they are created under the current working
        ' directory. NameSaveTicks is an absolute path on the start-up drive.
        If Not Directory.Exists("Ticks_1") Then Directory.CreateDirectory("Ticks_1")
        If Not Directory.Exists("Ticks_2") Then Directory.CreateDirectory("Ticks_2")
        If Not Directory.Exists(NameSaveTicks) Then Directory.CreateDirectory(NameSaveTicks)

        ' Settings must load before the location is set, because botSetup(0) and botSetup(1) hold
        ' the X and Y that the Closed handler saves.
        BotSetupLoad()
        Me.Location = New Point(botSetup(0), botSetup(1))

        Thread.Sleep(100)
        ' Each thread is started exactly once here. Calling Start again on an already started
        ' Thread throws.
        StartSt1.Start()
        StartSt2.Start()
        KeyTc.Start()
        LoadTc.Start()
        FlOut.Start()

        Help()

    End Sub

    ''' <summary>
    ''' Threads are aborted before CloseProgramm and the file deletions run, so none of them is
    ''' still running while the files are removed.
    ''' </summary>
    Private Sub FormSrart_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Position is saved first, while the form still reports its final location. A minimized or
        ' maximized window saves the location it has when restored.
        Dim SavedLocation As Point = If(Me.WindowState = FormWindowState.Normal, Me.Location, Me.RestoreBounds.Location)
        botSetup(0) = SavedLocation.X
        botSetup(1) = SavedLocation.Y
        Call BotSetupSave()
        Thread.Sleep(100)
        ' Abort raises ThreadAbortException inside each thread. A thread that has already finished
        ' is unaffected.
        StartSt1.Abort()
        StartSt2.Abort()
        KeyTc.Abort()
        LoadTc.Abort()
        FlOut.Abort()
        Thread.Sleep(100)
        CloseProgramm()
        DeleteFilesTick1()
        DeleteFilesTick2()
        DeleteFilesTick()
        Thread.Sleep(100)
    End Sub


    Private Sub TimerTicks_Tick(sender As Object, e As EventArgs) Handles TimerTicks.Tick

        ' Records the start of this handler, so that TZOut(9) at the end holds its run time in
        ' milliseconds.
        TickStartTimes(9) = My.Computer.Clock.TickCount
        ' Seconds since 1970 are counted from local Now, not UTC. The literal "01/01/1970" reads
        ' the same whether the culture expects month or day first.
        UNIX = DateDiff("s", "01/01/1970 00:00:00", Now)
        ' EndUnix remembers the last second handled, so the connection block runs at most once per
        ' second however often the timer fires. Str gives positive numbers a leading space.
        If EndUnix <> UNIX Then
            EndUnix = UNIX
            SrtUnix = Str(UNIX)
            ' If either control thread has died, the connection is dropped. Otherwise the button
            ' is green when a worker reports status 2, fuchsia when connected but neither does,
            ' and maroon when not connected.
            If StartSt1.IsAlive And StartSt2.IsAlive Then
                If StatusConnect = True Then
                    If (WorkStatus1 = 2 Or WorkStatus2 = 2) Then
                        If Instrument <> "" Then
                            MemorySinxroOut()
                        End If
                        BtnConnect.BackColor = Color.Green
                    Else
                        BtnConnect.BackColor = Color.Fuchsia
                    End If
                Else
                    BtnConnect.BackColor = Color.Maroon
                End If
            Else
                StatusConnect = False
                BtnConnect.BackColor = Color.Maroon
            End If
        End If

        ' CountZnak sets the number of decimals: 100 gives two, 1000 three and 10000 four. For
        ' example, 1234.5 with 1000 shows "1234.500". Any other value, including 100000 and 0,
        ' shows the raw value.
        Select Case CountZnak
            Case 100
                LabStreamPrice1.Text = Format(TickStreamData1(1), "0.00")
            Case 1000
                LabStreamPrice1.Text = Format(TickStreamData1(1), "0.000")
            Case 10000
                LabStreamPrice1.Text = Format(TickStreamData1(1), "0.0000")
            Case Else
                LabStreamPrice1.Text = TickStreamData1(1)
        End Select

        ' TickStreamData1(0) is taken as Unix seconds and added to the epoch without any time-zone
        ' shift. For example, 3661 shows as "01 : 01 : 01".
        LabStreamTime1.Text = Format(DateAdd("s", TickStreamData1(0), "01/01/1970 00:00:00"), "HH") &
                              " : " & Format(DateAdd("s", TickStreamData1(0), "01/01/1970 00:00:00"), "mm") &
                              " : " & Format(DateAdd("s", TickStreamData1(0), "01/01/1970 00:00:00"), "ss")

        LabTimeTick1.Text = RestartCountdown1
        ' Status values 0, 1 and 2 map to maroon, fuchsia and green. Any other value leaves the
        ' previous colour in place.
        Select Case WorkStatus1
            Case 0
                LabTimeTick1.BackColor = Color.Maroon
            Case 1
                LabTimeTick1.BackColor = Color.Fuchsia
            Case 2
                LabTimeTick1.BackColor = Color.Green
        End Select

        Select Case CountZnak
            Case 100
                LabStreamPrice2.Text = Format(TickStreamData2(1), "0.00")
            Case 1000
                LabStreamPrice2.Text = Format(TickStreamData2(1), "0.000")
            Case 10000
                LabStreamPrice2.Text = Format(TickStreamData2(1), "0.0000")
            Case Else
                LabStreamPrice2.Text = TickStreamData2(1)
        End Select

        LabStreamTime2.Text = Format(DateAdd("s", TickStreamData2(0), "01/01/1970 00:00:00"), "HH") &
                              " : " & Format(DateAdd("s", TickStreamData2(0), "01/01/1970 00:00:00"), "mm") &
                              " : " & Format(DateAdd("s", TickStreamData2(0), "01/01/1970 00:00:00"), "ss")

        LabTimeTick2.Text = RestartCountdown2
        Select Case WorkStatus2
            Case 0
                LabTimeTick2.BackColor = Color.Maroon
            Case 1
                LabTimeTick2.BackColor = Color.Fuchsia
            Case 2
                LabTimeTick2.BackColor = Color.Green
        End Select


        Select Case CountZnak
            Case 100
                LabMemoryPriceOut.Text = Format(DataTicksMemory(1), "0.00")
            Case 1000
                LabMemoryPriceOut.Text = Format(DataTicksMemory(1), "0.000")
            Case 10000
                LabMemoryPriceOut.Text = Format(DataTicksMemory(1), "0.0000")
            Case Else
                LabMemoryPriceOut.Text = DataTicksMemory(1)
        End Select

        LabMemoryTimeOut.Text = Format(DateAdd("s", DataTicksMemory(0), "01/01/1970 00:00:00"), "HH") &
                              " : " & Format(DateAdd("s", DataTicksMemory(0), "01/01/1970 00:00:00"), "mm") &
                              " : " & Format(DateAdd("s", DataTicksMemory(0), "01/01/1970 00:00:00"), "ss")

        ' StreamState1 works as a blink counter. A value of 1 turns the label lime and becomes 2;
        ' the next tick keeps it lime and resets it to 0; the tick after that shows maroon unless
        ' the value is set to 1 again.
        Select Case StreamState1
            Case 0
                LabStream1.BackColor = Color.Maroon
            Case 1
                StreamState1 = StreamState1 + 1
                LabStream1.BackColor = Color.Lime
            Case Is >= 2
                StreamState1 = 0
                LabStream1.BackColor = Color.Lime
        End Select

        Select Case StreamState2
            Case 0
                LabStream2.BackColor = Color.Maroon
            Case 1
                StreamState2 = StreamState2 + 1
                LabStream2.BackColor = Color.Lime
            Case Is >= 2
                StreamState2 = 0
                LabStream2.BackColor = Color.Lime
        End Select

        ' MemoryOutFlag and FilesOutFlag below follow the same 1 → 2 → 0 blink cycle as the stream
        ' indicators.
        Select Case MemoryOutFlag
            Case 0
                LabMemoryOut.BackColor = Color.Maroon
            Case 1
                MemoryOutFlag = MemoryOutFlag + 1
                LabMemoryOut.BackColor = Color.Lime
            Case Is >= 2
                MemoryOutFlag = 0
                LabMemoryOut.BackColor = Color.Lime
        End Select

        Select Case FilesOutFlag
            Case 0
                LabFilesOut.BackColor = Color.Maroon
            Case 1
                FilesOutFlag = FilesOutFlag + 1
                LabFilesOut.BackColor = Color.Lime
            Case Is >= 2
                FilesOutFlag = 0
                LabFilesOut.BackColor = Color.Lime
        End Select

        LabFilesNum.Text = HistoryIndexMax
        ' Shows the time of element (0, 0) of CopyDataTicks, converted from Unix seconds in the
        ' same way as the stream times.
        LabTimeFiles.Text = Format(DateAdd("s", CopyDataTicks(0, 0), "01/01/1970 00:00:00"), "HH") &
                               " : " & Format(DateAdd("s", CopyDataTicks(0, 0), "01/01/1970 00:00:00"), "mm") &
                               " : " & Format(DateAdd("s", CopyDataTicks(0, 0), "01/01/1970 00:00:00"), "ss")


        ' TZOut slots 0, 1, 2, 3 and 6 belong to the five threads; slot 9 is filled by this
        ' handler. Each label turns green while its thread is alive and magenta otherwise.
        LabStartSt1.Text = TZOut(0)
        If StartSt1.IsAlive Then
            LabStartSt1.BackColor = Color.Green
        Else
            LabStartSt1.BackColor = Color.Magenta
        End If

        LabStartSt2.Text = TZOut(1)
        If StartSt2.IsAlive Then
            LabStartSt2.BackColor = Color.Green
        Else
            LabStartSt2.BackColor = Color.Magenta
        End If

        LabKeyTc.Text = TZOut(2)
        If KeyTc.IsAlive Then
            LabKeyTc.BackColor = Color.Green
        Else
            LabKeyTc.BackColor = Color.Magenta
        End If

        LabLoadTc.Text = TZOut(3)
        If LoadTc.IsAlive Then
            LabLoadTc.BackColor = Color.Green
        Else
            LabLoadTc.BackColor = Color.Magenta
        End If

        LabFlOut.Text = TZOut(6)
        If FlOut.IsAlive Then
            LabFlOut.BackColor = Color.Green
        Else
            LabFlOut.BackColor = Color.Magenta
        End If

        ' Only while disconnected is instrument readiness re-checked every tick. Once connected,
        ' the dropdown colour is left as it is.
        If StatusConnect = False Then
            If Instrument <> "" Then
                If MemorySinxroIn() > 7 Then
                    DmInstrument.BackColor = Color.Green
                Else
                    DmInstrument.BackColor = Color.Red
                End If
            Else
                DmInstrument.BackColor = Color.Red
            End If
        End If

        TZOut(9) = My.Computer.Clock.TickCount - TickStartTimes(9)
        LabFormStart.BackColor = Color.Green
        LabFormStart.Text = TZOut(9)

    End Sub

    Private Sub BtnConnect_Click(sender As Object, e As EventArgs) Handles BtnConnect.Click

        If StatusConnect = False Then
            ' ClearData runs before the checks, so even a failed connect attempt clears the data
            ' first.
            Call ClearData()

            If StartSt1.IsAlive And StartSt2.IsAlive Then
                If Instrument <> "" Then

                    ' For example, NameSaveTicks "D:\TicksData" with Instrument "R_50" gives
                    ' "D:\TicksData\R_50.tck".
                    NamesFilesHistory = NameSaveTicks & "\" & Instrument & ".tck"

                    ' StatusConnect becomes True only when MemorySinxroIn() returns more than 7.
                    ' Otherwise the program stays disconnected and the dropdown turns red.
                    If MemorySinxroIn() > 7 Then
                        DmInstrument.BackColor = Color.Green
                        StatusConnect = True
                    Else
                        DmInstrument.BackColor = Color.Red
                    End If
                End If
            End If

        Else
            ' Cancel leaves the session running untouched. OK deletes the files, zeroes every
            ' displayed value and clears the instrument before CloseProgramm runs.
            If MsgBox("Подтверждаете выполнение остановки программы?" & vbCrLf &
              "Все данные будут утеряны!", MsgBoxStyle.OkCancel, "Подтвердите действие") =
                  MsgBoxResult.Ok Then

                Call DeleteFilesTick1()
                Call DeleteFilesTick2()
                Call DeleteFilesTick()

                StatusConnect = False
                DmInstrument.Text = ""
                Instrument = ""
                WorkStatus1 = 0
                WorkStatus2 = 0
                NamesFilesHistory = ""
                HistoryIndexMax = 0
                TickStreamData1(0) = 0
                TickStreamData1(1) = 0
                TickStreamData2(0) = 0
                TickStreamData2(1) = 0
                DataTicksMemory(0) = 0
                DataTicksMemory(1) = 0
                SecondsWithoutTicks1 = 0
                SecondsWithoutTicks2 = 0
                RestartCountdown1 = 0
                RestartCountdown2 = 0

                Call CloseProgramm()
            End If
        End If

    End Sub

    Private Sub DmInstrument_SelectedItemChanged(sender As Object, e As EventArgs) Handles DmInstrument.SelectedItemChanged
        ' While connected, any selection change is undone by restoring InsText, so the instrument
        ' cannot change mid-session.
        If StatusConnect = True Then
            DmInstrument.Text = InsText
        Else
            InsText = DmInstrument.Text
            ' Each display name sets the Instrument code and the CountZnak scale used by the price
            ' labels. Unrecognised text clears Instrument and sets CountZnak to 0, which keeps the
            ' dropdown red and blocks connecting.
            Select Case DmInstrument.Text
                Case "R_100"
                    Instrument = "R_100"
                    CountZnak = 100
                Case "R_75"
                    Instrument = "R_75"
                    CountZnak = 10000
                Case "R_50"
                    Instrument = "R_50"
                    CountZnak = 10000
                Case "R_25"
                    Instrument = "R_25"
                    CountZnak = 1000
                Case "R_10"
                    Instrument = "R_10"
                    CountZnak = 1000
                Case "R_10 (1сек)"
                    Instrument = "1HZ10V"
                    CountZnak = 100
                Case "R_25 (1сек)"
                    Instrument = "1HZ25V"
                    CountZnak = 100
                Case "R_50 (1сек)"
                    Instrument = "1HZ50V"
                    CountZnak = 100
                Case "R_75 (1сек)"
                    Instrument = "1HZ75V"
                    CountZnak = 100
                Case "R_100 (1сек)"
                    Instrument = "1HZ100V"
                    CountZnak = 100
                Case "Bear"
                    Instrument = "RDBEAR"
                    CountZnak = 10000
                Case "Bull"
                    Instrument = "RDBULL"
                    CountZnak = 10000
                Case "EUR/USD"
                    Instrument = "frxEURUSD"
                    ' 100000 has no case in the timer's formatting Select, so prices for this
                    ' instrument are shown unformatted.
                    CountZnak = 100000
                Case Else
                    Instrument = ""
                    CountZnak = 0
            End Select

            ' The same readiness test as in the connect handler, applied straight away so the
            ' colour reflects the new choice.
            If Instrument <> "" Then
                If MemorySinxroIn() > 7 Then
                    DmInstrument.BackColor = Color.Green
                Else
                    DmInstrument.BackColor = Color.Red
                End If
            Else
                DmInstrument.BackColor = Color.Red
            End If
        End If
    End Sub


    ''' <summary>
    ''' Attaches a hover tooltip to each indicator label, describing what that label shows.
    ''' </summary>
    Sub Help()
        ToolHelp.SetToolTip(LabStream1, " индикатор поступления тика поток 1 ")
        ToolHelp.SetToolTip(LabStreamPrice1, " полученная цена с потока тиков 1 ")
        ToolHelp.SetToolTip(LabStreamTime1, " премя поступления тика поток 1 ")
        ToolHelp.SetToolTip(LabTimeTick1, " осталось секунд до перезапуска потока 1 ")
        ToolHelp.SetToolTip(LabStream2, " индикатор поступления тика поток 2 ")
        ToolHelp.SetToolTip(LabStreamPrice2, " полученная цена с потока тиков 2 ")
        ToolHelp.SetToolTip(LabStreamTime2, " премя поступления тика поток 2 ")
        ToolHelp.SetToolTip(LabTimeTick2, " осталось секунд до перезапуска потока 2 ")

        ToolHelp.SetToolTip(LabMemoryOut, " индикатор записи данных цены в виртуальный файл ")
        ToolHelp.SetToolTip(LabMemoryTimeOut, " время последнего тика, записанного в виртуальный файл ")
        ToolHelp.SetToolTip(LabMemoryPriceOut, " цена последнего тика, записанного в виртуальный файл ")

        ToolHelp.SetToolTip(LabFilesOut, " индикатор записи массива в файл ")
        ToolHelp.SetToolTip(LabFilesNum, " количество записей в массиве ")
        ToolHelp.SetToolTip(LabTimeFiles, " время последней записи в массив ")

        ToolHelp.SetToolTip(LabStartSt1, " поток управления работой программы Ticks 1 ")
        ToolHelp.SetToolTip(LabStartSt2, " поток управления работой программы Ticks 2 ")
        ToolHelp.SetToolTip(LabLoadTc, " поток загрузки данных цены от Ticks 1 и Ticks 2 ")
        ToolHelp.SetToolTip(LabKeyTc, " поток управления ключами программы Ticks 1 и Ticks 2 ")
        ToolHelp.SetToolTip(LabFlOut, " поток записи массива тиков файл ")
        ToolHelp.SetToolTip(LabFormStart, " обновление данных ")
    End Sub


End Class
