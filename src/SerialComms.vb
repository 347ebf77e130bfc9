' Wraps one shared clsRS232Base port, so every SerialComms instance talks through the same serial
' line. OpenPort stores the line settings on that port and opens it. IssueCommand then sends a
' command and waits about a second for the receive handler to fill the shared last-received text.
' Close shuts the port down. Replies are read from that single shared string, so commands must not
' overlap.
Imports JH.CommBase

Public Class SerialComms
    ''' <summary>
    ''' Shared, so there is one port object for the whole program, and opening or closing it through
    ''' any instance affects all of them.
    ''' </summary>
    Private Shared cliRS232Base As New clsRS232Base

    Public Enum PortStatus
        PortOpened
        PortClosed
        PortUnavailable
    End Enum

    ''' <summary>
    ''' The port name goes to the Shared clsRS232Base.proPort, which CommSettings reads. Any
    ''' IsPortAvailable result other than available gives PortUnavailable without an open attempt,
    ''' and a failed Open gives PortClosed.
    ''' </summary>
    Public Function OpenPort(ByVal strPort As String, ByVal baud As Integer, ByVal databits As Integer, ByVal parity As CommBase.Parity, ByVal StopBits As CommBase.StopBits) As PortStatus
        clsRS232Base.proPort = strPort
        cliRS232Base.proBaud = baud
        cliRS232Base.proParity = parity
        cliRS232Base.proStopBits = StopBits
        cliRS232Base.proDataBits = databits
        Select Case cliRS232Base.IsPortAvailable(clsRS232Base.proPort)
            Case CommBase.PortStatus.available
                If cliRS232Base.Open Then
                    Return PortStatus.PortOpened
                Else
                    Return PortStatus.PortClosed
                End If
            Case Else
                Return PortStatus.PortUnavailable

        End Select
    End Function

    Public Sub SendRS232(ByVal strText As String)
        cliRS232Base.SendRS232(strText)
    End Sub

    Public Property LastReceived() As String
        Get
            Return clsRS232Base.proLastReceived
        End Get
        Set(ByVal s As String)
            clsRS232Base.proLastReceived = s
        End Set
    End Property

    Public Sub IssueCommand(ByVal strCommand As String, Optional ByRef strResults As String = "NO ANSWER")

        Try
            ' Throw an exception if it's not online
            If Not cliRS232Base.Online Then
                Throw New clsMessaging(enudExceptionTypes.eInstrumentNotConnected)
            Else
                ' Clearing the shared reply first is what lets the loop below tell a fresh reply
                ' from an old one. OnRxLine turns an empty line into a space, so even a blank
                ' reply ends the wait.
                clsRS232Base.proLastReceived = ""
                SendRS232(strCommand)
                Dim booStillWaiting As Boolean = True
                Dim datStarted As Date = Now
                While booStillWaiting
                    MyDoevents()
                    Dim spnWaitingFor As TimeSpan = Now.Subtract(datStarted)
                    If clsRS232Base.proLastReceived <> "" Then
                        booStillWaiting = False
                    Else
                        ' Seconds is the whole-second part of the elapsed time, so this fires once
                        ' one full second has passed without a reply.
                        If spnWaitingFor.Seconds >= 1 Then
                            ' not getting there, throw timeout error
                            Throw New clsMessaging(enudExceptionTypes.eCommandTimedOut)
                        End If
                    End If
                End While
                strResults = clsRS232Base.proLastReceived
                ' Turns buffering on in the shared port object, so later received lines are also
                ' appended to its input buffer, which each send empties.
                cliRS232Base.proBufferStore = True
            End If
        Catch expException As clsMessaging
            Throw expException
        Catch expException As Exception
            ' if timeout (must happen every so often)
            If TypeOf expException.InnerException Is CommPortException Then
                cliRS232Base.Close()
                cliRS232Base.Open()
            Else
                Throw New clsMessaging(enudExceptionTypes.eException, expException.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Errors while closing are swallowed, and the 250 ms pause follows only a real close of an
    ''' online port.
    ''' </summary>
    Public Sub Close()
        Try
            If cliRS232Base.Online Then
                cliRS232Base.Close()
                Threading.Thread.Sleep(250)
            End If
        Catch expException As Exception

        End Try
    End Sub

    Public ReadOnly Property proOnline() As Boolean
        Get
            Return cliRS232Base.Online
        End Get
    End Property
    Public ReadOnly Property proPort() As String
        Get
            Return clsRS232Base.proPort
        End Get
    End Property

End Class
