''' <summary>
''' Demo and registration state lives under HKLM\SOFTWARE\Welvelio Valnonix\63-Zero, so every user of
''' the machine shares it.
''' </summary>
Public Class clsRegistration
    ''' <summary>
    ''' A stored Status equal to this value marks the installation as registered; any other value
    ''' means demo mode.
    ''' </summary>
    Private Const conRegisteredStatus As Integer = 5891
    Public Enum enudRegistrationStatus
        InstrumentRegistered
        WithinDemoPeriod
        DemoPeriodExpired
        DateAdjustedIncorrectly
    End Enum

    ''' <summary>
    ''' stiFirstUsed and stiLastUsed hold Date.Ticks values, which New Date(ticks) turns back into
    ''' dates.
    ''' </summary>
    Public Structure strdInstrumentRegistration
        Dim stiFirstUsed As Long
        Dim stiLastUsed As Long
        Dim stiStatus As Integer
        Dim strRegisteredTo As String
    End Structure

    ''' <summary>
    ''' Set only when RegistrationStatus returns WithinDemoPeriod. Otherwise it keeps its earlier
    ''' value, which starts at 0.
    ''' </summary>
    Public intDaysOfDemo As Integer

#Region "Private Subs And Functions"
    ''' <summary>
    ''' Looks for a subkey named by the ID in decimal, so 42 checks for "42" under the vendor key.
    ''' Returns False when the vendor key itself is absent, and opens keys read-only.
    ''' </summary>
    Public Function InstrumentKnown(ByVal intID As Integer) As Boolean
        Dim regHKLM As Microsoft.Win32.RegistryKey
        Dim regWelvelioValnonix As Microsoft.Win32.RegistryKey
        Dim regInstrument As Microsoft.Win32.RegistryKey

        regHKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        regWelvelioValnonix = regHKLM.OpenSubKey("Welvelio Valnonix")
        If regWelvelioValnonix Is Nothing Then
            Return False
        Else
            regInstrument = regWelvelioValnonix.OpenSubKey(CStr(intID))
            If regInstrument Is Nothing Then
                InstrumentKnown = False
            Else
                regInstrument.Close()
                InstrumentKnown = True
            End If
            regWelvelioValnonix.Close()
        End If
    End Function

    ''' <summary>
    ''' Needs the instrument subkey to exist already, as GetInstrumentRegistration creates it.
    ''' OpenSubKey returns Nothing for a missing key, and SetValue then throws. Writing Status here
    ''' makes later RegistrationStatus calls return InstrumentRegistered.
    ''' </summary>
    Public Sub RegisterMe(ByVal strRegisteredName As String)
        Dim regHKLM As Microsoft.Win32.RegistryKey
        Dim regWelvelioValnonix As Microsoft.Win32.RegistryKey
        Dim regCurrentInstrument As Microsoft.Win32.RegistryKey

        regHKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        regWelvelioValnonix = regHKLM.OpenSubKey("Welvelio Valnonix")
        regCurrentInstrument = regWelvelioValnonix.OpenSubKey("63-Zero", True)
        regCurrentInstrument.SetValue("Status", conRegisteredStatus)
        regCurrentInstrument.SetValue("RegName", strRegisteredName)
        regCurrentInstrument.Close()
    End Sub

    Public Sub TimestampNow()
        Dim regHKLM As Microsoft.Win32.RegistryKey
        Dim regWelvelioValnonix As Microsoft.Win32.RegistryKey
        Dim regCurrentInstrument As Microsoft.Win32.RegistryKey

        regHKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        regWelvelioValnonix = regHKLM.OpenSubKey("Welvelio Valnonix")
        regCurrentInstrument = regWelvelioValnonix.OpenSubKey("63-Zero", True)
        ' The Long tick count is written as a QWORD and read back by GetInstrumentRegistration
        ' with CLng.
        regCurrentInstrument.SetValue("LastUsed", Now.Ticks)
        regCurrentInstrument.Close()
    End Sub


    ''' <summary>
    ''' On first use it creates the vendor key and the instrument subkey. It seeds FirstUsed and
    ''' LastUsed with the current ticks, Status with 0 and the name with an empty string, then
    ''' returns those seed values. Otherwise it reads the four stored values.
    ''' </summary>
    Public Function GetInstrumentRegistration() As strdInstrumentRegistration
        Dim regHKLM As Microsoft.Win32.RegistryKey
        Dim regWelvelioValnonix As Microsoft.Win32.RegistryKey
        Dim regCurrentInstrument As Microsoft.Win32.RegistryKey
        Dim stdCurrentInstrument As strdInstrumentRegistration

        ' attempt to open the key
        regHKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        regWelvelioValnonix = regHKLM.OpenSubKey("Welvelio Valnonix", True)
        If regWelvelioValnonix Is Nothing Then
            ' SOFTWARE is reopened writable because the first handle is read-only and CreateSubKey
            ' needs write access.
            regHKLM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
            regHKLM.CreateSubKey("Welvelio Valnonix")
            regWelvelioValnonix = (Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")).OpenSubKey("Welvelio Valnonix", True)
        End If

        regCurrentInstrument = regWelvelioValnonix.OpenSubKey("63-Zero", True)
        If regCurrentInstrument Is Nothing Then
            ' it doesn't exist...
            stdCurrentInstrument.stiFirstUsed = Now.Ticks
            stdCurrentInstrument.stiLastUsed = Now.Ticks
            stdCurrentInstrument.stiStatus = 0
            regWelvelioValnonix.CreateSubKey("63-Zero")
            regCurrentInstrument = regWelvelioValnonix.OpenSubKey("63-Zero", True)
            regCurrentInstrument.SetValue("FirstUsed", stdCurrentInstrument.stiFirstUsed)
            regCurrentInstrument.SetValue("LastUsed", stdCurrentInstrument.stiLastUsed)
            regCurrentInstrument.SetValue("Status", stdCurrentInstrument.stiStatus)
            regCurrentInstrument.SetValue("RegName", "")
        Else
            ' it does exist...
            stdCurrentInstrument.stiFirstUsed = CLng(regCurrentInstrument.GetValue("FirstUsed"))
            stdCurrentInstrument.stiLastUsed = CLng(regCurrentInstrument.GetValue("LastUsed"))
            stdCurrentInstrument.stiStatus = CInt(regCurrentInstrument.GetValue("Status"))
            stdCurrentInstrument.strRegisteredTo = CStr(regCurrentInstrument.GetValue("RegName"))
        End If
        If Not regWelvelioValnonix Is Nothing Then regWelvelioValnonix.Close()
        If Not regCurrentInstrument Is Nothing Then regCurrentInstrument.Close()
        Return stdCurrentInstrument
    End Function
#End Region

#Region "Public Subs and Functions"
    Public Function RegistrationStatus() As enudRegistrationStatus
        Dim stdInstrumentRegistration As strdInstrumentRegistration
        Dim datFirstUsed As Date
        Dim datLastUsed As Date
        Dim datNow As Date

        stdInstrumentRegistration = GetInstrumentRegistration()
        If stdInstrumentRegistration.stiStatus = conRegisteredStatus Then
            Return enudRegistrationStatus.InstrumentRegistered
        End If
        datFirstUsed = New Date(stdInstrumentRegistration.stiFirstUsed)
        datLastUsed = New Date(stdInstrumentRegistration.stiLastUsed)
        datNow = Now
        Dim spnSinceFirstUsed As TimeSpan = datNow.Subtract(datFirstUsed)
        ' A LastUsed later than now means the clock went back since the last run. This check comes
        ' before TimestampNow, so the later stamp is not overwritten and the result repeats on
        ' later calls.
        If datLastUsed > datNow Then
            Return enudRegistrationStatus.DateAdjustedIncorrectly
        End If
        TimestampNow()
        ' Days counts whole days, so 29 days 23 hours is still day 30 and 30 days gives
        ' DemoPeriodExpired. At 10 days 5 hours, intDaysOfDemo becomes 11.
        If spnSinceFirstUsed.Days > 29 Then
            Return enudRegistrationStatus.DemoPeriodExpired
        Else
            intDaysOfDemo = spnSinceFirstUsed.Days + 1
            Return enudRegistrationStatus.WithinDemoPeriod
        End If
    End Function

    ''' <summary>
    ''' Reads without stamping LastUsed and skips the expiry and clock checks, so 40 days after
    ''' first use it returns "Demo. Day: 41 of 30".
    ''' </summary>
    Public Function RegisteredTo() As String
        Dim stdInstrumentRegistration As strdInstrumentRegistration
        Dim datFirstUsed As Date
        Dim datNow As Date

        stdInstrumentRegistration = GetInstrumentRegistration()
        If stdInstrumentRegistration.stiStatus = conRegisteredStatus Then
            Return "Registered to: " & stdInstrumentRegistration.strRegisteredTo
        End If
        datFirstUsed = New Date(stdInstrumentRegistration.stiFirstUsed)
        datNow = Now
        Dim spnSinceFirstUsed As TimeSpan = datNow.Subtract(datFirstUsed)
        Return "Demo. Day: " & CStr(spnSinceFirstUsed.Days + 1) & " of 30"
    End Function
#End Region

End Class
