''' <summary>
''' Turns a screen's controls on or off to match the instrument, through a clsControlEnabling helper
''' made by the constructor that takes a Spectrophotometer. Enabling passes the instrument's
''' proOnline flag to the helper, disabling turns everything off, and MyDoevents runs in both cases.
''' The file also declares the enum of exception kinds and a structure pairing an XML name with a
''' form control.
''' </summary>
Public Class clsCommonControl

    Public cliControls As clsControlEnabling
    Public cliInstrument As Spectrophotometer

    ''' <summary>
    ''' Leaves both fields Nothing, so EnableControls needs the other constructor or fields set by
    ''' the caller.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal InstrumentInstance As Spectrophotometer)
        Me.New()
        cliInstrument = InstrumentInstance
        cliControls = New clsControlEnabling
    End Sub

    Public Sub EnableControls(ByVal booEnabled As Boolean)
        Try
            If booEnabled = True Then
                cliControls.EnableControls(cliInstrument.proOnline, False)
            Else
                cliControls.DisableControls()
            End If
            MyDoevents()
        Catch clsE As clsMessaging
            clsE.Report()
        End Try
    End Sub

    Public Sub IsNowUnlocked()
        EnableControls(True)
    End Sub

    ''' <summary>
    ''' Empty here, so a class that overrides it decides what becoming active does.
    ''' </summary>
    Public Overridable Sub Active()
    End Sub

End Class

Public Enum enudExceptionTypes
    eModeReturnedWrong
    eYouMustCalFirst
    eErrorParsingData
    eMethodHasIncompleteXML
    eReadingNotPossibleInSetupMenu
    eFileSavedOK
    eMethodIsForWrongMode
    eCommandNotFound
    eCommandTimedOut
    eCouldNotReachMainMenu
    eCommandHadTooManyParameters
    eCommandHadTooFewParameters
    eCommandHasIncorrectXML
    eCommandHasIncorrectParameterXML
    eFileWriteError
    eCommandReturnedError
    eCommandReturnedUnexpectedResults
    eInstrumentReportsErrorState
    eUnknownError
    eException
    eInstrumentNotConnected
    eUnstoppableAction
    eCouldNotEscape
    eInstrumentNotFound
    ePortNotReopened
    eNoBaseline
    StateNotRecognised
    ErrorNotRecognised
    ModeNotRecognised
    PrinterTimeout
    NoResults
    InstrumentLocked
    InstrumentNotLocked
    InstrumentIsUnlocked
    WrongUnlockCode
    TransmitError
    ChecksumError
    BaselineComplete
    LocationEmpty
    AppAlreadyRunning
    CommPortException
    BaselineAborted
    EqualStandards
    DiscardedWrite
    IncompletePrintout
End Enum

Structure strdXMLMethodParameter
    Dim strXMLName As String
    Dim ctlControl As System.Windows.Forms.Control
    Dim booReloaded As Boolean
End Structure
