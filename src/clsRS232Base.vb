' Serial line built on the JH.CommBase CommLine class. It keeps the most recent received line, an
' optional accumulated input buffer, and the send and receive times. Port name, last reply,
' buffer, buffering flag and timestamps are Shared, so every instance sees the same values. Baud,
' parity, data bits and stop bits belong to the instance and reach the library through
' CommSettings. Outgoing text and each received line pass through the same list of character
' substitutions, in opposite directions.
Imports JH.CommBase

Public Class clsRS232Base
    Inherits CommLine
    Private baudrate As Integer
    Private cbpParity As CommBase.Parity
    Private databits As Integer
    Private cbpStopBits As CommBase.StopBits
    Private Shared strCOMPort As String
    Private Shared strLastReceived As String
    Private Shared booDataLog As Boolean
    Private Shared strInputBuffer As String
    Private Shared datLastSent As Date
    Private Shared datLastReceived As Date
    Private Shared booBufferMe As Boolean
    ''' <summary>
    ''' Substitution pairs, applied in the order they were added. Received text maps strOld to
    ''' strNew, and sent text maps strNew back to strOld. With the single pair ("#","!"), a received
    ''' "#5" is stored as "!5", and sending "!5" puts "#5" on the line.
    ''' </summary>
    Private colChanges As New Collection
    Private Const conRS232LogFile As String = "rs232.txt"

#Region "Internal Subs and Functions"

    Public Property proBaud() As Integer
        Get
            Return baudrate
        End Get
        Set(ByVal i As Integer)
            baudrate = i
        End Set
    End Property

    Public Property proParity() As CommBase.Parity
        Get
            Return cbpParity
        End Get
        Set(ByVal p As CommBase.Parity)
            cbpParity = p
        End Set
    End Property
    Public Property proDataBits() As Integer
        Get
            Return databits
        End Get
        Set(ByVal i As Integer)
            databits = i
        End Set
    End Property

    Public Property proStopBits() As CommBase.StopBits
        Get
            Return cbpStopBits
        End Get
        Set(ByVal i As CommBase.StopBits)
            cbpStopBits = i
        End Set
    End Property

    ''' <summary>
    ''' Backed by a Shared field, so setting it through one instance turns buffering on for all of
    ''' them.
    ''' </summary>
    Public Property proBufferStore() As Boolean
        Get
            Return booBufferMe
        End Get
        Set(ByVal b As Boolean)
            booBufferMe = b
        End Set
    End Property

    Public ReadOnly Property proSecondsSinceLastSent() As Integer
        Get
            Dim spnLastSent As TimeSpan = Now.Subtract(datLastSent)
            ' Whole seconds: 75.4 s since the last send gives 75.
            Return CInt(Int(spnLastSent.TotalSeconds))
        End Get
    End Property

    Public ReadOnly Property proSecondsSinceLastReceived() As Double
        Get
            Dim spnLastReceived As TimeSpan = Now.Subtract(datLastReceived)
            ' Seconds with their fraction: 2.35 s gives 2.35 and 61.2 s gives 61.2.
            Return spnLastReceived.TotalSeconds
        End Get
    End Property

    ''' <summary>
    ''' Len of a string that has never been set gives 0, so this is 0 before the first buffered
    ''' line.
    ''' </summary>
    Public ReadOnly Property proInputBufferSize() As Integer
        Get
            Return Len(strInputBuffer)
        End Get
    End Property

    Public Property proInputBuffer() As String
        Get
            Return strInputBuffer
        End Get
        Set(ByVal str As String)
            strInputBuffer = str
        End Set
    End Property

    Public Shared Property proLastReceived() As String
        Get
            Return strLastReceived
        End Get
        Set(ByVal str As String)
            strLastReceived = str
        End Set
    End Property

    Public Shared Property proPort() As String
        Get
            Return strCOMPort
        End Get
        Set(ByVal str As String)
            strCOMPort = str
        End Set
    End Property

    ''' <summary>
    ''' Built from this instance's line settings plus the Shared port name, so a name set through
    ''' proPort applies to whichever instance opens.
    ''' </summary>
    Protected Overrides Function CommSettings() As CommBaseSettings
        Return New CommBaseSettings With {.port = strCOMPort, .baudRate = baudrate, .parity = cbpParity, .dataBits = databits, .stopBits = cbpStopBits}
    End Function

    Protected Overrides Sub OnRxLine(ByVal strReceived As String)
        Dim strdChanges As strdChangedChars
        For Each strdChanges In colChanges
            strReceived = strReceived.Replace(strdChanges.strOld, strdChanges.strNew)
        Next
        strReceived = StripNull(strReceived)
        ' The receive time is stamped for every line, blank ones included, so
        ' proSecondsSinceLastReceived measures from the newest line.
        datLastReceived = Now
        If strReceived = "" Then
            strReceived = " "
            ' return something; otherwise it won't respond quickly enough
        End If
        strLastReceived = strReceived

        If proBufferStore Then
            ' Each buffered line gets a CRLF, so replies "A" and "B" after one send leave the
            ' buffer as "A", CRLF, "B", CRLF.
            strInputBuffer = strInputBuffer & strReceived & vbCrLf
        End If
    End Sub

    Public Sub SendRS232(ByVal strTextToSend As String)
        Dim strdChanges As strdChangedChars
        Try
            datLastSent = Now
            ' Emptying the buffer on each send means it only holds lines received since the latest
            ' command. The send time is stamped even if Send then fails.
            strInputBuffer = ""
            For Each strdChanges In colChanges
                strTextToSend = strTextToSend.Replace(strdChanges.strNew, strdChanges.strOld)
            Next
            Send(strTextToSend)
        Catch expt As CommPortException
            ' Whatever its message, "Send Timeout" or another, a CommPortException from Send
            ' reaches the caller.
            Throw New clsMessaging(enudExceptionTypes.CommPortException, expt.Message)
        End Try
    End Sub

    Public Sub AddChangedChar(ByVal strOld As String, ByVal strNew As String)
        Dim strdChanges As New strdChangedChars
        strdChanges.strOld = strOld
        strdChanges.strNew = strNew
        colChanges.Add(strdChanges)
    End Sub

    Public Structure strdChangedChars
        Dim strOld As String
        Dim strNew As String
    End Structure
#End Region

End Class
