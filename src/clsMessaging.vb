' An exception that carries an error category, optional detail text and the call stack captured
' when it is built, and turns the category into a message for the user. Every constructor records
' Environment.StackTrace, stores the category and the detail, and then calls ReportToFile, so all
' three fields are set before that call. Callers throw it and later either read the text through
' ExceptionTypeToString or call Report, which shows that text in a message box. The category alone
' picks the wording, and the detail text, where it is used, is added after it.
Imports VB = Microsoft.VisualBasic

Public Class clsMessaging
    Inherits Exception
    ''' <summary>
    ''' Taken from Environment.StackTrace in the constructor, so it shows where the object was
    ''' built, including the constructor's own frame, rather than where it was thrown.
    ''' </summary>
    Public sStackTrace As String
    ''' <summary>
    ''' The category that ExceptionTypeToString switches on; each constructor sets it once.
    ''' </summary>
    Public eExceptionType As enudExceptionTypes
    ''' <summary>
    ''' Detail added after the message wording; Nothing when the caller gave none, which VB's &amp;
    ''' operator treats as an empty string.
    ''' </summary>
    Public sAdditionalText As String


    ''' <summary>
    ''' Category only; no detail text is stored.
    ''' </summary>
    Public Sub New(ByVal eType As enudExceptionTypes)
        sStackTrace = Environment.StackTrace
        eExceptionType = eType
        sAdditionalText = Nothing
        Call ReportToFile()
    End Sub


    ''' <summary>
    ''' With no arguments the category defaults to eModeReturnedWrong, so Report then reads
    ''' "Instrument is in wrong mode".
    ''' </summary>
    Public Sub New()
        sStackTrace = Environment.StackTrace
        eExceptionType = enudExceptionTypes.eModeReturnedWrong
        sAdditionalText = Nothing
        Call ReportToFile()
    End Sub

    ''' <summary>
    ''' The detail is joined straight onto the fixed wording, so the caller must supply any
    ''' separator; for example, eCommandNotFound with "XYZ" gives "Command not found:XYZ".
    ''' </summary>
    Public Sub New(ByVal eType As enudExceptionTypes, ByVal sAdditional As String)
        sStackTrace = Environment.StackTrace
        eExceptionType = eType
        sAdditionalText = sAdditional
        Call ReportToFile()
    End Sub

    Private Sub ReportToFile()

    End Sub

    ''' <summary>
    ''' Builds the text from the instance's own eExceptionType and sAdditionalText fields. Most
    ''' entries add the detail with no separator; the entries from eInstrumentNotConnected onward
    ''' return fixed text only, and the Case Else fallback keeps the detail.
    ''' </summary>
    Public Function ExceptionTypeToString(ByVal enuException As enudExceptionTypes) As String
        Select Case eExceptionType
            Case enudExceptionTypes.eCommandHadTooFewParameters
                ExceptionTypeToString = "Command has too few parameters" & sAdditionalText
            Case enudExceptionTypes.eCommandHadTooManyParameters
                ExceptionTypeToString = "Command has too many parameters" & sAdditionalText
            Case enudExceptionTypes.eCommandHasIncorrectParameterXML
                ExceptionTypeToString = "Command Has Incorrect parameter XML" & sAdditionalText
            Case enudExceptionTypes.eCommandHasIncorrectXML
                ExceptionTypeToString = "Command Has Incorrect XML" & sAdditionalText
            Case enudExceptionTypes.eCommandNotFound
                ExceptionTypeToString = "Command not found:" & sAdditionalText
            Case enudExceptionTypes.eCommandReturnedError
                ExceptionTypeToString = "Command returned error" & sAdditionalText
            Case enudExceptionTypes.eCommandReturnedUnexpectedResults
                ExceptionTypeToString = "Command returned unexpected results" & sAdditionalText
            Case enudExceptionTypes.eCommandTimedOut
                ' The timeout entry puts the detail on its own line after a newline instead of
                ' joining it to the sentence.
                ExceptionTypeToString = "An expected response was not received from the instrument. The software is now going into offline mode. To re-connect the software to the instrument, please close the application and restart. " & ControlChars.NewLine & sAdditionalText
            Case enudExceptionTypes.eCouldNotReachMainMenu
                ExceptionTypeToString = "Could not reach main menu" & sAdditionalText
            Case enudExceptionTypes.eErrorParsingData
                ExceptionTypeToString = "Error parsing data" & sAdditionalText
            Case enudExceptionTypes.eException
                ExceptionTypeToString = "Application Exception" & sAdditionalText
            Case enudExceptionTypes.eFileSavedOK
                ExceptionTypeToString = "File Saved OK" & sAdditionalText
            Case enudExceptionTypes.eFileWriteError
                ExceptionTypeToString = "Error writing to file" & sAdditionalText
            Case enudExceptionTypes.eInstrumentReportsErrorState
                ' This entry and the unknown-error entry end in ": ", so the detail reads as its
                ' own clause, for example "...reports an error: E5".
                ExceptionTypeToString = "Instrument executed command but reports an error: " & sAdditionalText
            Case enudExceptionTypes.eMethodHasIncompleteXML
                ExceptionTypeToString = "Method has incomplete XML " & sAdditionalText
            Case enudExceptionTypes.eMethodIsForWrongMode
                ExceptionTypeToString = "Method file is for the wrong mode" & sAdditionalText
            Case enudExceptionTypes.eModeReturnedWrong
                ExceptionTypeToString = "Instrument is in wrong mode" & sAdditionalText
            Case enudExceptionTypes.eReadingNotPossibleInSetupMenu
                ExceptionTypeToString = "Cannot perform a reading in a setup menu" & sAdditionalText
            Case enudExceptionTypes.eUnknownError
                ExceptionTypeToString = "An unknown error has occurred: " & sAdditionalText
            Case enudExceptionTypes.eYouMustCalFirst
                ExceptionTypeToString = "You must first perform a calibration" & sAdditionalText
            Case enudExceptionTypes.eInstrumentNotConnected
                ' From here down to IncompletePrintout the entries ignore sAdditionalText, so
                ' detail passed to the two-argument constructor is not shown for these categories.
                ExceptionTypeToString = "Instrument is not connected"
            Case enudExceptionTypes.eUnstoppableAction
                ExceptionTypeToString = "Instrument is not able to interrup the current action"
            Case enudExceptionTypes.eCouldNotEscape
                ExceptionTypeToString = "Instrument could not escape out of the current state"
            Case enudExceptionTypes.eInstrumentNotFound
                ExceptionTypeToString = "Instrument could not be found"
            Case enudExceptionTypes.ePortNotReopened
                ExceptionTypeToString = "Port could not be reopened"
            Case enudExceptionTypes.eNoBaseline
                ExceptionTypeToString = "Remember to perform baseline calibration"
            Case enudExceptionTypes.StateNotRecognised
                ExceptionTypeToString = "The state returned from the instrument was not recognised by the software"
            Case enudExceptionTypes.ErrorNotRecognised
                ExceptionTypeToString = "The error condition returned from the instrument was not recognised by the software"
            Case enudExceptionTypes.ModeNotRecognised
                ExceptionTypeToString = "The mode returned from the instrument was not recognised by the software."
            Case enudExceptionTypes.PrinterTimeout
                ExceptionTypeToString = "A timeout occurred waiting for a printout."
            Case enudExceptionTypes.NoResults
                ExceptionTypeToString = "Not enough results were collected for a valid scan"
            Case enudExceptionTypes.InstrumentLocked
                ExceptionTypeToString = "Could not perform operation, instrument is locked"
            Case enudExceptionTypes.InstrumentNotLocked
                ExceptionTypeToString = "Instrument is not locked"
            Case enudExceptionTypes.InstrumentIsUnlocked
                ExceptionTypeToString = "Instrument is unlocked"
            Case enudExceptionTypes.WrongUnlockCode
                ExceptionTypeToString = "Wrong Code"
            Case enudExceptionTypes.TransmitError
                ExceptionTypeToString = "Transmit error"
            Case enudExceptionTypes.ChecksumError
                ExceptionTypeToString = "Checksum error"
            Case enudExceptionTypes.BaselineComplete
                ExceptionTypeToString = "Baseline calibration complete"
            Case enudExceptionTypes.LocationEmpty
                ExceptionTypeToString = "No results at this location"
            Case enudExceptionTypes.AppAlreadyRunning
                ExceptionTypeToString = "Application already running. Cannot load more than one copy."
            Case enudExceptionTypes.CommPortException
                ExceptionTypeToString = "An error occurred in the low-level communications"
            Case enudExceptionTypes.BaselineAborted
                ExceptionTypeToString = "Baseline calibration aborted"
            Case enudExceptionTypes.EqualStandards
                ExceptionTypeToString = "Unable to display a curve containing two or more equal standards."
            Case enudExceptionTypes.DiscardedWrite
                ExceptionTypeToString = "One or more attempts to write to a file failed. Your data log will be incomplete."
            Case enudExceptionTypes.IncompletePrintout
                ExceptionTypeToString = "An incomplete printout was received. Please try and download the results again."
            ' Any category that no case above matches gets this generic text plus the detail.
            Case Else
                ExceptionTypeToString = "An unhandled exception has occurred" & sAdditionalText
        End Select
    End Function

    ''' <summary>
    ''' Shows the message for the stored category in a modal exclamation box with a newline after
    ''' it; the call blocks until the user closes the box.
    ''' </summary>
    Public Sub Report()
        Dim strExceptionText As String

        strExceptionText = ExceptionTypeToString(eExceptionType)
        VB.MsgBox((strExceptionText & ControlChars.NewLine), MsgBoxStyle.Exclamation, "63-Zero Software")
    End Sub
End Class
