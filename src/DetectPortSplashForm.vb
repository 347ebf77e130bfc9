' Scans the PC for an attached instrument as soon as the form is constructed, then shows a
' registration panel chosen by the registration status. The form records the user's final choice
' in enuState and disposes itself. The OK button's caption carries the outcome: Detect and
' cmdReg_Click set it to Ok, Exit or Offline, and cmdOK_Click maps that text back to a state.
' Retry and Detect run the scan again. The instrumentID and Port properties forward DetInst's
' results so they can be read along with enuState.
Option Strict Off
Option Explicit On 
Imports JH.CommBase

Public Class DetectPortSplashForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every Detect call and by the instrumentID and Port properties, which read it after
    ''' Detect's Finally block has closed it.
    ''' </summary>
    Private DetInst As New DetectInstrument

    Private strButtonPressed As String
    ''' <summary>
    ''' Starts as Searching and changes only in cmdOK_Click. If the caption matches none of its
    ''' three strings, the state stays as it was.
    ''' </summary>
    Public enuState As enudDetectState
    ''' <summary>
    ''' Detect creates this on both the found and not-found paths, so cmdReg_Click has an object to
    ''' call RegisterMe on after any scan.
    ''' </summary>
    Private cliRegStatus As clsRegistration
    Private encEncryption As New Encrypt63Zero

    Public intSerialNumber As Integer

    Enum enudDetectState
        Searching
        Ok
        Quit
        Offline
    End Enum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.StartPosition = FormStartPosition.CenterScreen
        ' Stays Searching until a caption-mapped button press replaces it.
        enuState = enudDetectState.Searching

        ' Hidden until a scan finds an instrument. Detect then shows or hides it.
        gbRegistration.Visible = False
        ' Show raises the Load event, which sets the icon, before the scan starts. The waiting
        ' message is therefore on screen while Detect blocks, and the constructor does not return
        ' until the scan is finished.
        Me.Show()
        Detect()
    End Sub

    Public Sub Detect()
        Try
            Me.lblInfo.Text = "Please wait while your PC is scanned to see if any instruments are attached..."
            ' The paired MyDoevents and Refresh calls repaint the new text and cursor before
            ' DetectPort begins its blocking scan.
            MyDoevents()
            Refresh()
            ' Both buttons are off during the scan. Each branch below re-enables only the ones it
            ' needs.
            Me.cmdOK.Enabled = False
            Me.cmdRetry.Enabled = False

            Me.Cursor = Cursors.WaitCursor
            MyDoevents()
            Refresh()

            ' A True result means an instrument was found. Its InstrumentID and Port fill the
            ' message on the next lines.
            If DetInst.DetectPort Then
                cliRegStatus = New clsRegistration()
                Me.lblInfo.Text = "Found: " & DetInst.InstrumentID & " on " & DetInst.Port

                ' A status not listed here changes no registration controls. The demo and expired
                ' cases differ mainly in the first line of text and in whether OK reads Ok or
                ' Exit.
                Select Case cliRegStatus.RegistrationStatus

                    Case clsRegistration.enudRegistrationStatus.WithinDemoPeriod
                        lblRegText.Text = "You are on day " & cliRegStatus.intDaysOfDemo & " of your 30 day demo period."
                        lblRegText.Visible = True
                        lblRegText2.Text = _
                         "To register your software, please follow the link below or consult your dealer."
                        lblRegText2.Visible = True
                        lblRegText3.Text = _
                        "If you have already obtained your registration code, please enter it in the box below and click Register."
                        lblRegText3.Visible = True
                        txtRegisteredName.Visible = True
                        lblRegisteredName.Visible = True
                        lblRegistrationCode.Visible = True
                        femRegCode.Visible = True
                        cmdReg.Visible = True
                        ' The caption must match the literal in cmdOK_Click exactly, including the
                        ' ampersand, or the press will not set a state.
                        cmdOK.Text = "&Ok"
                        cmdOK.Enabled = True
                        cmdRetry.Visible = False

                    Case clsRegistration.enudRegistrationStatus.DemoPeriodExpired
                        lblRegText.Text = _
                        "Your 30 day demonstration period has expired. You will need to register this software to continue using it."
                        lblRegText.Visible = True
                        lblRegText2.Text = _
                        "To register your software, please follow the link below or consult your dealer."
                        lblRegText2.Visible = True
                        lblRegText3.Text = _
                        "If you have already obtained your registration code, please enter it in the box below and click Register."
                        lblRegText3.Visible = True
                        femRegCode.Visible = True
                        cmdReg.Visible = True
                        txtRegisteredName.Visible = True
                        lblRegisteredName.Visible = True
                        lblRegistrationCode.Visible = True
                        ' "&Exit" maps to Quit in cmdOK_Click, so the only ways on are registering
                        ' or leaving.
                        cmdOK.Text = "&Exit"
                        cmdOK.Enabled = True
                        cmdRetry.Visible = False

                    Case clsRegistration.enudRegistrationStatus.InstrumentRegistered
                        lblRegText.Text = cliRegStatus.RegisteredTo
                        lblRegText.Visible = True
                        lblRegText2.Text = _
                            "Please visit the website for more information regarding your software."
                        lblRegText2.Visible = True
                        ' The link's text doubles as the address that lblRegLink_LinkClicked
                        ' opens.
                        lblRegLink.Text = "http://www.syrono.com/software"
                        lblRegText3.Visible = False
                        femRegCode.Visible = False
                        cmdReg.Visible = False
                        txtRegisteredName.Visible = False
                        lblRegisteredName.Visible = False
                        lblRegistrationCode.Visible = False
                        cmdOK.Text = "&Ok"
                        cmdOK.Enabled = True
                        cmdRetry.Visible = False

                    Case clsRegistration.enudRegistrationStatus.DateAdjustedIncorrectly
                        lblRegText.Text = _
                        "The system date has been modified since the software was last used. The 30 day demonstration period has now expired."
                        lblRegText.Visible = True
                        lblRegText2.Text = _
                        "To register your software, please follow the link below or consult your dealer."
                        lblRegText2.Visible = True
                        lblRegText3.Text = _
                        "If you have already obtained your registration code, please enter it in the box below and click Register."
                        lblRegText3.Visible = True
                        femRegCode.Visible = True
                        cmdReg.Visible = True
                        txtRegisteredName.Visible = True
                        lblRegisteredName.Visible = True
                        lblRegistrationCode.Visible = True
                        cmdOK.Text = "&Exit"
                        cmdOK.Enabled = True
                        cmdRetry.Visible = False

                End Select
                gbRegistration.Visible = True
                Me.Cursor = Cursors.Default
                MyDoevents()
                Refresh()
            Else 'Not found
                ' The registration panel stays hidden here, so its Register button cannot be
                ' reached while nothing is detected.
                cliRegStatus = New clsRegistration()
                Me.Cursor = Cursors.Default
                Me.lblInfo.Text = "Instrument not found. Please attempt to Detect again or use the software in offline mode."
                gbRegistration.Visible = False
                ' Relabelled Retry. Clicking it runs Detect again through cmdRetry_Click.
                cmdRetry.Text = "&Detect"
                cmdRetry.Enabled = True
                cmdOK.Text = "&Offline"
                cmdOK.Enabled = True
            End If

        Catch e As clsMessaging
            ' Other exception types are not caught and also propagate. Either way, Finally closes
            ' DetInst.
            Throw e
        Finally
            ' Runs on the found, not-found and error paths alike, so each scan leaves DetInst
            ' closed.
            DetInst.Close()
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim strCaption As String

        ' The visible caption is the only input. For example, "&Offline", set when no instrument
        ' is found, yields the Offline state.
        strCaption = cmdOK.Text
        If strCaption = "&Offline" Then
            enuState = enudDetectState.Offline
        ElseIf strCaption = "&Ok" Then
            enuState = enudDetectState.Ok
        ElseIf strCaption = "&Exit" Then
            enuState = enudDetectState.Quit
        End If

        ' Disposes the form whichever caption was shown.
        Me.Dispose()
    End Sub
    Private Sub cmdRetry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRetry.Click
        ' Repeats the full scan: it disables the buttons, rebuilds cliRegStatus and resets the
        ' captions.
        Detect()
    End Sub

    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click
        Dim encCode As Int64
        Dim strEncCode As String

        ' Dashes are removed before parsing, so "1234-5678" becomes "12345678". Val reads leading
        ' digits only, so "12A4" gives 12. Its Double result is converted implicitly to Int64
        ' because Option Strict is Off.
        strEncCode = femRegCode.Text.Replace("-", "")
        encCode = Val(strEncCode)

        ' The code is checked together with the entered name. On success the name is stored, and
        ' the panel switches to the same layout as the InstrumentRegistered case in Detect.
        If encEncryption.ValidCode(encCode, txtRegisteredName.Text) Then
            cliRegStatus.RegisterMe(txtRegisteredName.Text)
            lblRegText.Text = cliRegStatus.RegisteredTo
            lblRegText.Visible = True
            lblRegText2.Text = _
                "Please visit the website for more information regarding your software."
            lblRegText2.Visible = True
            lblRegLink.Text = "http://www.syrono.com/software"
            lblRegText3.Visible = False
            femRegCode.Visible = False
            txtRegisteredName.Visible = False
            lblRegisteredName.Visible = False
            lblRegistrationCode.Visible = False
            cmdReg.Visible = False
            cmdOK.Text = "&Ok"
            cmdOK.Enabled = True
            cmdRetry.Visible = False
            gbRegistration.Visible = True
        Else
            ' The fields are left as they were so the user can correct the name or code and try
            ' again.
            MsgBox("Invalid code or username")
        End If
    End Sub

    Private Sub lblRegLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRegLink.LinkClicked
        ' Process.Start with an address opens it in the system's default handler.
        System.Diagnostics.Process.Start(lblRegLink.Text)
    End Sub

    Public ReadOnly Property instrumentID() As String
        Get
            ' Reads the value DetInst holds from the most recent scan.
            instrumentID = DetInst.InstrumentID
        End Get
    End Property

    Public ReadOnly Property Port() As String
        Get
            Port = DetInst.Port
        End Get
    End Property

    Private Sub DetectPortSplashForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asmAssembly As Reflection.Assembly

        ' The icon is loaded by manifest resource name from the assembly that contains MainForm.
        asmAssembly = Reflection.Assembly.GetAssembly(GetType(MainForm))
        Me.Icon = New System.Drawing.Icon(asmAssembly.GetManifestResourceStream("namSyrono.63Zero.ico"))

        'Load Help File
        LoadHelpFile(hlpDetect)
    End Sub
End Class
