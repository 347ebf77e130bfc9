' Stand-in for the JH.CommBase serial-port library, which can't be had here. Mono can't open a
' pseudo-terminal as a serial port, so each COM port is carried over a TCP connection on loopback:
' the port name without its colon (COM1 to COM4) names an environment variable that holds the
' address, e.g. COM2=127.0.0.1:7002. Only the members that the program calls are here.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace JH.CommBase

    Public Class CommPortException
        Inherits ApplicationException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' What a port is opened with. On loopback only the port name matters; the rest is carried as
    ''' the program sets it.
    ''' </summary>
    Public Class CommBaseSettings
        Public port As String
        Public baudRate As Integer
        Public parity As CommBase.Parity
        Public dataBits As Integer
        Public stopBits As CommBase.StopBits
    End Class

    Public MustInherit Class CommBase
        Public Enum Parity
            odd
        End Enum

        Public Enum StopBits
            one
        End Enum

        Public Enum PortStatus
            unavailable
            available
        End Enum

        Private tcpLine As TcpClient
        Private strAddress As String
        Private booOnline As Boolean
        Private ReadOnly objLineLock As New Object

        ''' <summary>
        ''' The settings Open uses. A derived class overrides this to name its port.
        ''' </summary>
        Protected Overridable Function CommSettings() As CommBaseSettings
            Return New CommBaseSettings
        End Function

        Protected MustOverride Sub OnRxChar(ByVal ch As Char)

        ''' <summary>
        ''' True from a good Open until Close, even while the far end is away, as on a cable.
        ''' </summary>
        Public ReadOnly Property Online() As Boolean
            Get
                Return booOnline
            End Get
        End Property

        Private Shared Function PortAddress(ByVal strPort As String) As String
            If strPort Is Nothing Then Return Nothing
            Return Environment.GetEnvironmentVariable(strPort.TrimEnd(":"c))
        End Function

        Private Shared Function Dial(ByVal strHostAndPort As String) As TcpClient
            Dim intColon As Integer = strHostAndPort.LastIndexOf(":"c)
            Dim tcpClient As New TcpClient
            tcpClient.Connect(strHostAndPort.Substring(0, intColon), CInt(strHostAndPort.Substring(intColon + 1)))
            tcpClient.NoDelay = True
            Return tcpClient
        End Function

        Public Function IsPortAvailable(ByVal strPort As String) As PortStatus
            Dim strHostAndPort As String = PortAddress(strPort)
            If strHostAndPort Is Nothing Then Return PortStatus.unavailable
            Try
                Dial(strHostAndPort).Close()
                Return PortStatus.available
            Catch ex As SocketException
                Return PortStatus.unavailable
            End Try
        End Function

        Public Function Open() As Boolean
            strAddress = PortAddress(CommSettings().port)
            If strAddress Is Nothing Then Return False
            Try
                Connect()
            Catch ex As SocketException
                Return False
            End Try
            booOnline = True
            Return True
        End Function

        Public Sub Close()
            booOnline = False
            SyncLock objLineLock
                If tcpLine IsNot Nothing Then tcpLine.Close()
                tcpLine = Nothing
            End SyncLock
        End Sub

        ''' <summary>
        ''' Writes the text as given. With nothing listening at the far end it is lost, as on a cable,
        ''' and the next Send dials again.
        ''' </summary>
        Public Sub Send(ByVal strText As String)
            If Not booOnline Then Throw New CommPortException("Port not open")
            SyncLock objLineLock
                Try
                    If tcpLine Is Nothing Then Connect()
                    Dim bytData() As Byte = Encoding.ASCII.GetBytes(strText)
                    tcpLine.GetStream().Write(bytData, 0, bytData.Length)
                Catch ex As SocketException
                Catch ex As IOException
                End Try
            End SyncLock
        End Sub

        Private Sub Connect()
            Dim tcpNew As TcpClient = Dial(strAddress)
            tcpLine = tcpNew
            Dim thrReader As New Thread(Sub() Receive(tcpNew))
            thrReader.IsBackground = True
            thrReader.Start()
        End Sub

        Private Sub Receive(ByVal tcpFrom As TcpClient)
            Dim bytBuffer(255) As Byte
            Try
                Dim stmLine As NetworkStream = tcpFrom.GetStream()
                Dim intCount As Integer = stmLine.Read(bytBuffer, 0, bytBuffer.Length)
                Do While intCount > 0
                    For Each ch As Char In Encoding.ASCII.GetString(bytBuffer, 0, intCount)
                        OnRxChar(ch)
                    Next
                    intCount = stmLine.Read(bytBuffer, 0, bytBuffer.Length)
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            End Try
            ' The far end has gone: forget this connection so that the next Send dials again.
            SyncLock objLineLock
                If tcpLine Is tcpFrom Then tcpLine = Nothing
            End SyncLock
            tcpFrom.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Cuts what arrives into lines at CR, ignoring LF, and hands each to OnRxLine.
    ''' </summary>
    Public MustInherit Class CommLine
        Inherits CommBase

        Private sbLine As New StringBuilder

        Protected MustOverride Sub OnRxLine(ByVal strLine As String)

        Protected Overrides Sub OnRxChar(ByVal ch As Char)
            If ch = ControlChars.Cr Then
                Dim strLine As String = sbLine.ToString()
                sbLine.Length = 0
                OnRxLine(strLine)
            ElseIf ch <> ControlChars.Lf Then
                sbLine.Append(ch)
            End If
        End Sub
    End Class
End Namespace
