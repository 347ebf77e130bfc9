Option Explicit On
''' <summary>
''' Main window. It owns the instrument chosen from the splash result, hosts the photometrics and
''' concentration controls, and passes their status and mode-change events to the status bar and
''' tabs.
''' </summary>
Public Class MainForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Main instrument object... it may contain all forms of instrument
    Private WithEvents cliInstrument As Spectrophotometer

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Pop up splash screenthat detects ports and instruments
        Dim frmSplash As DetectPortSplashForm = New DetectPortSplashForm
        ' This loop holds up Load until the splash leaves the Searching state. Each pass calls
        ' MyDoevents so the splash can keep working in the meantime.
        Do While frmSplash.enuState = DetectPortSplashForm.enudDetectState.Searching
            MyDoevents()
        Loop

        'Quit if user chooses
        If frmSplash.enuState = DetectPortSplashForm.enudDetectState.Quit Then
            ' Exit straight away so nothing else runs on the disposed form. cliInstrument is still
            ' Nothing here, so the Close call in Dispose is skipped.
            Me.Dispose()
            Exit Sub
        End If

        'Grab resources from this assembly
        Dim objAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(MainForm))

        'Load icon
        Me.Icon = New Icon(objAssembly.GetManifestResourceStream( _
                                                        "namSyrono.63Zero.ico"))

        'Set title of form
        Me.Text = "63-Zero Software"

        'Load logo from name space
        pbLogo.Image = New Bitmap(objAssembly.GetManifestResourceStream( _
                                                        "namSyrono.SyronoSplash.bmp"))

        'Set up help
        hlpMain.HelpNamespace = conHelpFile

        'Set up registration details
        Dim clsReg As New clsRegistration()
        Me.sbpRegisteredTo.Text = clsReg.RegisteredTo()

        'Create instrument object
        Select Case frmSplash.instrumentID
            ' Only these IDs get a live instrument. Any other value, including an empty one, gives
            ' the offline instrument.
            Case con6300Instrument
                cliInstrument = New clsSyrono6300(frmSplash.Port)
            Case con6305Instrument
                cliInstrument = New clsSyrono6305(frmSplash.Port)
            Case Else
                cliInstrument = New OfflineSpectrophotometer()
        End Select

        'Load status details
        If cliInstrument.proOnline = True Then
            Me.sbpComPort.Text = cliInstrument.proPort
            Me.sbpInstrument.Text = frmSplash.instrumentID
            ' Image index 0 is the online icon and index 1 is the offline icon. The same indexes
            ' are used in CommsStatusChanged.
            Dim iconBmp As Bitmap = New Bitmap(imlIconsForStatusBar.Images(0))
            Me.sbpComPort.Icon = Icon.FromHandle(iconBmp.GetHicon)
        Else
            Me.sbpComPort.Text = "Offline"
            Me.sbpInstrument.Text = "None"
            Dim iconBmp As Bitmap = New Bitmap(imlIconsForStatusBar.Images(1))
            Me.sbpComPort.Icon = Icon.FromHandle(iconBmp.GetHicon)
        End If

        'Create controls
        conPhotometrics = New clsPhotometricsControlClass(cliInstrument)
        Me.tbpPhotometrics.Controls.Add(conPhotometrics)

        conConcentration = New ConcentrationControlClass(cliInstrument)
        Me.tbpConcentration.Controls.Add(conConcentration)

        'Resize controls
        tbcMain.Width = ClientSize.Width - 1
        tbcMain.Height = ClientSize.Height - stbMainStatus.Height

        'Cosmetics
        Me.PopulateVersionDetails()

        ' get help info.
        LoadHelpFile(hlpMain)

    End Sub

    'Main task during resize
    Private Sub MainForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        tbcMain.Width = Me.ClientSize.Width
        tbcMain.Height = Me.ClientSize.Height - stbMainStatus.Height
    End Sub

    'Resizing methods for tab pages
    Private Sub tbpPhotometrics_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbpPhotometrics.Resize
        ' Resize events can fire before Load creates the controls, so skip them until then.
        If conPhotometrics Is Nothing Then Exit Sub

        conPhotometrics.Width = tbpPhotometrics.Width
        conPhotometrics.Height = tbpPhotometrics.Height
    End Sub

    Private Sub tbpConcentration_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbpConcentration.Resize
        If conConcentration Is Nothing Then Exit Sub

        conConcentration.Width = tbpConcentration.Width
        conConcentration.Height = tbpConcentration.Height
    End Sub

    'Display version details
    Public Sub PopulateVersionDetails()
        ' The build part is the number of whole days from this baseline to the executable's last
        ' write time. A file written 10 days after it gives a build part starting with 10.
        Dim dt0 As Date = #1/1/2000#      ' some baseline date, earlier than the oldest
        ' modified date
        Dim dt1 As DateTime

        dt1 = System.IO.File.GetLastWriteTime(Application.ExecutablePath)

        Dim ts As TimeSpan = dt1.Subtract(dt0)
        Dim ts2 As TimeSpan = dt1.Subtract(dt1.Date)

        ' The second part is seconds since midnight halved, so it ranges 0 to 43200. CInt rounds
        ' halves to even: 01:00:01 gives 3601/2 = 1800.5, which becomes 1800, and 01:00:03 gives
        ' 1801.5, which becomes 1802.
        Dim strBuild As String = CStr(ts.Days) & "." & CStr(CInt((ts2.Hours * 3600 + ts2.Minutes * 60 + ts2.Seconds) / 2))

        'Display on form
        Me.lblVersion.Text = "63-Zero Software Version 1.10." + strBuild

    End Sub

    'Deals with appearance of app when busy
    Public Sub Application_Busy(Optional ByVal strMessage As String = "")
        'Alter cursor: to busy if there is a message, back to default otherwise
        If strMessage = "" Then
            ' An empty message means idle: restore the cursor and re-enable the tabs.
            sbpStatus.Text = "Done."
            Me.Cursor = Cursors.Default
            Me.tbcMain.Enabled = True
            Me.tbcMain.Refresh()
        Else
            'Set status message
            sbpStatus.Text = strMessage
            Me.Cursor = Cursors.WaitCursor
            Me.tbcMain.Enabled = False
            Me.tbcMain.Refresh()
        End If
        ' Messages can arrive before the instrument exists, so the port text is only updated once
        ' it does.
        If cliInstrument Is Nothing Then Exit Sub
        Me.sbpComPort.Text = cliInstrument.proPort
    End Sub

    'Handlers for status messages from the control forms
    Private Sub conPhotometrics_StatusMessage(ByVal strMessage As String) Handles conPhotometrics.StatusMessage
        Application_Busy(strMessage)
    End Sub

    Private Sub conConcentration_StatusMessage(ByVal strMessage As String) Handles conConcentration.StatusMessage
        Application_Busy(strMessage)
    End Sub

    'Handlers for changes to online status
    Private Sub cliInstrument_CommsStatusChanged(ByVal booOnline As Boolean) Handles cliInstrument.CommsStatusChanged
        'Update status
        conPhotometrics.EnableControls(True)
        conConcentration.EnableControls(True)

        'Update icons
        If booOnline = False Then
            ' Both controls are re-enabled whatever the state; only the port icon shows whether
            ' the instrument is online.
            Dim iconBmp As Bitmap = New Bitmap(imlIconsForStatusBar.Images(1))
            Me.sbpComPort.Icon = Icon.FromHandle(iconBmp.GetHicon)
        Else
            Dim iconBmp As Bitmap = New Bitmap(imlIconsForStatusBar.Images(0))
            Me.sbpComPort.Icon = Icon.FromHandle(iconBmp.GetHicon)
        End If
    End Sub

    'Handlers for mode change enable events from the control forms
    Public Sub EnableModeChange(ByVal booEnable As Boolean)
        Dim aTabPage As TabPage
        ' A call with True needs an earlier call with False, which builds colTabPageStatuses keyed
        ' by page Name. Page names must be unique, because Collection.Add throws on a duplicate
        ' key.
        If booEnable = True Then
            'Reenable tab pages
            For Each aTabPage In Me.tbcMain.TabPages
                ' VB evaluates this as (SelectedTab Is aTabPage) = False, so only the pages other
                ' than the selected one are changed.
                If tbcMain.SelectedTab Is aTabPage = False Then
                    aTabPage.Enabled = colTabPageStatuses(aTabPage.Name)
                End If
            Next
        Else
            'Disable tab pages keeping a note of each enabled state
            colTabPageStatuses = New Collection
            For Each aTabPage In Me.tbcMain.TabPages
                If tbcMain.SelectedTab Is aTabPage = False Then
                    colTabPageStatuses.Add(aTabPage.Enabled, aTabPage.Name)
                    aTabPage.Enabled = False
                End If
            Next

        End If
        'Refresh element
        tbcMain.Refresh()
    End Sub
    Private Sub conPhotometrics_ModeChangeEnable(ByVal booEnabled As Boolean) Handles conPhotometrics.ModeChangeEnable
        EnableModeChange(booEnabled)
    End Sub
    Private Sub conConcentration_ModeChangeEnable(ByVal booEnabled As Boolean) Handles conConcentration.ModeChangeEnable
        EnableModeChange(booEnabled)
    End Sub
    Private Sub tbpHome_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbpHome.Resize
        ' pbLogo sits at (8,24), so these offsets leave a margin of 8 pixels on the right and 6 at
        ' the bottom.
        Me.pbLogo.Width = tbpHome.Width - 16
        Me.pbLogo.Height = tbpHome.Height - 30
    End Sub

    ''' <summary>
    ''' F1 opens the topic "main.html" that hlpMain is set to show for this form.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        'Send the F1 key to this window
        SendKeys.Send("{F1}")
    End Sub

    'Resize certain elements to default size when window is resized
    Private Sub tbcMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcMain.Resize
        If conPhotometrics Is Nothing = False Then
            conPhotometrics.Width = tbpPhotometrics.Width
            conPhotometrics.Height = tbpPhotometrics.Height
        End If

        If conConcentration Is Nothing = False Then
            conConcentration.Width = tbpConcentration.Width
            conConcentration.Height = tbpConcentration.Height
        End If
    End Sub

    'Collection that holds the enabled state of each tab page prior to a mode change
    Private colTabPageStatuses As Microsoft.VisualBasic.Collection

    'The two user controls called from this form: 1 for photometrics, 1 for concentration
    Private WithEvents conPhotometrics As clsPhotometricsControlClass
    Private WithEvents conConcentration As ConcentrationControlClass
End Class
