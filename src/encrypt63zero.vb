Option Strict On

Friend Class Encrypt63Zero

    ''' <summary>
    ''' Parses the leading number with Val, rounds it to Integer and stores the generated code as
    ''' text; non-numeric text parses as 0.
    ''' </summary>
    Public WriteOnly Property decrypted() As String
        Set(ByVal value As String)
            Dim lngTry As Long

            lngTry = GenerateCode(CInt(Val(value)))

            encrypted_calculated = CStr(lngTry)
        End Set
    End Property

    Sub New()

    End Sub

    Public ReadOnly Property encrypted() As String
        Get
            ' Stays Nothing until decrypted is set.
            encrypted = encrypted_calculated
        End Get
    End Property

    Private Function GenerateCode(ByVal intIn As Integer) As Long
        Dim intX As Integer
        Dim lngReturn As Long

        'need to map our number
        Dim Param1() As Integer = {8, 5, 3, 1, 3, 4, 6, 7}
        Dim Param2() As Integer = {4, 2, 7, 9, 4, 1, 6, 5}
        Dim Param3() As Integer = {1, 6, 3, 8, 9, 2, 6, 4}
        Dim Param4() As Long = {2593124785698745, 3269745126854126, 2458745963214521, 2547859654128654, 3416985214569745, 2214514747485963, 2597541391739282, 3214569874123698}

        ' The remainder picks one coefficient set, e.g. 10 uses index 2.
        intX = intIn Mod 8

        'the cubic polynomial
        lngReturn = CLng(Param1(intX) * (intIn ^ 3)) + CLng(Param2(intX) * (intIn ^ 2)) + CLng(Param3(intX) * intIn) + CLng(Param4(intX))

        ' For 10: 3*1000 + 7*100 + 3*10 + 2458745963214521 = 2458745963218251.
        GenerateCode = lngReturn
    End Function

    Private Function SeedFromString(ByVal strString As String) As Integer
        Dim intX, intVal As Integer

        intVal = 0

        For intX = 1 To Len(strString)
            ' Mid$ returns the rest from intX, so Asc reads the character at intX; "AB" gives
            ' 65+66 = 131, and an empty name gives 0.
            intVal = intVal + Asc(Mid$(strString, intX))
        Next

        SeedFromString = intVal
    End Function

    Public Function ValidCode(ByVal lngCode As Long, ByVal strName As String) As Boolean
        ' Names with equal character sums accept the same code.
        ValidCode = (lngCode = GenerateCode(SeedFromString(strName)))
    End Function

    Private encrypted_calculated As String
End Class
