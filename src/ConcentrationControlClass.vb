''' <summary>
''' A WinForms user control that runs a spectrophotometer in concentration mode. It calibrates
''' against a blank or a standard, takes single or timed readings, and appends formatted lines to an
''' on-screen log and, optionally, a log file. Method fields are bound to named keys in
''' cliMethodFile for saving and loading, and cmdUpdateInstrument sends wavelength and factor to the
''' instrument. intSampleNumber and booDataMissed link the calibration, reading and logging methods:
''' a calibration sets the sample number to 0, so the next Perform_Reading writes a header first.
''' Conc_Mode_Busy is the single point that disables or re-enables the registered controls and
''' raises StatusMessage.
''' </summary>
Public Class ConcentrationControlClass
    Inherits clsCommonControl

    Dim dtReference As Date

    ''' <summary>
    ''' Method parameters are saved and loaded through this object under the "concentration_method"
    ''' name, using the control-to-key bindings made in SetParamStructure.
    ''' </summary>
    Dim cliMethodFile As New clsMethodFile("concentration_method")

    Dim booImReading As Boolean = False

    ''' <summary>
    ''' Set by Add_To_Datalog when any line fails to reach the log file. A single read checks it
    ''' right after the call, while auto-sampling checks it only when sampling stops, so one failure
    ''' during a run is reported once.
    ''' </summary>
    Dim booDataMissed As Boolean

    ''' <summary>
    ''' Starts at 1, so no header is written until a calibration sets this to 0. The reading that
    ''' follows then prints a header and is numbered 000.
    ''' </summary>
    Dim intSampleNumber As Integer = 1

    ''' <summary>
    ''' Time of the last blank or standard calibration, printed on the Date line of the next header.
    ''' </summary>
    Dim dtCalibrated As Date

    Private cliRegistration As New clsRegistration

    Public Event StatusMessage(ByVal strMessage As String)

    Public Event ModeChangeEnable(ByVal booEnabled As Boolean)

    Private Sub cmdBrowseToLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseToLogFile.Click
        Try
            GetLogfileName()
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub cmdSaveMethod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveMethod.Click
        Try
            cliMethodFile.SaveMethodFile(txtMethodName.Text)
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub cmdOpenMethod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenMethod.Click
        Try
            ' Only a successful load validates the fields. It then highlights the update button,
            ' because loaded wavelength and factor reach the instrument only through
            ' cmdUpdateInstrument_Click.
            If cliMethodFile.LoadMethodFile(rtbNotes) Then
                ValidateMethodParameters()
                MakeMeNoticeable(cmdUpdateInstrument, True)
            End If
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub cmdConCalToBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConCalToBlank.Click
        Try
            Conc_Mode_Busy("Calibrating to blank")
            cliInstrument.ZeroCal()
            ' Zeroing the count makes the next Perform_Reading start a new header block stamped
            ' with dtCalibrated.
            intSampleNumber = 0
            dtCalibrated = Now
            Conc_Mode_Busy()
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub cmdConCalToStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConCalToStandard.Click
        Try
            Conc_Mode_Busy("Calibrating to standard")
            Dim dblAbsorbance As Double = cliInstrument.Absorbance.AsDouble
            ' Factor is standard over measured absorbance: a 2.000 standard read at 0.500
            ' absorbance gives 4.0, shown as "4.000". A negative absorbance gives a negative
            ' factor, which is clamped to 0 below, and a zero absorbance with a positive standard
            ' gives infinity, which is clamped to 9999.
            Dim dblFactor As Double = CDbl(txtStandard.Text) / dblAbsorbance
            If dblFactor < 0 Then
                dblFactor = 0
            End If
            If dblFactor > 9999 Then
                dblFactor = 9999
            End If
            ' The instrument returns the factor it actually applied, and that value, not the
            ' computed one, is displayed.
            dblFactor = cliInstrument.SetFactor(dblFactor)
            txtFactor.Text = Format(dblFactor, "0.000")
            intSampleNumber = 0
            dtCalibrated = Now
            Conc_Mode_Busy()
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub cmdSingleRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSingleRead.Click

        Try
            booDataMissed = False
            Perform_Reading()
            ' Add_To_Datalog swallows file write errors and only raises this flag, so the failure
            ' is turned into a reported exception here after the line has already been shown on
            ' screen.
            If booDataMissed Then
                Throw New clsMessaging(enudExceptionTypes.DiscardedWrite)
            End If
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub chkConDataLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConDataLog.CheckedChanged
        cmdBrowseToLogFile.Enabled = chkConDataLog.Checked
        txtLogFilename.Enabled = chkConDataLog.Checked
        If chkConDataLog.Checked Then
            ' A name is asked for only when none is set yet. If the dialog is cancelled,
            ' unchecking the box re-enters this handler and disables the filename controls again.
            If txtLogFilename.Text = "" Then
                GetLogfileName()
                If txtLogFilename.Text = "" Then
                    chkConDataLog.Checked = False '* If the user decides not to use a logfile
                End If
            End If
        End If
    End Sub

    Private Sub tmrConAutoRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkAutoSample.Checked Then
            If pbAutoRead.Value >= pbAutoRead.Maximum Then
                pbAutoRead.Value = 1
                Perform_Reading()
            Else
                pbAutoRead.Value += 1
            End If
        End If
    End Sub

    Private Sub Add_To_Datalog(ByVal strText As String)

        Dim booWriteFailed As Boolean = False
        Try
            ' Input may hold several CRLF-separated lines, as with the header. Lines that are
            ' empty, a single space or "OK" are skipped.
            Dim strLines() As String = Split(strText, vbCrLf)
            Dim X As Integer
            For X = 0 To UBound(strLines)
                Dim strLine As String = strLines(X)
                If strLine <> "OK" AndAlso strLine <> " " AndAlso strLine <> "" Then
                    Dim strError As String = ""
                    If chkConDataLog.Checked Then
                        Try
                            ' A failed write does not stop the loop. The line is still shown on
                            ' screen with " (File I/O Error)" appended, and booDataMissed is
                            ' raised after the loop.
                            WriteToLogFile(txtLogFilename.Text, strLines(X), False)
                        Catch myError As clsMessaging
                            booWriteFailed = True
                            strError = " (File I/O Error)"
                        End Try
                    End If
                    txtConData.Text = txtConData.Text & strLines(X) & strError & vbCrLf
                End If
            Next X

            ' Moves the caret to the end and scrolls, so the newest line is always visible.
            If Len(txtConData.Text) > 0 Then
                txtConData.SelectionStart = Len(txtConData.Text)
                txtConData.ScrollToCaret()
            End If
            If booWriteFailed Then
                booDataMissed = True
            End If
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try


    End Sub

    Public Sub Perform_Reading()
        ' A count of 0 only occurs right after a calibration, so the header is written once per
        ' calibration, ahead of reading 000.
        If intSampleNumber = 0 Then
            Dim strHeader As String = "================================================" & vbCrLf
            strHeader &= cliInstrument.InstrumentModel & " CALIBRATION DATA" & vbCrLf
            ' Each label/value pair is built with "@" as the marker and 48 as the width, which
            ' matches the 48-character "=" rule lines around the block.
            Dim strPadded As String = PadStringTo("@", 48, "Method ID:@" & txtMethodID.Text, False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo("@", 48, "Name:@" & txtMethodName.Text, False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo("@", 48, "Date:@" & Format$(dtCalibrated, "dd/MM/yy HH:mm:ss"), False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo("@", 48, "Wavelength:@" & cliInstrument.Wavelength.asString & " nm", False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo("@", 48, "Factor:@" & txtFactor.Text, False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo("@", 48, "Standard:@" & txtStandard.Text, False)
            strHeader &= strPadded & vbCrLf
            strPadded = PadStringTo(":", 48, cliRegistration.RegisteredTo, True)    '* This line is designed to overwrite but fail to remove the crucial
            strHeader &= strPadded & vbCrLf                                         '* ":" character from the logfile if the software is shopplifted
            strHeader &= "================================================" & vbCrLf
            strHeader &= "No.     Abs      Conc     nm     Date     Time" & vbCrLf
            Add_To_Datalog(strHeader)
        End If
        Dim strLine As String
        ' Each row is the sample number padded to three digits, absorbance, concentration, the
        ' unit text fitted to exactly six characters, wavelength and a timestamp. The column
        ' titles in the header line up with this order.
        strLine = strLine & Format(intSampleNumber, "000") & "  "
        strLine = strLine & cliInstrument.Absorbance.asString & "  "
        strLine = strLine & cliInstrument.Concentration.asString & " " & Strings.Left(cmbUnits.Text & "      ", 6)
        strLine = strLine & cliInstrument.Wavelength.asString & " "
        strLine = strLine & Format$(Now, "dd/MM/yy HH:mm:ss")
        Add_To_Datalog(strLine)
        ' Incremented after logging, so the rows that follow calibration are numbered 000, 001,
        ' 002 and so on.
        intSampleNumber += 1
    End Sub

    Private Sub RegisterControlsToBeDisabled()

        ' The two Boolean arguments vary by control: method fields pass True, True; readings,
        ' calibration and logging controls pass False, True; cmdUpdateInstrument alone passes
        ' False, False.
        With cliControls
            .AddControl(cmdConCalToBlank, False, True)
            .AddControl(cmdConCalToStandard, False, True)
            .AddControl(cmdSingleRead, False, True)
            .AddControl(txtConData, False, True)
            .AddControl(txtSampleRate, False, True)
            .AddControl(chkAutoSample, False, True)
            .AddControl(txtMethodID, True, True)
            .AddControl(txtMethodName, True, True)
            .AddControl(txtWavelength, True, True)
            .AddControl(txtStandard, True, True)
            .AddControl(txtFactor, True, True)
            .AddControl(cmbUnits, True, True)
            .AddControl(cmbResolution, True, True)
            .AddControl(cmdOpenMethod, True, True)
            .AddControl(cmdSaveMethod, True, True)
            .AddControl(chkConDataLog, False, True)
            .AddControl(rtbNotes, True, True)
            .AddControl(cmdUpdateInstrument, False, False)

        End With


    End Sub

    Private Sub GetLogfileName()
        Dim dlgLogFile As New SaveFileDialog
        dlgLogFile.Filter = "Text Files (*.txt)|*.txt"
        ' The dialog starts from the current filename. Picking an existing file raises no
        ' overwrite warning, and a cancel leaves txtLogFilename unchanged.
        dlgLogFile.OverwritePrompt = False
        dlgLogFile.FileName = txtLogFilename.Text
        If dlgLogFile.ShowDialog = DialogResult.OK Then
            txtLogFilename.Text = dlgLogFile.FileName
        End If
        dlgLogFile.Dispose()
    End Sub

    ''' <summary>
    ''' Differs from Add_To_Datalog on a write failure. It unchecks data logging first, then throws
    ''' an eFileWriteError whose message adds the logging notice. The outer Catch reports that error
    ''' and ends processing of any remaining lines.
    ''' </summary>
    Private Sub Concentration_Add_To_Datalog(ByVal strText As String)
        Try
            Dim intOffset As Integer
            Dim strLines() As String = Split(strText, vbCrLf)
            For intOffset = 0 To UBound(strLines)
                Dim strLine As String = strLines(intOffset)
                If strLine <> "OK" AndAlso strLine <> " " AndAlso strLine <> "" Then
                    txtConData.Text = txtConData.Text & strLines(intOffset) & vbCrLf
                    If chkConDataLog.Checked Then
                        Try
                            WriteToLogFile(txtLogFilename.Text, strLines(intOffset), False)
                        Catch myError As clsMessaging
                            chkConDataLog.Checked = False
                            Throw New clsMessaging(enudExceptionTypes.eFileWriteError, myError.Message & vbCrLf & "Data logging will be disabled")
                        End Try
                    End If
                End If
            Next intOffset

            If Len(txtConData.Text) > 0 Then
                txtConData.SelectionStart = Len(txtConData.Text)
                txtConData.ScrollToCaret()
            End If
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try

    End Sub

    ''' <summary>
    ''' Binds each method field to the key it is stored under, so that cliMethodFile can save and
    ''' load these controls.
    ''' </summary>
    Private Sub SetParamStructure()

        cliMethodFile.AddParameter(txtMethodID, "method_id")
        cliMethodFile.AddParameter(txtMethodName, "method_name")

        cliMethodFile.AddParameter(txtWavelength, "wavelength")
        cliMethodFile.AddParameter(txtStandard, "standard")
        cliMethodFile.AddParameter(txtFactor, "factor")
        cliMethodFile.AddParameter(cmbUnits, "units")
        cliMethodFile.AddParameter(rtbNotes, "notes")
        cliMethodFile.AddParameter(cmbResolution, "resolution")

    End Sub

    ''' <summary>
    ''' The base constructor receives the instrument before InitializeComponent builds the controls.
    ''' Registration and parameter binding then run while a busy message is shown, and the final
    ''' Conc_Mode_Busy call re-enables the controls.
    ''' </summary>
    Public Sub New(ByVal InstrumentInstance As Spectrophotometer)
        '** Designer initialisation
        MyBase.New(InstrumentInstance)
        InitializeComponent()

        Conc_Mode_Busy("Initialising control")
        RegisterControlsToBeDisabled()

        SetParamStructure()
        Conc_Mode_Busy()
        cliInstrument.autoread = True

        LoadHelpFile(hlpConc)

    End Sub

    ''' <summary>
    ''' An empty message means idle, so all registered controls are enabled. Any other text disables
    ''' them. StatusMessage is raised in both cases with the same text.
    ''' </summary>
    Private Sub Conc_Mode_Busy(Optional ByVal strMessage As String = "")
        Try
            If strMessage = "" Then
                EnableControls(True)
            Else
                EnableControls(False)
            End If
            RaiseEvent StatusMessage(strMessage)
        Catch myError As clsMessaging
            Throw myError
        End Try
    End Sub

    Private Sub chkAutoSample_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSample.CheckedChanged
        Try
            ' dtReference is stamped only when the checkbox itself is enabled at the moment it
            ' changes.
            If chkAutoSample.Enabled Then
                dtReference = Now
            End If
            If chkAutoSample.Checked Then
                chkAutoSample.Text = "&Stop"
                ' The sample rate becomes the progress bar's upper limit, so the bar counts timer
                ' ticks between readings.
                pbAutoRead.Maximum = Val(txtSampleRate.Text)
                gbResults.Enabled = False
                gbControl.Enabled = False
                gbSampleTime.Enabled = False
                gbMethodSettings.Enabled = False
                gbNotes.Enabled = False
                ' Cleared at the start of each run, so the report at stop covers only write
                ' failures from this run.
                booDataMissed = False
                gbDataLogging.Enabled = False
                tlbTextWindowPrint.Enabled = False
                RaiseEvent ModeChangeEnable(False)
            Else
                chkAutoSample.Text = "&Start"
                pbAutoRead.Value = pbAutoRead.Minimum
                gbResults.Enabled = True
                gbControl.Enabled = True
                gbSampleTime.Enabled = True
                gbMethodSettings.Enabled = True
                gbNotes.Enabled = True
                gbDataLogging.Enabled = True
                tlbTextWindowPrint.Enabled = True
                If booDataMissed Then
                    ' Reported here rather than thrown, so the tabs and the timer below are still
                    ' restored.
                    Call New clsMessaging(enudExceptionTypes.DiscardedWrite).Report()
                End If
                RaiseEvent ModeChangeEnable(True)
            End If
            ' The timer follows the checkbox in both directions, so unchecking, whether by the
            ' user or by the offline check in tmrAutoRead_Tick, stops further readings.
            tmrAutoRead.Enabled = chkAutoSample.Checked
        Catch myError As clsMessaging
            myError.Report()
        End Try
    End Sub

    Private Sub tmrAutoRead_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAutoRead.Tick
        If chkAutoSample.Checked Then
            If Not cliInstrument.proOnline Then
                ' Unchecking runs the stop path of chkAutoSample_CheckedChanged, which restores
                ' the disabled groups.
                chkAutoSample.Checked = False
            Else
                ' With a maximum of 5, the bar steps from 1 to 5 over the ticks, and the tick that
                ' finds it at 5 takes a reading and resets it to 1, giving one reading every 5
                ' ticks.
                If pbAutoRead.Value >= pbAutoRead.Maximum Then
                    pbAutoRead.Value = 1
                    Perform_Reading()
                Else
                    pbAutoRead.Value += 1
                End If
            End If
        End If
    End Sub

    Private Sub ConcentrationControlClass_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        tbcConcentration.Width = Me.Width
        tbcConcentration.Height = Me.Height
    End Sub

    Private Sub tbpResults_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbpResults.Resize
        ' The 16-pixel offset leaves a margin on each side, so on a 500-pixel tab both groups
        ' become 484 pixels wide. The log group keeps 198 pixels of height free above it.
        gbDataLogging.Width = tbpResults.Width - 16
        gbDataLog.Width = tbpResults.Width - 16
        gbDataLog.Height = tbpResults.Height - 198
    End Sub
    Private Sub gbDataLogging_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbDataLogging.Resize
        txtLogFilename.Width = gbDataLogging.Width - 16
        ' The browse button stays anchored 136 pixels from the group's right edge, and only its X
        ' position changes.
        cmdBrowseToLogFile.Location = New Point(gbDataLogging.Width - 136, cmdBrowseToLogFile.Location.Y)
    End Sub

    Private Sub gbDataLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbDataLog.Resize
        ' The text box keeps a fixed 16-pixel width margin and 56-pixel height margin inside its
        ' group. The notes box below uses the same offsets.
        txtConData.Width = gbDataLog.Width - 16
        txtConData.Height = gbDataLog.Height - 56
    End Sub

    Private Sub tbpMethod_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbpMethod.Resize
        ' Notes are given the tab height minus 222 pixels, which leaves room for the method fields
        ' above them.
        gbNotes.Width = tbpMethod.Width - 16
        gbNotes.Height = tbpMethod.Height - 222
    End Sub

    Private Sub gbNotes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbNotes.Resize
        rtbNotes.Width = gbNotes.Width - 16
        rtbNotes.Height = gbNotes.Height - 56
    End Sub

    Private Sub tbpHelp_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' When the instrument is offline, the three readouts show "--". The units label is refreshed
    ''' either way.
    ''' </summary>
    Private Sub tmrLiveReadings_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLiveReadings.Tick
        If Not cliInstrument.proOnline Then
            lblConcentration.Text = "--"
            lblAbsorbance.Text = "--"
            lblWavelength.Text = "--"
        Else
            ' The selected index of cmbResolution is passed straight in as intDecimals, so the
            ' order of the list items is what sets that value.
            cliInstrument.Concentration.intDecimals = cmbResolution.SelectedIndex
            lblConcentration.Text = cliInstrument.Concentration.asString
            lblAbsorbance.Text = cliInstrument.Absorbance.asString
            lblWavelength.Text = cliInstrument.Wavelength.asString
        End If
        lblUnits.Text = cmbUnits.Text

    End Sub

    Private Sub MethodField_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbUnits.KeyDown, _
        txtWavelength.KeyDown, _
        txtStandard.KeyDown, txtFactor.KeyDown, _
        txtMethodName.KeyDown, txtMethodID.KeyDown

        ' Enter moves focus to the next field, which also raises the Validated handlers that clamp
        ' values and highlight the update button.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send(vbTab)
        End If
    End Sub

    Private Sub tbcConcentration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcConcentration.SelectedIndexChanged
    End Sub

    Public Sub ValidateMethodParameters()
        ' Each value goes through RangeCheck with its bounds and display format: ID 0 to 999,
        ' standard 0 to 999.999, factor 0 to 9999.999. The name is limited to 32 characters
        ' through LengthCheck.
        txtMethodID.Text = RangeCheck(0, 999, "0", txtMethodID.Text)
        txtMethodName.Text = LengthCheck(txtMethodName.Text, 32)
        txtStandard.Text = RangeCheck(0, 999.999, "0.000", txtStandard.Text)
        txtFactor.Text = RangeCheck(0, 9999.999, "0.000", txtFactor.Text)
    End Sub

    Private Sub cmdUpdateInstrument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateInstrument.Click
        Try
            ' Fields are clamped before any value is sent to the instrument.
            ValidateMethodParameters()
            Conc_Mode_Busy("Updating Instrument")
            Dim dblReturned As Double = cliInstrument.GotoWavelength(Val(txtWavelength.Text))
            ' Shows the wavelength the instrument reports back, formatted as a whole number,
            ' rather than the requested value.
            txtWavelength.Text = Format$(dblReturned, "0")
            ' Pauses half a second on the UI thread between the wavelength move and the factor
            ' command.
            Threading.Thread.Sleep(500)
            dblReturned = cliInstrument.SetFactor(Val(txtFactor.Text))
            txtFactor.Text = Format$(dblReturned, "0.000")
            ' The highlight is cleared only after both commands succeed. If either throws, the
            ' button stays highlighted.
            MakeMeNoticeable(cmdUpdateInstrument, False)
            Conc_Mode_Busy()
        Catch myError As clsMessaging
            myError.Report()
            Conc_Mode_Busy()
        End Try
    End Sub

    Private Sub txtWavelength_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWavelength.Validated
        ' Editing the wavelength only highlights the update button, because it reaches the
        ' instrument only through cmdUpdateInstrument_Click.
        MakeMeNoticeable(cmdUpdateInstrument, True)
    End Sub

    Private Sub txtFactor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFactor.Validated
        ValidateMethodParameters()
        MakeMeNoticeable(cmdUpdateInstrument, True)
    End Sub
    Private Sub tlbTextWindowPrint_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbTextWindowPrint.ButtonClick

        Dim cliText As New TextPrint
        cliText.TextControlToPrint = txtConData
        If e.Button Is tbbPrint Then
            cliText.PrintMe("63-Zero Concentration Mode", False)
        ElseIf e.Button Is tbbPrintPreview Then
            cliText.PrintMe("63-Zero Concentration Mode", True)
        ElseIf e.Button Is tbbCut Then
            ' Cut copies the whole log text to the clipboard, with the True flag keeping it there
            ' after the program exits, and then empties the on-screen log.
            Clipboard.SetDataObject(txtConData.Text, True)
            txtConData.Text = ""
        ElseIf e.Button Is tbbCopy Then
            Clipboard.SetDataObject(txtConData.Text, True)
        ElseIf e.Button Is tbbSave Then
            ' The log is saved with "Photometrics.txt" passed as the file name.
            SaveTextBox(txtConData, "Photometrics.txt")
        End If
    End Sub

    Private Sub tlbNotes_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbNotes.ButtonClick

        Dim cliText As New RichTextPrint
        cliText.richTextBoxEx1 = rtbNotes
        If e.Button Is tbbNotesPrintPreview Then
            cliText.PrintMe("63-Zero Concentration Method", True)
        ElseIf e.Button Is tbbNotesPrint Then
            cliText.PrintMe("63-Zero Concentration Method", False)
        End If
    End Sub

    Private Sub txtStandard_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStandard.Validated
        ValidateMethodParameters()
    End Sub


    Private Sub txtMethodID_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMethodID.Validated
        ValidateMethodParameters()
    End Sub

    Private Sub txtSampleRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSampleRate.Validated
        ' The last accepted text is kept across calls, so leaving the field without a change does
        ' not reset the progress bar.
        Static lastSampleRateValue As String
        If lastSampleRateValue <> txtSampleRate.Text Then
            ' Val turns non-numeric text into 0, so "abc", "0" or "-3" all become "1", which keeps
            ' the progress bar maximum at 1 or more.
            If CInt(Val(txtSampleRate.Text)) < 1 Then
                txtSampleRate.Text = "1"
            End If
            lastSampleRateValue = txtSampleRate.Text
            pbAutoRead.Minimum = 1
            ' The count restarts at 1, so the next reading comes a full interval after the rate
            ' changes.
            pbAutoRead.Value = 1
            pbAutoRead.Maximum = Val(txtSampleRate.Text)
        End If
    End Sub
End Class
