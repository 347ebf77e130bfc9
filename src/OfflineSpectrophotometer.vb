''' <summary>
''' Stands in for a spectrophotometer when none is connected. Every instrument operation is an empty
''' override, so the value functions return 0 and the subs do nothing. The constructor only sets up
''' the readings and leaves the 250 ms auto-read timer switched off.
''' </summary>
Public Class OfflineSpectrophotometer
    Inherits Spectrophotometer
    Public Overrides Function GotoWavelength(ByVal dblWavelength As Double) As Double

    End Function

    Public Overrides Function SetFactor(ByVal dblFactor As Double) As Double

    End Function

    Public Overrides Sub SetParameterBounds()

    End Sub
    Public Overrides Sub TimerAction()

    End Sub

    Public Overrides Sub ZeroCal()

    End Sub
    Sub New()
        If CommsChannel Is Nothing Then
            CommsChannel = New SerialComms
        End If
        Absorbance = New LiveReading(-0.3, 1.999, 6, 3)
        Transmittance = New LiveReading(-199.9, 199.9, 6, 1)
        Wavelength = New LiveReading(320, 1000, 4, 0)
        Concentration = New LiveReading(-300, 1999, 6, 1)
        tmrAuto.Interval = 250
        tmrAuto.Enabled = False
    End Sub

    Public Overrides Function InstrumentModel() As String
        Return "None"
    End Function

    ''' <summary>
    ''' Fixed at False, unlike the base property, so RaiseOnline cannot make this instance report
    ''' online.
    ''' </summary>
    Public Overrides ReadOnly Property proOnline() As Boolean
        Get
            Return False
        End Get
    End Property
End Class
