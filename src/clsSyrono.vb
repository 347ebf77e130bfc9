Option Explicit On

Public MustInherit Class clsSyrono630x
    Inherits Spectrophotometer
    Private dblGlobalFactor As Double = 1.0

    Public Overrides Function GotoWavelength(ByVal dblWavelength As Double) As Double
        Dim dblDelay As Double

        'pause autoread
        autoread = False

        If (dblWavelength < parWavelength.minValue) Then dblWavelength = parWavelength.minValue
        If (dblWavelength > parWavelength.maxValue) Then dblWavelength = parWavelength.maxValue

        'compute a time delay (ms)
        dblDelay = Math.Abs(dblWavelength - dblOldWavelength) / 133.0 * 1000

        Try
            'send command, with a point before any decimals whatever the culture
            CommsChannel.SendRS232("G" & dblWavelength.ToString(Globalization.CultureInfo.InvariantCulture) & vbCr)

            'incorporate deliberate delay to prevent overlapping response
            Threading.Thread.Sleep(CInt(dblDelay))

            'return
            GotoWavelength = dblWavelength
            dblOldWavelength = dblWavelength
        Finally
            'Restart autoread, also when the send fails
            autoread = True
        End Try
    End Function

    Private dblOldWavelength As Double = 0.0

    ' ==================================================================
    ' NAME: SetFactor
    '
    ' DESC: Method to set the user programmed factor
    '
    ' PARS: dblFactor    user defined concentration factor
    '
    ' RETS: factor as sent to the device
    ' ==================================================================

    Public Overrides Function SetFactor(ByVal dblFactor As Double) As Double

        ' Pause autoread
        autoread = False

        If (dblFactor < parFactor.minValue) Then _
            dblFactor = parFactor.minValue

        If (dblFactor > parFactor.maxValue) Then _
            dblFactor = parFactor.maxValue

        dblGlobalFactor = dblFactor

        dblFactor = CDbl(Format$(dblFactor, "0.000"))

        Try
            ' send factor command, with a point before the decimals whatever the culture
            CommsChannel.SendRS232("F" & dblFactor.ToString(Globalization.CultureInfo.InvariantCulture) & vbCr)

            'return
            SetFactor = dblFactor
        Finally
            'Restart autoread, also when the send fails
            autoread = True
        End Try
    End Function

    ' ==================================================================
    ' NAME: TimerAction
    '
    ' DESC: Reads the spectrophotometer
    '
    ' PARS: NONE
    '
    ' RETS: NONE
    ' ==================================================================
    Private Const abs_upper_limit As Double = 1.9994
    Private Const conc_upper_limit As Double = 1999.4

    Public Overrides Sub TimerAction()
        Static intState As Integer
        Dim strReply As String
        Dim strWBuff() As String

        Try
            Select Case intState

                Case 0

                    ' Pause autoread
                    autoread = False

                    ' Send query command
                    CommsChannel.IssueCommand("A" & vbCr, strReply)
                    RaiseOnline()

                    ' Restart autoread and place in buffer
                    autoread = True
                    strReply = RemoveWhitespace(strReply)
                    strWBuff = Split(strReply, " ")

                    ' Extract absorbance, concentration and wavelength values
                    If (UBound(strWBuff) > 0) Then
                        Absorbance.asString = strWBuff(0)
                        Wavelength.asString = strWBuff(1)

                        Concentration.AsDouble = Absorbance.AsDouble * dblGlobalFactor
                    End If

                    intState = 1

                Case 1

                    ' Pause autoread
                    autoread = False

                    ' Send query command
                    CommsChannel.IssueCommand("T" & vbCr, strReply)
                    RaiseOnline()

                    ' Restart autoread and place in buffer
                    autoread = True
                    strReply = RemoveWhitespace(strReply)
                    strWBuff = Split(strReply, " ")

                    ' Extract transmittance and wavelength values
                    If (UBound(strWBuff) > 0) Then
                        Transmittance.asString = strWBuff(0)
                        Wavelength.asString = strWBuff(1)
                    End If

                    intState = 0
            End Select

            ' Handle application exceptions
        Catch e As clsMessaging

            If (e.eExceptionType = enudExceptionTypes.eCommandTimedOut) Then

                autoread = True

                RaiseOffline()
            Else

                e.Report()
                ' Polling goes on after the report, unless the port has closed: nothing opens it
                ' again, so each poll would only repeat the report.
                autoread = CommsChannel.proOnline
            End If

            ' Handle generic exceptions
        Catch e As Exception

            Dim ex As New clsMessaging(enudExceptionTypes.eException, e.Message)

            Call ex.Report()
        End Try
    End Sub


    Public Overrides Sub SetParameterBounds()
    End Sub

    Public Overrides Sub ZeroCal()
    End Sub

