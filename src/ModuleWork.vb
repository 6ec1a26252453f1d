' Housekeeping for the tick program. It zeroes the tick history and its saved copy, asks the two
' helper processes to close their windows, and removes the files each helper folder uses for
' exchange. It also saves and loads the integer settings array through a BinaryFormatter whose
' binder admits only an Integer array. Errors in all of these steps are passed over with On Error
' Resume Next rather than reported.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Module ModuleWork

    ''' <summary>
    ''' Zeroes rows 0 and 1 up to TickCapacity in both arrays. With both newest times at 0, FilesOut
    ''' writes nothing until LoadTicks stores a new tick.
    ''' </summary>
    Public Sub ClearData()
        Dim j, i As Integer
        For j = 0 To 1
            For i = 0 To TickCapacity
                DataTicks(j, i) = 0
                CopyDataTicks(j, i) = 0
            Next
        Next
    End Sub
    ''' <summary>
    ''' CloseMainWindow only asks each helper to close. An id of 0 means no helper is running, and
    ''' the error from a process that has already gone is skipped.
    ''' </summary>
    Public Sub CloseProgramm()
        If ProcessId1 > 0 Then
            Application.DoEvents()
            On Error Resume Next
            Process.GetProcessById(ProcessId1).CloseMainWindow()
        End If
        If ProcessId2 > 0 Then
            Application.DoEvents()
            On Error Resume Next
            Process.GetProcessById(ProcessId2).CloseMainWindow()
        End If
    End Sub
    ''' <summary>
    ''' Runs before each launch of the first helper, so the new helper starts without the command,
    ''' pid and tick files of an earlier run.
    ''' </summary>
    Public Sub DeleteFilesTick1()
        Application.DoEvents()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName1 & "in_ticks.dat")
        Application.DoEvents()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName1 & "out_ticks.dat")
        Application.DoEvents()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName1 & "pid.dat")
        Application.DoEvents()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName1 & Instrument + ".dat")
    End Sub
    Public Sub DeleteFilesTick2()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName2 & "in_ticks.dat")
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName2 & "out_ticks.dat")
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName2 & "pid.dat")
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(FolderName2 & Instrument + ".dat")
    End Sub
    Public Sub DeleteFilesTick()
        On Error Resume Next
        My.Computer.FileSystem.DeleteFile(NamesFilesHistory)
    End Sub
    Public Sub BotSetupSave()
        Dim binaryFormatterSetup As New BinaryFormatter()
        On Error Resume Next
        Using fileStreamSetup As Stream = System.IO.File.Create("setup.set")
            binaryFormatterSetup.Serialize(fileStreamSetup, botSetup)
        End Using
    End Sub
    Public Sub BotSetupLoad()
        Dim binaryFormatterSetup As New BinaryFormatter() With {.Binder = New SetupBinder()}
        On Error Resume Next
        Using fileStreamSetup As Stream = System.IO.File.Open("setup.set", FileMode.Open)
            botSetup = binaryFormatterSetup.Deserialize(fileStreamSetup)
        End Using
    End Sub
End Module

''' <summary>
''' Limits deserialization of setup.set to an Integer array. Any other type throws, BotSetupLoad
''' skips the error, and botSetup keeps its current values.
''' </summary>
Friend NotInheritable Class SetupBinder
    Inherits SerializationBinder
    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        If typeName = GetType(Integer()).FullName Then Return GetType(Integer())
        Throw New SerializationException("Unexpected type in setup file: " & typeName)
    End Function
End Class
