Imports System.IO
Imports Xunit

' Logger.Instance is one per process and keeps the first FileLogger it is given, and Form1
' registers its own: every test logs to the one folder below, and no two tests run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestFolders

    Public ReadOnly LogDir As String = Path.Combine(Path.GetTempPath(), "BugZillaTest-" & Process.GetCurrentProcess().Id) & Path.DirectorySeparatorChar

    Public Function LogLines() As String()
        Return File.ReadAllLines(LogDir & "TestTrackLog.txt")
    End Function

End Module
