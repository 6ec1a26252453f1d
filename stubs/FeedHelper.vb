' Stand-in for the feed helpers Ticks_1.exe and Ticks_2.exe and the quote server behind them; the build
' copies it under both names. Its folder is its own name. It asks Ticks for its key, then writes the
' ticks of the feed file <folder><symbol>.txt ("<epoch> <quote>" a line), one a second, and waits to be
' closed.
Imports System.IO

Module FeedHelper
    Sub Main()
        On Error Resume Next
        Dim Folder As String = Path.GetFileNameWithoutExtension(Reflection.Assembly.GetEntryAssembly().Location) & "\"
        File.WriteAllText(Folder & "out_ticks.dat", "key")
        Dim Key() As String = {""}
        Do Until Key.Length = 3 AndAlso Key(0) = "key"
            Threading.Thread.Sleep(100)
            Key = File.ReadAllText(Folder & "in_ticks.dat").Split("&"c)
        Loop
        Dim Feed() As String = {}
        Feed = File.ReadAllLines(Folder & Key(2) & ".txt")
        For Each Line As String In Feed
            Dim Tick() As String = Line.Split(" "c)
            File.WriteAllText(Folder & Key(2) & ".dat", "tick&" & Tick(0) & "&" & Key(2) & "&" & Key(1) & "&" & Tick(1))
            Threading.Thread.Sleep(1000)
        Next
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
