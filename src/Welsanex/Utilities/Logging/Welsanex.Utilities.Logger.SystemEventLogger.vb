' Writes log messages as entries in a named Windows event log on the local machine ("."), under
' the source given to the constructor.
Option Strict On
Option Explicit On

Imports System.Security.Permissions, System.Diagnostics.EventLog, System.Diagnostics.EventLogEntryType

Namespace Welsanex.Utilities.Logging

    Public Class SystemEventLogger
        Implements ILogger

#Region " Private Variables "

        Private mEventLog As EventLog

#End Region 'END Private Variables

#Region " Constructors "

        Public Sub New(ByVal EventLogName As String, ByVal Source As String)
            mEventLog = New EventLog(EventLogName, ".", Source)
        End Sub

#End Region 'END Constructors

#Region " Logging Methods "

        ''' <summary>
        ''' The default overload, used for the ApplicationEvent case, always logs as Information.
        ''' </summary>
        Private Sub ToSysLog(ByVal Message As String)
            mEventLog.WriteEntry(Message, EventLogEntryType.Information)
        End Sub

        Private Sub ToSysLog(ByVal Message As String, ByVal EventType As EventLogEntryType)
            mEventLog.WriteEntry(Message, EventType)
        End Sub

#End Region

#Region " Implemented Methods "

        Public Sub ProcessLogMessage(ByVal logMessage As String, ByVal MessageSeverity As MessageSeverity) Implements BugZillaTest.Welsanex.Utilities.Logging.ILogger.ProcessLogMessage
            ' Only two cases write anything. Exception (256) or higher becomes an Error entry, and
            ' ApplicationEvent (4) becomes an Information entry. Information (32) matches neither
            ' and is dropped.
            If MessageSeverity >= MessageSeverity.Exception Then
                ToSysLog(logMessage, EventLogEntryType.Error)
            ElseIf MessageSeverity = MessageSeverity.ApplicationEvent Then
                ToSysLog(logMessage)
            End If
        End Sub

#End Region 'END Implemented Methods

    End Class

End Namespace
