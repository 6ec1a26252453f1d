Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Checks the Ticks window itself: its start-up state, symbol picking and quote display. Job11 also
''' closes a separately launched Ticks process completely. That test runs Ticks under mono and
''' drives it only through X11, because the shared window in this process stays open. It saves
''' setup.set first, so the new window opens at a known place where fixed offsets reach its
''' controls.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub Job01_StartOpensWhereLastClosedWithFoldersThreadsAndHelp()
        Dim Form As FormSrart = Window()

        ' (30, 40) comes from the setup.set that Window() saved before Ticks started.
        Assert.Equal(New Point(30, 40), Form.Location)
        Assert.True(Directory.Exists("Ticks_1") AndAlso Directory.Exists("Ticks_2"))
        ' NameSaveTicks holds backslashes, so they are turned into slashes for the Mono file
        ' system.
        Assert.True(Directory.Exists(NameSaveTicks.Replace("\"c, "/"c)))
        Assert.True(StartSt1.IsAlive AndAlso StartSt2.IsAlive AndAlso KeyTc.IsAlive AndAlso LoadTc.IsAlive AndAlso FlOut.IsAlive)
        For Each Lamp In {Form.LabStartSt1, Form.LabStartSt2, Form.LabKeyTc, Form.LabLoadTc, Form.LabFlOut}
            Assert.Equal(Color.Green, Lamp.BackColor)
        Next
        ' The labels inside group boxes are the indicators. Leaving out the Start label gives 20,
        ' and each must have a tooltip.
        Dim Indicators = Form.Controls.OfType(Of GroupBox)().SelectMany(Function(Box) Box.Controls.OfType(Of Label)()).Where(Function(L) L IsNot Form.BtnConnect)
        Assert.Equal(20, Indicators.Count())
        Assert.All(Indicators, Sub(L) Assert.NotEqual("", Form.ToolHelp.GetToolTip(L)))
    End Sub

    <Fact>
    Public Sub Job02_PickSetsSymbolAndDecimalsAndUnknownClears()
        Dim Box = Window().DmInstrument
        Pick("R_100")
        ' Each pick sets the symbol code and CountZnak. A display name such as "R_25 (1сек)" maps
        ' to a different code, here 1HZ25V.
        Assert.Equal(("R_100", 100, Color.Green), (Instrument, CountZnak, Box.BackColor))
        Pick("R_25 (1сек)")
        Assert.Equal(("1HZ25V", 100), (Instrument, CountZnak))

        ' An item Ticks does not know clears the symbol, zeroes CountZnak and turns the box red.
        ' The item is removed afterwards so later tests see the usual list.
        OnUI(Sub() Box.Items.Add("Gold"))
        Pick("Gold")
        Assert.Equal(("", 0, Color.Red), (Instrument, CountZnak, Box.BackColor))
        Pick("Bear")
        Assert.Equal(("RDBEAR", 10000), (Instrument, CountZnak))
        OnUI(Sub() Box.Items.Remove("Gold"))
    End Sub

    <Fact>
    Public Sub Job09_ShowsQuoteWithInstrumentDecimalsAndTime()
        Dim Form As FormSrart = Window()
        Pick("R_10")
        ' 3661 seconds is one hour, one minute and one second, shown as "01 : 01 : 01".
        TickStreamData1(0) = 3661
        TickStreamData1(1) = 12.5
        Assert.True(Until(Function() Form.LabStreamPrice1.Text = "12.500"))
        Assert.Equal("01 : 01 : 01", Form.LabStreamTime1.Text)
        Assert.True(Until(Function() Form.BtnConnect.BackColor = Color.Maroon))
        ' Zeroing the stream keeps this quote out of later tests.
        TickStreamData1(0) = 0
        TickStreamData1(1) = 0
    End Sub

    <Fact>
    Public Sub Job11_CloseWhileRelayingSavesPositionClosesHelpersDeletesFilesAndEnds()
        ' Windows with this title that exist before the launch are excluded, so only the new
        ' process's window is found.
        Dim Others = TopWindows(" Tick v2.22")
        Dim Before = Monos()
        botSetup(0) = 400
        botSetup(1) = 40
        BotSetupSave()
        Using Ticks = Process.Start(New ProcessStartInfo("mono", "Ticks.exe") With {.UseShellExecute = False})
            Dim Opened As IntPtr
            Assert.True(Until(Function()
                                  Opened = TopWindows(" Tick v2.22").Except(Others).FirstOrDefault()
                                  Return Opened <> IntPtr.Zero
                              End Function))
            ' The screen coordinates are the saved origin (400, 40) plus fixed offsets. The R_10
            ' key answer checked below shows that these clicks picked R_10 and started the relay.
            ClickAt(400 + 248, 40 + 30)
            ClickAt(400 + 205, 40 + 318)
            Assert.True(Until(Function() Read(FolderName1 & "in_ticks.dat") = "key&1089&R_10"))
            ' Processes run under mono show as mono, so the helpers are the new mono processes
            ' other than Ticks itself.
            Dim Helpers = Monos().Except(Before).Where(Function(Id) Id <> Ticks.Id).ToList()
            Dim Closing As Date = Date.UtcNow

            CloseWindow(Opened)

            Assert.True(Ticks.WaitForExit(10000))
            Assert.True(File.GetLastWriteTimeUtc("setup.set") >= Closing)
            Assert.NotEmpty(Helpers)
            Assert.True(Until(Function() Not Helpers.Any(AddressOf Running)))
        End Using
        Assert.False(Exists(FolderName1 & "in_ticks.dat") OrElse Exists(FolderName2 & "out_ticks.dat"))
        botSetup(0) = 0
        BotSetupLoad()
        Assert.Equal({400, 40}, {botSetup(0), botSetup(1)})

        ' A setup.set that holds a string instead of a setup must leave the loaded values
        ' unchanged.
        Using Other As Stream = File.Create("setup.set")
            Call New BinaryFormatter().Serialize(Other, "not a setup")
        End Using
        BotSetupLoad()
        Assert.Equal({400, 40}, {botSetup(0), botSetup(1)})
    End Sub

    Private Shared Function Monos() As List(Of Integer)
        Return Process.GetProcesses().Where(Function(P) P.ProcessName.StartsWith("mono")).Select(Function(P) P.Id).ToList()
    End Function
End Class
