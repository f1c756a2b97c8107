Option Strict On
Option Explicit On


Namespace Welsanex.Utilities.Logging

    ''' <summary>
    ''' Single shared instance that formats each message once and passes it to the registered
    ''' ILogger targets.
    ''' </summary>
    Public NotInheritable Class Logger

#Region " Private Variables "

        Private mObservers As List(Of ILogger)

        Private Shared mLock As Object = New Object
        Private Shared mLogger As Logger = Nothing

#End Region 'END Private Variables

#Region " Public Properties "

        Public Shared ReadOnly Property Instance() As Logger
            Get
                ' The outer check skips the lock once the instance exists. The inner check stops
                ' two threads that both saw Nothing from each creating a Logger.
                If mLogger Is Nothing Then
                    SyncLock (mLock)
                        If mLogger Is Nothing Then
                            mLogger = New Logger
                        End If
                    End SyncLock
                End If
                Return mLogger
            End Get
        End Property

#End Region 'END Public Properties

#Region " Constructor "

        Private Sub New()
            mObservers = New List(Of ILogger)
        End Sub

#End Region 'END Constructor

#Region " Public Methods "

        ''' <summary>
        ''' Keeps at most one observer per class name. A second FileLogger with a different path is
        ''' silently ignored, and so is an already registered instance.
        ''' </summary>
        Public Sub RegisterObserver(ByVal Observer As ILogger)

            If Not mObservers.Contains(Observer) Then

                If mObservers.Count = 0 Then

                    mObservers.Add(Observer)

                Else

                    Dim ILoggerFound As Boolean = False

                    For Each RegisteredObserver As ILogger In mObservers

                        ' TypeName compares only the class name, so the first registered object of
                        ' each type is the one kept.
                        Select Case TypeName(Observer)

                            Case TypeName(RegisteredObserver)

                                ILoggerFound = True 'Observer already exists for our Subject
                                Exit For

                        End Select

                    Next

                    If Not ILoggerFound Then

                        mObservers.Add(Observer)

                    End If

                End If

            End If

        End Sub

#End Region 'END Public Methods

#Region " Logging Methods "

        ''' <summary>
        ''' Method for adding log messages to all types of coservers.
        ''' </summary>
        ''' <param name="Message">The message text, or message format</param>
        ''' <param name="MessageSeverity">The MessageSeverity type. Refer to the
        ''' Messageseverity enum declarations for details.''' </param>
        ''' <param name="parameterValues"></param>
        ''' <remarks>
        ''' PLEASE NOTE: String format Message parameters are as follows... (these are zero-based.)
        '''  {0:F2}  Means the first parameter with index 0, should be formatted as a Fixed Point value, to 2 decimal places.
        '''  {1:D4}  Means the second parameter with index 1, should be formatted as a base10 Integer-type parameter, which
        '''          is to be 4 digits long, and which will be left-padded with zeros if the value is less than 1000.
        '''          
        '''  For more infomation on String Formatting, please refer to the String.Format() method.
        '''          
        ''' </remarks>
        Public Sub AddLogMessage(ByVal Message As String, ByVal MessageSeverity As MessageSeverity, ByVal ParamArray parameterValues() As Object)

            ' Formatting happens before any target is called. A format item with no matching
            ' parameter, or a single literal brace, throws FormatException and nothing is logged.
            ' Literal braces must be written as {{ and }}.
            Dim logMessage As String = String.Format(Message, parameterValues)

            ' Targets run in registration order. An exception from one target stops the remaining
            ' targets from receiving the message.
            For Each Observer As ILogger In mObservers

                Observer.ProcessLogMessage(logMessage, MessageSeverity)

            Next

        End Sub

        Public Sub AddMessageToLogFile(ByVal Message As String, ByVal MessageSeverity As MessageSeverity, ByVal ParamArray parameterValues() As Object)

            Dim logMessage As String = String.Format(Message, parameterValues)

            For Each Observer As ILogger In mObservers

                ' TypeOf also matches subclasses of FileLogger. AssociationFileLogger does not
                ' inherit FileLogger, so it is excluded here.
                If TypeOf (Observer) Is FileLogger Then
                    Observer.ProcessLogMessage(logMessage, MessageSeverity)
                End If

            Next

        End Sub

        Public Sub AddMessageToAssociationFile(ByVal Message As String, ByVal MessageSeverity As MessageSeverity, ByVal ParamArray parameterValues() As Object)

            Dim logMessage As String = String.Format(Message, parameterValues)

            For Each Observer As ILogger In mObservers

                If TypeOf (Observer) Is AssociationFileLogger Then
                    Observer.ProcessLogMessage(logMessage, MessageSeverity)
                End If

            Next

        End Sub

#End Region  'END Logging Methods

    End Class

End Namespace
