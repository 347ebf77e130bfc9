''' <summary>
''' Base for each instrument model. Subclasses supply the commands, and the shared timer calls
''' TimerAction on every tick.
''' </summary>
Public MustInherit Class Spectrophotometer

#Region "Instance Variables"
    Public CommsChannel As New SerialComms
    Friend Absorbance As LiveReading
    Friend Transmittance As LiveReading
    Friend Wavelength As LiveReading
    Friend Concentration As LiveReading
    Public parWavelength As Parameter
    Public parFactor As Parameter
    Private booCommunicating As Boolean = True
#End Region

#Region "Events"
    Public Event CommsStatusChanged(ByVal booOnline As Boolean)
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Whether the communications is online
    ''' </summary>
    Public Overridable ReadOnly Property proOnline() As Boolean
        Get
            ' This starts as True, so the first RaiseOnline raises no event. Only an earlier
            ' RaiseOffline makes it report a change.
            Return booCommunicating
        End Get
    End Property

    ''' <summary>
    ''' This timer handles all communication in auto-read mode
    ''' </summary>
    Public WithEvents tmrAuto As New Timer

    ''' <summary>
    ''' Whether the instrument is in auto-read mode. Note that the timer that is used
    ''' upon such does not do all the work, but effectively hands over, calling the
    ''' TimerAction() method to actuall perform the action. This is so that the action can perform
    ''' a conventional single read, if necessary. In this way, most automatic operations are available
    ''' in auto-read mode.
    ''' </summary>
    Public Property autoread() As Boolean
        Get
            ' Auto-read mode is exactly the timer's enabled state, so no separate flag can drift
            ' out of step with it.
            Return tmrAuto.Enabled
        End Get
        Set(ByVal value As Boolean)
            tmrAuto.Enabled = value
        End Set
    End Property

    Public ReadOnly Property proPort() As String
        Get
            Return CommsChannel.proPort
        End Get
    End Property
#End Region

#Region "Non Shared Subs"

    Public MustOverride Sub ZeroCal()
    Public MustOverride Function GotoWavelength(ByVal dblWavelength As Double) As Double
    Public MustOverride Function SetFactor(ByVal dblFactor As Double) As Double
    Public MustOverride Sub SetParameterBounds()
    Public MustOverride Sub TimerAction()
    Public MustOverride Function InstrumentModel() As String

    Private Sub tmrAuto_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAuto.Tick
        TimerAction()
    End Sub

    Public Sub Close()
        CommsChannel.Close()
        tmrAuto.Enabled = False
    End Sub
    Public Sub RaiseOffline()
        ' This raises the event on every call, even when already offline, whereas RaiseOnline
        ' raises it only on a change.
        booCommunicating = False
        RaiseEvent CommsStatusChanged(False)
    End Sub

    Public Sub RaiseOnline()
        ' Only a change from offline raises the event, so repeated good replies don't call the
        ' handlers again.
        If Not booCommunicating Then
            booCommunicating = True
            RaiseEvent CommsStatusChanged(True)
        End If
    End Sub
#End Region

#Region "Structures"
    ' Declare a structure to hold the values that can vary in each spectrophotometer
    Public Structure Parameter
        Dim minValue As Double
        Dim maxValue As Double
        Dim DecimalPlaces As Double
    End Structure
#End Region

End Class
