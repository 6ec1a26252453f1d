Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

<TestCaseOrderer("Ticks.Tests.ByName", "Ticks.Tests")>
Partial Public Class JobTests

    <Fact>
    Public Sub Job01_StartOpensWhereLastClosedWithFoldersThreadsAndHelp()
        botSetup(0) = 30
        botSetup(1) = 40
        BotSetupSave()
        botSetup(0) = 0
        botSetup(1) = 0

        Dim Form As FormSrart = Window()

        Assert.Equal(New Point(30, 40), Form.Location)
        Assert.True(Directory.Exists("Ticks_1") AndAlso Directory.Exists("Ticks_2"))
        Assert.True(Directory.Exists(NameSaveTicks.Replace("\"c, "/"c)))
        Assert.True(StartSt1.IsAlive AndAlso StartSt2.IsAlive AndAlso KeyTc.IsAlive AndAlso LoadTc.IsAlive AndAlso FlOut.IsAlive)
        For Each Lamp In {Form.LabStartSt1, Form.LabStartSt2, Form.LabKeyTc, Form.LabLoadTc, Form.LabFlOut}
            Assert.Equal(Color.Green, Lamp.BackColor)
        Next
        Dim Indicators = Form.Controls.OfType(Of GroupBox)().SelectMany(Function(Box) Box.Controls.OfType(Of Label)()).Where(Function(L) L IsNot Form.BtnConnect)
        Assert.Equal(20, Indicators.Count())
        Assert.All(Indicators, Sub(L) Assert.NotEqual("", Form.ToolHelp.GetToolTip(L)))
    End Sub

    <Fact>
    Public Sub Job02_PickSetsSymbolAndDecimalsAndUnknownClears()
        Dim Box = Window().DmInstrument
        Pick("R_100")
        Assert.Equal(("R_100", 100, Color.Green), (Instrument, CountZnak, Box.BackColor))
        Pick("R_25 (1сек)")
        Assert.Equal(("1HZ25V", 100), (Instrument, CountZnak))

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
        TickStreamData1(0) = 3661
        TickStreamData1(1) = 12.5
        Assert.True(Until(Function() Form.LabStreamPrice1.Text = "12.500"))
        Assert.Equal("01 : 01 : 01", Form.LabStreamTime1.Text)
        Assert.True(Until(Function() Form.BtnConnect.BackColor = Color.Maroon))
        TickStreamData1(0) = 0
        TickStreamData1(1) = 0
    End Sub

    <Fact>
    Public Sub Job11_CloseSavesPositionStopsThreadsAndDeletesFiles()
        Dim Form As FormSrart = Window()
        NamesFilesHistory = NameSaveTicks & "\R_75.tck"
        Dim Files = {NamesFilesHistory, FolderName1 & "in_ticks.dat", FolderName2 & "out_ticks.dat", FolderName1 & "pid.dat"}
        For Each Name In Files
            File.WriteAllText(Name, "key")
        Next
        OnUI(Sub() Form.Location = New Point(70, 80))

        OnUI(Sub() Form.Close())

        Assert.All({StartSt1, StartSt2, KeyTc, LoadTc, FlOut}, Sub(Worker) Assert.NotEqual(0, Worker.ThreadState And (Threading.ThreadState.AbortRequested Or Threading.ThreadState.Stopped)))
        Assert.All(Files, Sub(Name) Assert.False(Exists(Name)))
        botSetup(0) = 0
        BotSetupLoad()
        Assert.Equal({70, 80}, {botSetup(0), botSetup(1)})

        Using Other As Stream = File.Create("setup.set")
            Call New BinaryFormatter().Serialize(Other, "not a setup")
        End Using
        BotSetupLoad()
        Assert.Equal({70, 80}, {botSetup(0), botSetup(1)})
    End Sub
End Class
