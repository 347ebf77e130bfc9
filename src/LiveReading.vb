Option Strict On
Option Explicit On

Public Class LiveReading
    Private dblValue As Double    'the value this object is clothing
    Private dblMinValue As Double
    Private dblMaxValue As Double
    Private intChars As Integer
    Public intDecimals As Integer

    Public Property AsDouble() As Double
        Get
            AsDouble = dblValue
        End Get
        Set(ByVal value As Double)
            dblValue = value
        End Set
    End Property

    'property returning correctly formatted string representation of value
    Public Property asString() As String
        Get
            Dim strValue As String

            'convert value to string in a rounded representation
            If dblValue < dblMinValue Then
                strValue = "UNDER"
            ElseIf dblValue > dblMaxValue Then
                strValue = "OVER"
            Else
                strValue = FormatNumber(dblValue, intDecimals, , , TriState.False)
            End If

            'right-align the string in a fixed width
            asString = Right$(Space(intChars) & strValue, intChars)
        End Get
        Set(ByVal value As String)
            dblValue = Val(value)
        End Set
    End Property

    'constructor gets intialised with the bounds
    Public Sub New(ByVal dblMin As Double, ByVal dblMax As Double, ByVal intCharsInString As Integer, ByVal intDecPlaces As Integer)
        dblMinValue = dblMin
        dblMaxValue = dblMax
        intChars = intCharsInString
        intDecimals = intDecPlaces
    End Sub
End Class
