' Runs a photometrics mode panel that calibrates the instrument to a blank and takes single or
' timed readings of absorbance, transmittance and wavelength. Each reading goes through
' Perform_Reading, which emits a header block when the sample counter is zero and then one data
' line, both through Add_To_Datalog. Add_To_Datalog echoes lines to txtData and, while logging is
' checked, also writes them to the chosen file. A failed file write sets booDataMissed, which the
' single-read and auto-sample-stop handlers turn into one DiscardedWrite report. PhotoModeBusy
' disables controls and raises StatusMessage around each instrument operation.
Option Explicit On 
Imports JH.CommBase
Imports System.Convert
Imports System.IO
Imports RTBExVB

Public Class clsPhotometricsControlClass

    ''' <summary>
    ''' Set to the current time whenever auto-sampling is toggled while its checkbox is enabled.
    ''' </summary>
    Private dtReference As Date
    ''' <summary>
    ''' Time of the last blank calibration, printed on the header's Date line.
    ''' </summary>
    Private dtCalibrated As Date
    ''' <summary>
    ''' Set by Add_To_Datalog when any log file write fails; callers clear it before a reading or
    ''' run and check it afterwards.
    ''' </summary>
    Private booDataMissed As Boolean
    Private booImReading As Boolean = False
    ''' <summary>
    ''' Starts at 1, so no header is written before the first calibration; calibration resets it to
    ''' 0, which makes the next reading print the header and be numbered 000.
    ''' </summary>
    Private intSampleNumber As Int32 = 1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdGotoWavelength_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' On success the timestamp and counter are reset; the catch must re-enable controls itself
    ''' because the success path's PhotoModeBusy("") was skipped.
    ''' </summary>
    Private Sub cmdCalToBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalToBlank.Click
        Try
            PhotoModeBusy("Calibrating to blank")
            cliInstrument.ZeroCal()
            dtCalibrated = Now
            intSampleNumber = 0
            PhotoModeBusy("")
        Catch cliMessage As clsMessaging
            cliMessage.Report()
            PhotoModeBusy("")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is cleared first so only write failures from this reading are reported, then thrown
    ''' to reuse the shared Report path.
    ''' </summary>
    Private Sub cmdSingleRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSingleRead.Click
        Try
            booDataMissed = False
            Perform_Reading()
            If booDataMissed Then
                Throw New clsMessaging(enudExceptionTypes.DiscardedWrite)
            End If
        Catch cliMessage As clsMessaging
            cliMessage.Report()
            PhotoModeBusy("")
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the file dialog leaves the name empty, so the box is unchecked again, which
    ''' re-enters this handler with Checked false and disables the filename controls.
    ''' </summary>
    Private Sub chkDataLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDataLog.CheckedChanged
        cmdBrowseToLogFile.Enabled = chkDataLog.Checked
        txtLogFilename.Enabled = chkDataLog.Checked
        If chkDataLog.Checked = True AndAlso txtLogFilename.Text = "" Then
            'if you want to do data logging and you dont have a current data file name
            'then display the select filename dialogue
            GetLogfileName()
            If txtLogFilename.Text = "" Then
                chkDataLog.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starting locks the other groups and raises ModeChangeEnable(False); stopping restores them
    ''' and reports a DiscardedWrite once if any write failed during the run.
    ''' </summary>
    Private Sub chkAutoSample_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSample.CheckedChanged

        Try
            If chkAutoSample.Enabled = True Then dtReference = Now()
            If chkAutoSample.Checked Then
                chkAutoSample.Text = "Stop"
                ' The sample rate is the number of timer ticks between readings, e.g. "5" gives a
                ' bar maximum of 5.
                pbAutoRead.Maximum = CInt(Val(txtSampleRate.Text))
                gbResults.Enabled = False
                gbControl.Enabled = False
                gbSampleTime.Enabled = False
                gbDataLogging.Enabled = False
                tlbTextWindowPrint.Enabled = False
                RaiseEvent ModeChangeEnable(False)
                booDataMissed = False
            Else
                chkAutoSample.Text = "Start"
                pbAutoRead.Value = pbAutoRead.Minimum
                gbResults.Enabled = True
                gbControl.Enabled = True
                gbSampleTime.Enabled = True
                gbDataLogging.Enabled = True
                tlbTextWindowPrint.Enabled = True
                RaiseEvent ModeChangeEnable(True)
                If booDataMissed Then Call New clsMessaging(enudExceptionTypes.DiscardedWrite).Report()
            End If
            ' The timer runs only while the box is checked, so stopping also halts automatic
            ' readings.
            tmrAutoRead.Enabled = chkAutoSample.Checked
        Catch cliMessage As clsMessaging
            cliMessage.Report()
        End Try
    End Sub

    Private Sub txtSampleRate_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSampleRate.Validated
        ' Static keeps the last validated text across calls, so the bar is reset only when the
        ' text actually changes.
        Static strSampleRate As String
        If strSampleRate <> txtSampleRate.Text Then
            ' Values below 1, including non-numeric text that Val turns into 0, are forced to "1".
            If CInt(Val(txtSampleRate.Text)) < 1 Then txtSampleRate.Text = "1"
            strSampleRate = txtSampleRate.Text
            pbAutoRead.Minimum = 1
            pbAutoRead.Value = 1
            pbAutoRead.Maximum = CInt(Val(txtSampleRate.Text))
        End If
    End Sub

    ''' <summary>
    ''' Ticks while offline are not counted. With a maximum of 5 the bar steps 1→2→3→4→5 over four
    ''' ticks, and the fifth tick resets it to 1 and takes a reading, so readings come every five
    ''' ticks.
    ''' </summary>
    Private Sub tmrAutoRead_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAutoRead.Tick
        If Not chkAutoSample.Checked Then Exit Sub
        If Not cliInstrument.proOnline Then Exit Sub
        If pbAutoRead.Value < pbAutoRead.Maximum Then
            pbAutoRead.Value = pbAutoRead.Value + 1
            Exit Sub
        End If
        pbAutoRead.Value = 1
        Perform_Reading()
    End Sub
    ''' <summary>
    ''' Header and data go out as one call each; the counter only increases here and is reset solely
    ''' by calibration.
    ''' </summary>
    Public Sub Perform_Reading()
        Dim strData, strText As String
        Dim strLeader As String

        'Perform a photometric reading
        If intSampleNumber = 0 Then
            'Print the header
            strLeader = "==========================================="
            strLeader = strLeader & vbCrLf
            strLeader = strLeader & cliInstrument.InstrumentModel() & " CALIBRATION DATA"
            strLeader = strLeader & vbCrLf
            strText = PadStringTo("@", 43, "Date:@" & Format(dtCalibrated, "dd/MM/yy HH:mm:ss"), False)
            strLeader = strLeader & strText
            strLeader = strLeader & vbCrLf
            strText = PadStringTo("@", 43, "Wavelength:@" & cliInstrument.Wavelength.asString & " nm", False)
            strLeader = strLeader & strText
            strLeader = strLeader & vbCrLf
            strText = PadStringTo(":", 43, cliRegistration.RegisteredTo(), True)
            strLeader = strLeader & strText
            strLeader = strLeader & vbCrLf
            strLeader = strLeader & "==========================================="
            strLeader = strLeader & vbCrLf
            strLeader = strLeader & "No.     Abs      %T    nm     Date     Time"
            strLeader = strLeader & vbCrLf
            Add_To_Datalog(strLeader)
        End If
        ' Sample 7 formats as "007"; strData starts as Nothing, which VB concatenates as an empty
        ' string.
        strData = strData & Format(intSampleNumber, "000") & "  "
        strData = strData & cliInstrument.Absorbance.asString & "  "
        strData = strData & cliInstrument.Transmittance.asString & "  "
        strData = strData & cliInstrument.Wavelength.asString & " "
        strData = strData & Format(Now, "dd/MM/yy HH:mm:ss")
        Add_To_Datalog(strData)
        intSampleNumber += 1
    End Sub
    ''' <summary>
    ''' cmdGoto is the only control registered with its final argument False.
    ''' </summary>
    Private Sub RegisterControlsToBeDisabled()
        cliControls.AddControl(txtGotoWavelength, False, True)
        cliControls.AddControl(cmdCalToBlank, False, True)
        cliControls.AddControl(cmdSingleRead, False, True)
        cliControls.AddControl(txtData, False, True)
        cliControls.AddControl(txtSampleRate, False, True)
        cliControls.AddControl(chkAutoSample, False, True)
        cliControls.AddControl(chkDataLog, False, True)
        cliControls.AddControl(cmdGoto, False, False)
    End Sub
    ''' <summary>
    ''' OverwritePrompt is off, so picking an existing file raises no prompt. Cancelling leaves the
    ''' current name untouched, and the dialog is disposed after it closes.
    ''' </summary>
    Private Sub GetLogfileName()
        Dim cliSaveLogfile As New SaveFileDialog

        cliSaveLogfile.Filter = "Text Files (*.txt)|*.txt"
        cliSaveLogfile.OverwritePrompt = False
        cliSaveLogfile.FileName = txtLogFilename.Text
        If cliSaveLogfile.ShowDialog = DialogResult.OK Then
            txtLogFilename.Text = cliSaveLogfile.FileName
        End If
        cliSaveLogfile.Dispose()
    End Sub
    ''' <summary>
    ''' Lines are split on CRLF, and empty, single-space and "OK" lines are skipped; the header's
    ''' trailing CRLF yields an empty last element that is dropped here.
    ''' </summary>
    Private Sub Add_To_Datalog(ByVal strText As String)
        Dim strLines() As String
        Dim intCounter As Int32
        Dim booWriteFailed As Boolean
        Dim strChar As String
        booWriteFailed = False
        Try
            strLines = Split(strText, vbCrLf)
            For intCounter = 0 To UBound(strLines)
                strChar = strLines(intCounter)
                If strChar <> "OK" AndAlso strChar <> " " AndAlso strChar <> "" Then
                    ' Declared inside the loop so each line starts with no error suffix.
                    Dim strError As String = ""
                    If chkDataLog.Checked Then
                        ' A failure on one line marks only that line on screen with " (File I/O
                        ' Error)" and writing continues with the remaining lines.
                        Try
                            WriteToLogFile(txtLogFilename.Text, strLines(intCounter), False)
                        Catch ex As clsMessaging
                            booWriteFailed = True
                            strError = " (File I/O Error)"
                        End Try
                    End If
                    txtData.Text += strLines(intCounter) & strError & vbCrLf
                End If
            Next
            If Len(txtData.Text) > 0 Then
                ' Moving the caret to the end and scrolling keeps the newest lines visible.
                txtData.SelectionStart = Len(txtData.Text)
                txtData.ScrollToCaret()
            End If
            ' This method only sets the flag and never clears it, so failures accumulate until a
            ' caller resets it.
            If booWriteFailed = True Then booDataMissed = True
            Exit Sub
        Catch ex As clsMessaging
            ex.Report()
            PhotoModeBusy("")
        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before RegisterControlsToBeDisabled because the registered
    ''' controls are created there.
    ''' </summary>
    Public Sub New(ByVal InstrumentInstance As Spectrophotometer)
        MyBase.New(InstrumentInstance)
        Me.InitializeComponent()
        PhotoModeBusy("Initialising control")
        RegisterControlsToBeDisabled()
        PhotoModeBusy("")
        cliInstrument.autoread = True
        LoadHelpFile(hlpPhoto)
    End Sub

    ''' <summary>
    ''' A non-empty message disables controls and an empty one re-enables them; the same text is
    ''' raised as StatusMessage, so "" also clears the status.
    ''' </summary>
    Private Sub PhotoModeBusy(Optional ByVal strMessage As String = "")
        Try
            If strMessage = "" Then EnableControls(True) Else EnableControls(False)
            RaiseEvent StatusMessage(strMessage)
        Catch cliException As clsMessaging
            Throw cliException
        End Try
    End Sub

    Private Sub tmrLiveReadings_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLiveReadings.Tick
        ' Shows "--" in all three labels while the instrument is offline instead of querying it.
        If Not cliInstrument.proOnline Then
            lblRealtimeAbs.Text = "--"
            lblRealtimePCT.text = "--"
            lblRealtimeNM.Text = "--"
        Else
            lblRealtimeAbs.Text = cliInstrument.Absorbance.asString
            lblRealtimePCT.Text = cliInstrument.Transmittance.asString
            lblRealtimeNM.Text = cliInstrument.Wavelength.asString
        End If
    End Sub

    Private Sub cmdBrowseToLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseToLogFile.Click
        GetLogfileName()
    End Sub

    Private Sub clsPhotometricsControlClass_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        tbcPhotometrics.Width = Me.Width
        tbcPhotometrics.Height = Me.height
    End Sub
    Private Sub tbpResults_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbpResults.Resize
        ' Fixed 16-pixel margins; 198 pixels of the tab page height are left for the controls
        ' above the data log.
        gbDataLogging.Width = tbpResults.Width - 16
        gbDataLog.Width = tbpResults.Width - 16
        gbDataLog.Height = tbpResults.Height - 198
    End Sub

    Private Sub gbDataLog_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gbDataLog.Resize
        txtData.Width = gbDataLog.Width - 16
        txtData.Height = gbDataLog.Height - 56
    End Sub

    Private Sub gbDataLogging_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gbDataLogging.Resize
        ' Keeps the browse button a fixed 136 pixels from the group's right edge.
        cmdBrowseToLogFile.Location = New Point(gbDataLogging.Width - 136, cmdBrowseToLogFile.Location.Y)
        txtLogFilename.Width = gbDataLogging.Width - 16
    End Sub

    Private Sub cmdGoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoto.Click
        Dim dblWavelength As Double

        ' An empty entry is ignored.
        If txtGotoWavelength.Text = "" Then
            Exit Sub
        End If

        dblWavelength = Val(txtGotoWavelength.Text)
        ' The entry is clamped to the instrument's range, so anything above maxValue becomes
        ' maxValue.
        If dblWavelength < cliInstrument.parWavelength.minValue Then dblWavelength = cliInstrument.parWavelength.minValue
        If dblWavelength > cliInstrument.parWavelength.maxValue Then dblWavelength = cliInstrument.parWavelength.maxValue
        ' Digit grouping is turned off so that Val can parse the text back, because Val stops at a
        ' group separator; the rounded text is the value actually sent.
        txtGotoWavelength.Text = FormatNumber(dblWavelength, cliInstrument.parWavelength.DecimalPlaces, , , TriState.False)
        Try
            PhotoModeBusy("Changing wavelength")
            cliInstrument.GotoWavelength(Val(txtGotoWavelength.Text))
            PhotoModeBusy("")
        Catch cliMessage As clsMessaging
            cliMessage.Report()
            PhotoModeBusy("")
        End Try
        ' The box is cleared whether or not the move succeeded.
        txtGotoWavelength.Text = ""
    End Sub

    Private Sub tlbTextWindowPrint_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbTextWindowPrint.ButtonClick
        Dim cliPrinter As TextPrint

        cliPrinter = New TextPrint
        cliPrinter.TextControlToPrint = txtData
        If e.Button Is tbbPrint Then
            cliPrinter.PrintMe("63-Zero Photometrics Mode", False)
        ElseIf e.Button Is tbbPrintPreview Then
            cliPrinter.PrintMe("63-Zero Photometrics Mode", True)
        ElseIf e.Button Is tbbCut Then
            ' Cut copies the log to the clipboard and then empties it; Copy leaves it in place.
            Clipboard.SetDataObject(txtData.Text, True)
            txtData.Text = ""
        ElseIf e.Button Is tbbCopy Then
            Clipboard.SetDataObject(txtData.Text, True)
        ElseIf e.Button Is tbbSave Then
            ' Saving offers "Photometrics.txt" as the default name.
            SaveTextBox(txtData, "Photometrics.txt")
        End If
    End Sub

#Region "Object Declarations"
    ''' <summary>
    ''' Supplies the registered-to line in the reading header.
    ''' </summary>
    Private cliRegistration As New clsRegistration
    ''' <summary>
    ''' Raised with False while auto-sampling runs and with True when it stops.
    ''' </summary>
    Public Event ModeChangeEnable(ByVal booEnabled As Boolean)
    ''' <summary>
    ''' Raised by PhotoModeBusy; an empty string means idle.
    ''' </summary>
    Public Event StatusMessage(ByVal strMessage As String)
#End Region

End Class
