' Stand-in for the 6300/6305 spectrophotometer, a device that can't be had here. It listens on a
' loopback TCP port, which the serial stand-in carries a COM port to, and answers the instrument's
' commands. Each line typed on its standard input is the absorbance of the sample now in the cell.
' Usage: mono Instrument.exe <6300|6305> <port>. Every command received is echoed as "< command".
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module Instrument
    Private ReadOnly cultInvariant As CultureInfo = CultureInfo.InvariantCulture
    Private strModel As String
    Private dblMinWavelength As Double
    Private Const conMaxWavelength As Double = 1000
    Private dblWavelength As Double = 500
    Private dblSample As Double      ' absorbance of what is in the cell
    Private dblBlank As Double       ' what was in the cell at the last zero
    Private dblFactor As Double = 1
    Private strCalWavelength As String = "low"

    Sub Main(ByVal args() As String)
        strModel = args(0)
        dblMinWavelength = If(strModel = "6300", 320, 198)
        Dim tcpListener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        ' Started again on the same port, it must not wait for the old connections to time out.
        tcpListener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        tcpListener.Start()
        Console.WriteLine(strModel & " stand-in listening on port " & args(1))
        Dim thrSamples As New Threading.Thread(AddressOf ReadSamples)
        thrSamples.IsBackground = True
        thrSamples.Start()
        Do
            Using tcpClient As TcpClient = tcpListener.AcceptTcpClient()
                Try
                    Serve(tcpClient.GetStream())
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub ReadSamples()
        Dim strLine As String = Console.ReadLine()
        Do While strLine IsNot Nothing
            Dim dblValue As Double
            If Double.TryParse(strLine.Trim(), NumberStyles.Float, cultInvariant, dblValue) Then
                dblSample = dblValue
                Console.WriteLine("sample in the cell: " & dblSample.ToString(cultInvariant))
            Else
                Console.WriteLine("not a number: " & strLine)
            End If
            strLine = Console.ReadLine()
        Loop
    End Sub

    Private Sub Serve(ByVal stmLine As NetworkStream)
        Dim sbCommand As New StringBuilder
        Dim intByte As Integer = stmLine.ReadByte()
        Do While intByte >= 0
            Dim ch As Char = ChrW(intByte)
            If ch = "*"c Then
                ' The identity query comes with no CR.
                Reply(stmLine, "*", strModel & " SPECTROPHOTOMETER")
            ElseIf ch = ControlChars.Cr Then
                Dim strCommand As String = sbCommand.ToString()
                sbCommand.Length = 0
                Reply(stmLine, strCommand, Answer(strCommand))
            ElseIf ch <> ControlChars.Lf Then
                sbCommand.Append(ch)
            End If
            intByte = stmLine.ReadByte()
        Loop
    End Sub

    Private Sub Reply(ByVal stmLine As NetworkStream, ByVal strCommand As String, ByVal strAnswer As String)
        Console.WriteLine("< " & strCommand)
        If strAnswer Is Nothing Then Exit Sub
        Dim bytAnswer() As Byte = Encoding.ASCII.GetBytes(strAnswer & ControlChars.Cr)
        stmLine.Write(bytAnswer, 0, bytAnswer.Length)
    End Sub

    ''' <summary>
    ''' The reply line to a command, or Nothing for a command that sets something.
    ''' </summary>
    Private Function Answer(ByVal strCommand As String) As String
        Dim dblAbsorbance As Double = dblSample - dblBlank
        Dim strNm As String = " " & dblWavelength.ToString("0", cultInvariant)
        If strCommand = "A" Then
            Return dblAbsorbance.ToString("0.000", cultInvariant) & strNm
        ElseIf strCommand = "T" Then
            Return (100 * Math.Pow(10, -dblAbsorbance)).ToString("0.0", cultInvariant) & strNm
        ElseIf strCommand.StartsWith("G") Then
            dblWavelength = Math.Min(Math.Max(Number(strCommand), dblMinWavelength), conMaxWavelength)
        ElseIf strCommand.StartsWith("F") Then
            dblFactor = Number(strCommand)
            Console.WriteLine("factor: " & dblFactor.ToString(cultInvariant))
        ElseIf strCommand = "Z" Then
            dblBlank = dblSample
            Console.WriteLine("zeroed on " & dblBlank.ToString(cultInvariant) & If(strModel = "6300", " at the " & strCalWavelength & " calibration wavelength", ""))
        ElseIf strModel = "6300" AndAlso strCommand = "SC" Then
            strCalWavelength = "low"
        ElseIf strModel = "6300" AndAlso strCommand = "SO" Then
            strCalWavelength = "high"
        Else
            Console.WriteLine("unknown command: " & strCommand)
        End If
        Return Nothing
    End Function

    Private Function Number(ByVal strCommand As String) As Double
        Return Double.Parse(strCommand.Substring(1), NumberStyles.Float, cultInvariant)
    End Function
End Module