End Class


Public Class clsSyrono6300
    Inherits clsSyrono630x

    Public Overrides Sub SetParameterBounds()
        parWavelength.minValue = 320
        parWavelength.maxValue = 1000
        parWavelength.DecimalPlaces = 0
        parFactor.minValue = 0
        parFactor.maxValue = 9999
        parFactor.DecimalPlaces = 3
    End Sub


    ' ==================================================================
    ' NAME: New
    '
    ' DESC: Instantiate serial object and initialise device
    '
    ' PARS: strPort    String containing port name : e.g. COM1
    '
    ' RETS: NONE
    ' ==================================================================
    Public Sub New(ByVal strPort As String)

        If CommsChannel Is Nothing Then CommsChannel = New SerialComms

        CommsChannel.OpenPort(strPort, 1200, 7, JH.CommBase.CommBase.Parity.odd, JH.CommBase.CommBase.StopBits.one)

        Absorbance = New LiveReading(-0.3, 1.999, 6, 3)

        Transmittance = New LiveReading(-199.9, 199.9, 6, 1)

        Wavelength = New LiveReading(320, 1000, 4, 0)

        Concentration = New LiveReading(-300, 1999, 7, 3)


        With tmrAuto
            .Interval = 250
            .Enabled = False
        End With

        SetParameterBounds()
    End Sub
    ' ==================================================================
    ' NAME: ZeroCal
    '
    ' DESC: Perform a calibration of the device
    '
    ' PARS: NONE
    '
    ' RETS: NONE
    ' ==================================================================
    Public Overrides Sub ZeroCal()
        Dim booAutoread As Boolean

        ' Pause autoread
        booAutoread = autoread
        autoread = False

        Try
            ' select lower bound of wavelength
            CommsChannel.SendRS232("SC" & vbCr)
            Delay(1.0) ' min cal at SE wavelength

            ' send zero command
            CommsChannel.SendRS232("Z" & vbCr)
            Delay(1.0)

            ' select upper bound of wavelength
            CommsChannel.SendRS232("SO" & vbCr)
            Delay(1.0) ' max cal at SE wavelength

            ' send zero command
            CommsChannel.SendRS232("Z" & vbCr)
            Delay(1.0)
        Finally
            'Restart autoread, also when a send fails
            autoread = booAutoread
        End Try

        ' fudge to reset data: more refined enhancement in future
        TimerAction()
        TimerAction()
        TimerAction()
    End Sub

    Public Overrides Function InstrumentModel() As String
        Return con6300Instrument
    End Function
End Class


Public Class clsSyrono6305
    Inherits clsSyrono630x

    Public Sub New(ByVal strPort As String)
        If CommsChannel Is Nothing Then CommsChannel = New SerialComms

        CommsChannel.OpenPort(strPort, 1200, 7, JH.CommBase.CommBase.Parity.odd, JH.CommBase.CommBase.StopBits.one)

        Absorbance = New LiveReading(-0.3, 1.999, 6, 3)

        Transmittance = New LiveReading(-199.9, 199.9, 6, 1)

        Wavelength = New LiveReading(198, 1000, 4, 0)

        Concentration = New LiveReading(-300, 1999, 6, 3)

        With tmrAuto
            .Interval = 250
            .Enabled = False
        End With

        SetParameterBounds()
    End Sub

    Public Overrides Sub ZeroCal()
        Dim booAutoread As Boolean

        ' Pause autoread
        booAutoread = autoread
        autoread = False

        Try
            ' send zero command
            CommsChannel.SendRS232("Z" & vbCr)
            Delay(1.0)
        Finally
            'Restart autoread, also when the send fails
            autoread = booAutoread
        End Try

        ' fudge to reset data: more refined enhancement in future
        TimerAction()
        TimerAction()
        TimerAction()
    End Sub

    Public Overrides Sub SetParameterBounds()

        parWavelength.minValue = 198
        parWavelength.maxValue = 1000
        parWavelength.DecimalPlaces = 0
        parFactor.minValue = 0
        parFactor.maxValue = 9999
        parFactor.DecimalPlaces = 3
    End Sub

    Public Overrides Function InstrumentModel() As String
        Return con6305Instrument
    End Function
End Class
