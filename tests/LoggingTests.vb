Imports System.IO
Imports BugZillaTest.Welsanex.Utilities.Logging
Imports Xunit

''' <summary>
''' Logger.Instance is shared by every test; the constructor registers a FileLogger before each one,
''' but only the first registration takes effect, as the last test shows.
''' </summary>
Public Class LoggingTests

    Private ReadOnly mLogger As Logger = Logger.Instance

    Public Sub New()
        mLogger.RegisterObserver(New FileLogger("TestTrackLog.txt", LogDir))
    End Sub

    <Fact>
    Public Sub AddMessageToLogFileAppendsFormattedTimestampedLines()
        ' Arguments after the severity fill the placeholders; a written line starts with the date
        ' and a space and ends with three spaces and the message.
        mLogger.AddMessageToLogFile("Imported {0} of {1}", MessageSeverity.Information, 7, "seven")
        ' {0:D2} turns 8 into "08", so format specifiers are applied, not only placeholders.
        mLogger.AddMessageToLogFile("Imported {0:D2}", MessageSeverity.Information, 8)
        Dim lines As String() = LogLines()
        Assert.StartsWith(DateTime.Now.ToShortDateString() & " ", lines(lines.Length - 2))
        Assert.EndsWith("   Imported 7 of seven", lines(lines.Length - 2))
        Assert.EndsWith("   Imported 08", lines.Last())
    End Sub

    <Fact>
    Public Sub MessagesLoggedFromSeveralThreadsAtOnceAreAllWritten()
        ' 200 concurrent calls; if a write were lost or two messages ran into one line, fewer than
        ' 200 lines would match.
        Parallel.For(0, 200, Sub(i) mLogger.AddMessageToLogFile("thread message {0}", MessageSeverity.Information, i))
        Assert.Equal(200, LogLines().Count(Function(line) line.Contains("   thread message ")))
    End Sub

    <Fact>
    Public Sub EachFileMethodReachesOnlyItsOwnKindOfFileLogger()
        ' Another test registers one too; whichever runs first keeps its logger, and both name the
        ' same file in LogDir.
        mLogger.RegisterObserver(New AssociationFileLogger("Associations.txt", LogDir))
        mLogger.AddMessageToAssociationFile("association {0}", MessageSeverity.Information, 1)
        mLogger.AddMessageToLogFile("log file {0}", MessageSeverity.Information, 2)
        Dim associations As String() = File.ReadAllLines(LogDir & "Associations.txt")
        Assert.EndsWith("   association 1", associations.Last())
        Assert.DoesNotContain(associations, Function(line) line.EndsWith("log file 2"))
        Assert.EndsWith("   log file 2", LogLines().Last())
        Assert.DoesNotContain(LogLines(), Function(line) line.EndsWith("association 1"))
    End Sub

    <Fact>
    Public Sub AddLogMessageReachesEveryTargetAndTheEventLogBySeverity()
        ' Makes Mono's EventLog keep its entries as files under this folder rather than in a
        ' system log.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & LogDir & "events")
        mLogger.RegisterObserver(New AssociationFileLogger("Associations.txt", LogDir))
        mLogger.RegisterObserver(New SystemEventLogger("Application", "BugZillaTest"))
        mLogger.AddLogMessage("failed {0}", MessageSeverity.Exception, 1)
        mLogger.AddLogMessage("started {0}", MessageSeverity.ApplicationEvent, 2)
        mLogger.AddLogMessage("noted {0}", MessageSeverity.Information, 3)
        For Each lines As String() In {LogLines(), File.ReadAllLines(LogDir & "Associations.txt")}
            ' Each message is the text after the line's last three-space gap; all three severities
            ' reach both files.
            Assert.Equal({"failed 1", "started 2", "noted 3"}, lines.Skip(lines.Length - 3).Select(Function(line) line.Substring(line.LastIndexOf("   ") + 3)))
        Next
        Dim entries = New EventLog("Application").Entries.Cast(Of EventLogEntry)().Where(Function(entry) entry.Source = "BugZillaTest")
        ' Only Exception and ApplicationEvent reach the event log, as Error and Information
        ' entries; Information severity writes none.
        Assert.Equal({"failed 1/Error", "started 2/Information"}, entries.Select(Function(entry) entry.Message & "/" & entry.EntryType.ToString()))
    End Sub

    <Fact>
    Public Sub RegisterObserverKeepsTheFirstObserverOfEachClass()
        Dim otherDir As String = LogDir & "other" & Path.DirectorySeparatorChar
        ' A second FileLogger aimed at another folder, which is dropped, so no file appears there.
        mLogger.RegisterObserver(New FileLogger("TestTrackLog.txt", otherDir))
        mLogger.AddMessageToLogFile("kept {0}", MessageSeverity.Information, 4)
        Assert.EndsWith("   kept 4", LogLines().Last())
        Assert.False(File.Exists(otherDir & "TestTrackLog.txt"))
    End Sub

End Class
