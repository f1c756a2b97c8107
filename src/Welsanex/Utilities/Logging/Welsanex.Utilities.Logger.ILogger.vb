Option Strict On
Option Explicit On

Namespace Welsanex.Utilities.Logging

    ''' <summary>
    ''' Values rise with severity. SystemEventLogger tests with &gt;= Exception, so Exception must
    ''' stay the highest value.
    ''' </summary>
    Public Enum MessageSeverity
        'ALog Levels
        ApplicationEvent = 1 << 2 'EventID 4, Application Event, Success Information Event
        Information = 1 << 5 'ID 32, Something in the system..., Success Information Event
        'Exceptions
        Exception = 1 << 8
    End Enum

    Public Interface ILogger

        Sub ProcessLogMessage(ByVal logMessage As String, ByVal MessageSeverity As MessageSeverity)

    End Interface

End Namespace
