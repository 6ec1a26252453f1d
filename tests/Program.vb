Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Ticks once per test run, as its own start does, with a setup.set that puts its window at
''' (30, 40), and acts on the window as a user would. The worker threads start once per process, so
''' this window stays open; closing is tried on a program of its own.
''' </summary>
Module Program
    Private Started As FormSrart
    Private Epoch As Long = DateDiff("s", #1/1/1970#, Now)

    Function Window() As FormSrart
        If Started Is Nothing Then
            botSetup(0) = 30
            botSetup(1) = 40
            BotSetupSave()
            botSetup(0) = 0
            botSetup(1) = 0
            Dim UI As New Thread(Sub() Global.Ticks.My.MyApplication.Main(New String() {})) With {.IsBackground = True}
            UI.SetApartmentState(ApartmentState.STA)
            UI.Start()
            Assert.True(Until(Function() Application.OpenForms.Count > 0 AndAlso Application.OpenForms(0).Visible))
            Started = Application.OpenForms(0)
            Assert.True(Until(Function() Started.LabFormStart.BackColor = Color.Green))
        End If
        Return Started
    End Function

    Sub OnUI(Work As Action)
        Window().Invoke(Work)
    End Sub

    Sub Pick(Name As String)
        OnUI(Sub()
                 With Window.DmInstrument
                     If .SelectedIndex >= 0 Then .SelectedIndex = -1
                     .SelectedItem = Name
                 End With
             End Sub)
    End Sub

    ''' <summary>
    ''' Clicks the Start label and, when the confirmation opens, presses the button named Answer.
    ''' </summary>
    Sub Click(Optional Answer As String = Nothing)
        Dim Clicked = Window().BeginInvoke(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Window.BtnConnect, {EventArgs.Empty}))
        If Answer IsNot Nothing Then
            Assert.True(Until(Function() Application.OpenForms.Count > 1 AndAlso Application.OpenForms(1).Visible))
            Dim Box As Form = Application.OpenForms(1)
            Box.Invoke(Sub() Box.Controls.OfType(Of Button)().Single(Function(B) B.Text = Answer).PerformClick())
        End If
        Window().EndInvoke(Clicked)
    End Sub

    Sub Relay(Name As String)
        Pick(Name)
        Click()
        Assert.True(StatusConnect)
    End Sub

    Sub StopRelay()
        Click("OK")
        Assert.True(Until(Function() ProcessId1 = 0 AndAlso ProcessId2 = 0))
    End Sub

    ''' <summary>
    ''' A base epoch ten seconds past the last one handed out, since each helper takes only newer ticks.
    ''' </summary>
    Function NextEpoch() As Long
        Epoch += 10
        Return Epoch
    End Function

    Sub Feed(Folder As String, Symbol As String, ParamArray Ticks() As String)
        File.WriteAllLines(Folder & Symbol & ".txt", Ticks)
    End Sub

    Function Until(Condition As Func(Of Boolean), Optional Seconds As Integer = 20) As Boolean
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do Until Condition()
            If Now > Limit Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' File.Exists does not follow MONO_IOMAP, so the program's backslash paths are turned here.
    ''' </summary>
    Function Exists(Name As String) As Boolean
        Return File.Exists(Name.Replace("\"c, "/"c))
    End Function

    Function Read(Name As String) As String
        Try
            Return File.ReadAllText(Name)
        Catch
            Return ""
        End Try
    End Function

    Function Running(Id As Integer) As Boolean
        Return Process.GetProcesses().Any(Function(P) P.Id = Id)
    End Function
End Module
