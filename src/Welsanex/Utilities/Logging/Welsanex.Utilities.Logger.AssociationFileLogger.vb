' Appends each log message as one line to a text file, optionally prefixed by the local date and
' time. The file's location is the stored folder and file name joined with no separator. Either
' constructor stores the two parts and tries to create the folder. ProcessLogMessage passes every
' message to ToFile whatever its severity, and ToFile opens, writes and closes the file under a
' lock on each call.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.IO.Path, System.IO.StreamWriter, System.IO.Directory, System.IO.IOException, System.Diagnostics.Debug

Namespace Welsanex.Utilities.Logging

    Public Class AssociationFileLogger
        Implements ILogger

#Region " Private variables "

        ''' <summary>
        ''' Guards ToFile for this instance only, so two loggers pointing at the same file do not
        ''' wait on each other.
        ''' </summary>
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

        Public Sub New(ByVal LogFileName As String, ByVal LogFilePath As String)

            Me.mLogFilename = LogFileName
            ' Both parts are stored exactly as given and later joined with no separator, so either
            ' the path needs a trailing backslash or the name a leading one.
            Me.mLogFilePath = LogFilePath

            ' Only IOException is swallowed here; other errors from CreateDirectory, such as a
            ' null or empty path, reach the caller.
            Try
                CreateDirectory(LogFilePath)
            Catch ex As IOException
                'Directory already exists or was unable to be created.
            End Try

        End Sub

        Public Sub New(ByVal LogFileFullPath As String)

            'Since we have only the FullPath from which to extract the LogFileName and LogFilePath - We'll get and assign a value to these variables
            mLogFilename = LogFileFullPath.Substring(LogFileFullPath.LastIndexOf("\"))
            ' The name keeps the leading backslash and the path drops it, so joining them rebuilds
            ' the input: "C:\logs\app.log" gives "C:\logs" and "\app.log". Input with no backslash
            ' makes LastIndexOf return -1, and Substring then throws.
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

            SyncLock (mLock)

                ' Append mode creates the file if it is missing. The writer is opened before the
                ' Try, so if opening fails the exception propagates and the Finally block does not
                ' run.
                Dim sw As StreamWriter = New StreamWriter(LogFilePath & LogFilename, True)

                Try

                    If TimeStampEntries Then
                        sw.WriteLine(DateTime.Now.ToShortDateString & " " & DateTime.Now.ToShortTimeString & "   " & Message)
                    Else
                        sw.WriteLine(Message)
                    End If

                    Debug.WriteLineIf(Debugger.IsAttached, Message)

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

        Public Sub ProcessLogMessage(ByVal logMessage As String, ByVal MessageSeverity As MessageSeverity) Implements BugZillaTest.Welsanex.Utilities.Logging.ILogger.ProcessLogMessage

            ToFile(logMessage)

        End Sub

#End Region 'END Implemented Methods

    End Class

End Namespace
