Option Strict On
Option Explicit On

Imports System.IO
Imports System.IO.Path, System.IO.StreamWriter, System.IO.Directory, System.IO.IOException, System.Diagnostics.Debug

Namespace Welsanex.Utilities.Logging

    ''' <summary>
    ''' Appends each message as one line to LogFilePath &amp; LogFilename, opening and closing the
    ''' file for every message.
    ''' </summary>
    Public Class FileLogger
        Implements ILogger

#Region " Private variables "

        Private mLock As New Object
        Protected mLogFilename As String
        Protected mLogFilePath As String
        Protected mTimeStampEntries As Boolean = True

#End Region 'END Private variables

#Region " Public Properties "

        Public Property TimeStampEntries() As Boolean
            Get
                Return mTimeStampEntries
            End Get
            Set(ByVal value As Boolean)

                If mTimeStampEntries = value Then

                Else
                    mTimeStampEntries = value
                End If

            End Set
        End Property

        Public Property LogFilePath() As String
            Get
                Return mLogFilePath
            End Get
            Set(ByVal value As String)

                If mLogFilePath = value Then
                Else
                    mLogFilePath = value
                End If

            End Set
        End Property

        Public Property LogFilename() As String
            Get
                Return mLogFilename
            End Get
            Set(ByVal value As String)

                If mLogFilename = value Then

                Else
                    mLogFilename = value

                End If
            End Set
        End Property

#End Region 'END Public Properties

#Region " Constructors "

        ''' <summary>
        ''' The path is joined by plain concatenation in ToFile, so LogFilePath must end with a
        ''' separator or LogFilename must start with one. Only IOException is caught; exceptions
        ''' such as UnauthorizedAccessException still propagate.
        ''' </summary>
        Public Sub New(ByVal LogFileName As String, ByVal LogFilePath As String)

            Me.mLogFilename = LogFileName
            Me.mLogFilePath = LogFilePath

            Try
                CreateDirectory(LogFilePath)
            Catch ex As IOException
                'Directory already exists or was unable to be created.
            End Try

        End Sub

        ''' <summary>
        ''' The split keeps the backslash on the filename: "C:\Logs\app.log" gives path "C:\Logs"
        ''' and filename "\app.log", and ToFile joins them back. A path with no backslash makes
        ''' LastIndexOf return -1, and Substring throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub New(ByVal LogFileFullPath As String)

            'Since we have only the FullPath from which to extract the LogFileName and LogFilePath - We'll get and assign a value to these variables
            mLogFilename = LogFileFullPath.Substring(LogFileFullPath.LastIndexOf("\"))
            mLogFilePath = LogFileFullPath.Substring(0, LogFileFullPath.LastIndexOf("\"))

            Try
                CreateDirectory(LogFilePath)
            Catch ex As IOException
                'Directory already exists or was unable to be created.
            End Try
        End Sub

#End Region 'END Constructors

#Region " Methods "

        Private Sub ToFile(ByVal Message As String)

            ' The lock is per instance, so concurrent calls on this object take turns opening the
            ' file.
            SyncLock (mLock)

                ' Append mode creates the file if it is missing. The writer is opened before the Try,
                ' so an open failure goes straight to the caller.
                Dim sw As StreamWriter = New StreamWriter(LogFilePath & LogFilename, True)

                Try
                    If TimeStampEntries Then
                        ' Uses local time in the current culture's short date and time formats, so the
                        ' stamp has minute resolution and its layout varies by culture.
                        sw.WriteLine(DateTime.Now.ToShortDateString & " " & DateTime.Now.ToShortTimeString & "   " & Message)
                    Else
                        sw.WriteLine(Message)
                    End If

                Finally
                    If sw IsNot Nothing Then
                        sw.Close()
                    End If
                End Try

            End SyncLock

        End Sub

        Private Sub LogMaintenance()

        End Sub

#End Region 'END Methods

#Region " Implemented Methods "

        ''' <summary>
        ''' Severity is ignored; every message is written.
        ''' </summary>
        Public Sub ProcessLogMessage(ByVal logMessage As String, ByVal MessageSeverity As MessageSeverity) Implements BugZillaTest.Welsanex.Utilities.Logging.ILogger.ProcessLogMessage
            ToFile(logMessage)
        End Sub

#End Region 'END Implemented Methods

    End Class

End Namespace
