Partial Class clsPhotometricsControlClass
    Inherits namSyrono.clsCommonControl

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents tmrAutoRead As System.Windows.Forms.Timer
    Friend WithEvents tmrLiveReadings As System.Windows.Forms.Timer
    Friend WithEvents tbcPhotometrics As namSyrono.TabControlEx
    Friend WithEvents tbpResults As System.Windows.Forms.TabPage
    Friend WithEvents gbDataLog As System.Windows.Forms.GroupBox
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents gbSampleRate As System.Windows.Forms.GroupBox
    Friend WithEvents gbSampleTime As System.Windows.Forms.GroupBox
    Friend WithEvents txtSampleRate As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbAutoRead As System.Windows.Forms.ProgressBar
    Friend WithEvents chkAutoSample As System.Windows.Forms.CheckBox
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRealtimePCT As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblAbs As System.Windows.Forms.Label
    Friend WithEvents lblRealtimeNM As System.Windows.Forms.Label
    Friend WithEvents lblRealtimeAbs As System.Windows.Forms.Label
    Friend WithEvents gbDataLogging As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBrowseToLogFile As System.Windows.Forms.Button
    Friend WithEvents txtLogFilename As System.Windows.Forms.TextBox
    Friend WithEvents chkDataLog As System.Windows.Forms.CheckBox
    Friend WithEvents gbControl As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSingleRead As System.Windows.Forms.Button
    Friend WithEvents cmdCalToBlank As System.Windows.Forms.Button
    Friend WithEvents txtGotoWavelength As System.Windows.Forms.TextBox
    Friend WithEvents cmdGoto As System.Windows.Forms.Button
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    Friend WithEvents tlbTextWindowPrint As System.Windows.Forms.ToolBar
    Friend WithEvents tbbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCut As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents hlpPhoto As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsPhotometricsControlClass))
        Me.tmrAutoRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLiveReadings = New System.Windows.Forms.Timer(Me.components)
        Me.tbcPhotometrics = New namSyrono.TabControlEx()
        Me.tbpResults = New System.Windows.Forms.TabPage()
        Me.gbDataLog = New System.Windows.Forms.GroupBox()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.tlbTextWindowPrint = New System.Windows.Forms.ToolBar()
        Me.tbbPrintPreview = New System.Windows.Forms.ToolBarButton()
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton()
        Me.tbbSeparator = New System.Windows.Forms.ToolBarButton()
        Me.tbbCut = New System.Windows.Forms.ToolBarButton()
        Me.tbbCopy = New System.Windows.Forms.ToolBarButton()
        Me.tbbSave = New System.Windows.Forms.ToolBarButton()
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.gbSampleRate = New System.Windows.Forms.GroupBox()
        Me.gbSampleTime = New System.Windows.Forms.GroupBox()
        Me.txtSampleRate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbAutoRead = New System.Windows.Forms.ProgressBar()
        Me.chkAutoSample = New System.Windows.Forms.CheckBox()
        Me.gbResults = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRealtimePCT = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblAbs = New System.Windows.Forms.Label()
        Me.lblRealtimeNM = New System.Windows.Forms.Label()
        Me.lblRealtimeAbs = New System.Windows.Forms.Label()
        Me.gbDataLogging = New System.Windows.Forms.GroupBox()
        Me.cmdBrowseToLogFile = New System.Windows.Forms.Button()
        Me.txtLogFilename = New System.Windows.Forms.TextBox()
        Me.chkDataLog = New System.Windows.Forms.CheckBox()
        Me.gbControl = New System.Windows.Forms.GroupBox()
        Me.cmdGoto = New System.Windows.Forms.Button()
        Me.cmdSingleRead = New System.Windows.Forms.Button()
        Me.cmdCalToBlank = New System.Windows.Forms.Button()
        Me.txtGotoWavelength = New System.Windows.Forms.TextBox()
        Me.hlpPhoto = New System.Windows.Forms.HelpProvider()
        Me.tbcPhotometrics.SuspendLayout()
        Me.tbpResults.SuspendLayout()
        Me.gbDataLog.SuspendLayout()
        Me.gbSampleRate.SuspendLayout()
        Me.gbSampleTime.SuspendLayout()
        Me.gbResults.SuspendLayout()
        Me.gbDataLogging.SuspendLayout()
        Me.gbControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrAutoRead
        '
        Me.tmrAutoRead.Interval = 1000
        '
        'tmrLiveReadings
        '
        Me.tmrLiveReadings.Enabled = True
        Me.tmrLiveReadings.Interval = 500
        '
        'tbcPhotometrics
        '
        Me.tbcPhotometrics.Controls.Add(Me.tbpResults)
        Me.tbcPhotometrics.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tbcPhotometrics.Location = New System.Drawing.Point(0, 0)
        Me.tbcPhotometrics.Name = "tbcPhotometrics"
        Me.tbcPhotometrics.SelectedIndex = 0
        Me.tbcPhotometrics.Size = New System.Drawing.Size(432, 416)
        Me.tbcPhotometrics.TabIndex = 11
        '
        'tbpResults
        '
        Me.tbpResults.Controls.Add(Me.gbDataLog)
        Me.tbpResults.Controls.Add(Me.gbSampleRate)
        Me.tbpResults.Controls.Add(Me.gbResults)
        Me.tbpResults.Controls.Add(Me.gbDataLogging)
        Me.tbpResults.Controls.Add(Me.gbControl)
        Me.hlpPhoto.SetHelpKeyword(Me.tbpResults, "photometrics.html")
        Me.hlpPhoto.SetHelpNavigator(Me.tbpResults, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbpResults.ImageIndex = 0
        Me.tbpResults.Location = New System.Drawing.Point(4, 22)
        Me.tbpResults.Name = "tbpResults"
        Me.hlpPhoto.SetShowHelp(Me.tbpResults, True)
        Me.tbpResults.Size = New System.Drawing.Size(424, 390)
        Me.tbpResults.TabIndex = 0
        Me.tbpResults.Text = "Measure"
        '
        'gbDataLog
        '
        Me.gbDataLog.Controls.Add(Me.txtData)
        Me.gbDataLog.Controls.Add(Me.tlbTextWindowPrint)
        Me.gbDataLog.Location = New System.Drawing.Point(8, 192)
        Me.gbDataLog.Name = "gbDataLog"
        Me.gbDataLog.Size = New System.Drawing.Size(408, 192)
        Me.gbDataLog.TabIndex = 15
        Me.gbDataLog.TabStop = False
        Me.gbDataLog.Text = "Data"
        '
        'txtData
        '
        Me.txtData.BackColor = System.Drawing.SystemColors.Window
        Me.txtData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtData.Location = New System.Drawing.Point(8, 48)
        Me.txtData.Multiline = True
        Me.txtData.Name = "txtData"
        Me.txtData.ReadOnly = True
        Me.txtData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtData.Size = New System.Drawing.Size(392, 136)
        Me.txtData.TabIndex = 6
        Me.txtData.Text = ""
        '
        'tlbTextWindowPrint
        '
        Me.tlbTextWindowPrint.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbPrintPreview, Me.tbbPrint, Me.tbbSeparator, Me.tbbCut, Me.tbbCopy, Me.tbbSave})
        Me.tlbTextWindowPrint.Divider = False
        Me.tlbTextWindowPrint.Dock = System.Windows.Forms.DockStyle.None
        Me.tlbTextWindowPrint.DropDownArrows = True
        Me.tlbTextWindowPrint.ImageList = Me.imlIcons
        Me.tlbTextWindowPrint.Location = New System.Drawing.Point(8, 16)
        Me.tlbTextWindowPrint.Name = "tlbTextWindowPrint"
        Me.tlbTextWindowPrint.ShowToolTips = True
        Me.tlbTextWindowPrint.Size = New System.Drawing.Size(128, 26)
        Me.tlbTextWindowPrint.TabIndex = 7
        '
        'tbbPrintPreview
        '
        Me.tbbPrintPreview.ImageIndex = 0
        Me.tbbPrintPreview.ToolTipText = "Print Preview"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 1
        Me.tbbPrint.ToolTipText = "Print"
        '
        'tbbSeparator
        '
        Me.tbbSeparator.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCut
        '
        Me.tbbCut.ImageIndex = 2
        Me.tbbCut.ToolTipText = "Cut"
        '
        'tbbCopy
        '
        Me.tbbCopy.ImageIndex = 3
        Me.tbbCopy.ToolTipText = "Copy to clipboard"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 4
        Me.tbbSave.ToolTipText = "Save to text file"
        '
        'imlIcons
        '
        Me.imlIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'gbSampleRate
        '
        Me.gbSampleRate.Controls.Add(Me.gbSampleTime)
        Me.gbSampleRate.Controls.Add(Me.pbAutoRead)
        Me.gbSampleRate.Controls.Add(Me.chkAutoSample)
        Me.gbSampleRate.Location = New System.Drawing.Point(280, 8)
        Me.gbSampleRate.Name = "gbSampleRate"
        Me.gbSampleRate.Size = New System.Drawing.Size(136, 112)
        Me.gbSampleRate.TabIndex = 13
        Me.gbSampleRate.TabStop = False
        Me.gbSampleRate.Text = "Auto-read"
        '
        'gbSampleTime
        '
        Me.gbSampleTime.Controls.Add(Me.txtSampleRate)
        Me.gbSampleTime.Controls.Add(Me.Label1)
        Me.gbSampleTime.Location = New System.Drawing.Point(8, 16)
        Me.gbSampleTime.Name = "gbSampleTime"
        Me.gbSampleTime.Size = New System.Drawing.Size(120, 32)
        Me.gbSampleTime.TabIndex = 4
        Me.gbSampleTime.TabStop = False
        '
        'txtSampleRate
        '
        Me.txtSampleRate.Location = New System.Drawing.Point(8, 8)
        Me.txtSampleRate.MaxLength = 3
        Me.txtSampleRate.Name = "txtSampleRate"
        Me.txtSampleRate.Size = New System.Drawing.Size(40, 20)
        Me.txtSampleRate.TabIndex = 20
        Me.txtSampleRate.Text = "5"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(56, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Seconds"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbAutoRead
        '
        Me.pbAutoRead.Location = New System.Drawing.Point(8, 88)
        Me.pbAutoRead.Maximum = 5
        Me.pbAutoRead.Minimum = 1
        Me.pbAutoRead.Name = "pbAutoRead"
        Me.pbAutoRead.Size = New System.Drawing.Size(120, 16)
        Me.pbAutoRead.TabIndex = 3
        Me.pbAutoRead.Value = 1
        '
        'chkAutoSample
        '
        Me.chkAutoSample.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAutoSample.Location = New System.Drawing.Point(8, 56)
        Me.chkAutoSample.Name = "chkAutoSample"
        Me.chkAutoSample.Size = New System.Drawing.Size(120, 24)
        Me.chkAutoSample.TabIndex = 1
        Me.chkAutoSample.Text = "Start"
        Me.chkAutoSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbResults
        '
        Me.gbResults.Controls.Add(Me.Label2)
        Me.gbResults.Controls.Add(Me.lblRealtimePCT)
        Me.gbResults.Controls.Add(Me.Label10)
        Me.gbResults.Controls.Add(Me.lblAbs)
        Me.gbResults.Controls.Add(Me.lblRealtimeNM)
        Me.gbResults.Controls.Add(Me.lblRealtimeAbs)
        Me.gbResults.Location = New System.Drawing.Point(8, 8)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(144, 112)
        Me.gbResults.TabIndex = 11
        Me.gbResults.TabStop = False
        Me.gbResults.Text = "Results"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 32)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "%T"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRealtimePCT
        '
        Me.lblRealtimePCT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRealtimePCT.Location = New System.Drawing.Point(8, 40)
        Me.lblRealtimePCT.Name = "lblRealtimePCT"
        Me.lblRealtimePCT.Size = New System.Drawing.Size(80, 32)
        Me.lblRealtimePCT.TabIndex = 4
        Me.lblRealtimePCT.Text = "-.---"
        Me.lblRealtimePCT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(88, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 32)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "nm"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAbs
        '
        Me.lblAbs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbs.Location = New System.Drawing.Point(88, 16)
        Me.lblAbs.Name = "lblAbs"
        Me.lblAbs.Size = New System.Drawing.Size(48, 32)
        Me.lblAbs.TabIndex = 2
        Me.lblAbs.Text = "Abs"
        Me.lblAbs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRealtimeNM
        '
        Me.lblRealtimeNM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRealtimeNM.Location = New System.Drawing.Point(8, 64)
        Me.lblRealtimeNM.Name = "lblRealtimeNM"
        Me.lblRealtimeNM.Size = New System.Drawing.Size(80, 32)
        Me.lblRealtimeNM.TabIndex = 1
        Me.lblRealtimeNM.Text = "---"
        Me.lblRealtimeNM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRealtimeAbs
        '
        Me.lblRealtimeAbs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRealtimeAbs.Location = New System.Drawing.Point(8, 16)
        Me.lblRealtimeAbs.Name = "lblRealtimeAbs"
        Me.lblRealtimeAbs.Size = New System.Drawing.Size(80, 32)
        Me.lblRealtimeAbs.TabIndex = 0
        Me.lblRealtimeAbs.Text = "-.---"
        Me.lblRealtimeAbs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbDataLogging
        '
        Me.gbDataLogging.Controls.Add(Me.cmdBrowseToLogFile)
        Me.gbDataLogging.Controls.Add(Me.txtLogFilename)
        Me.gbDataLogging.Controls.Add(Me.chkDataLog)
        Me.gbDataLogging.Location = New System.Drawing.Point(8, 120)
        Me.gbDataLogging.Name = "gbDataLogging"
        Me.gbDataLogging.Size = New System.Drawing.Size(408, 72)
        Me.gbDataLogging.TabIndex = 14
        Me.gbDataLogging.TabStop = False
        Me.gbDataLogging.Text = "Data Logging"
        '
        'cmdBrowseToLogFile
        '
        Me.cmdBrowseToLogFile.Enabled = False
        Me.cmdBrowseToLogFile.Location = New System.Drawing.Point(272, 16)
        Me.cmdBrowseToLogFile.Name = "cmdBrowseToLogFile"
        Me.cmdBrowseToLogFile.Size = New System.Drawing.Size(128, 24)
        Me.cmdBrowseToLogFile.TabIndex = 2
        Me.cmdBrowseToLogFile.Text = "&Browse to logfile"
        '
        'txtLogFilename
        '
        Me.txtLogFilename.Enabled = False
        Me.txtLogFilename.Location = New System.Drawing.Point(8, 48)
        Me.txtLogFilename.Name = "txtLogFilename"
        Me.txtLogFilename.ReadOnly = True
        Me.txtLogFilename.Size = New System.Drawing.Size(392, 20)
        Me.txtLogFilename.TabIndex = 1
        Me.txtLogFilename.Text = ""
        '
        'chkDataLog
        '
        Me.chkDataLog.Location = New System.Drawing.Point(16, 24)
        Me.chkDataLog.Name = "chkDataLog"
        Me.chkDataLog.Size = New System.Drawing.Size(112, 16)
        Me.chkDataLog.TabIndex = 0
        Me.chkDataLog.Text = "Data Logging "
        '
        'gbControl
        '
        Me.gbControl.Controls.Add(Me.cmdGoto)
        Me.gbControl.Controls.Add(Me.cmdSingleRead)
        Me.gbControl.Controls.Add(Me.cmdCalToBlank)
        Me.gbControl.Controls.Add(Me.txtGotoWavelength)
        Me.gbControl.Location = New System.Drawing.Point(152, 8)
        Me.gbControl.Name = "gbControl"
        Me.gbControl.Size = New System.Drawing.Size(128, 112)
        Me.gbControl.TabIndex = 12
        Me.gbControl.TabStop = False
        Me.gbControl.Text = "Control"
        '
        'cmdGoto
        '
        Me.cmdGoto.Location = New System.Drawing.Point(56, 16)
        Me.cmdGoto.Name = "cmdGoto"
        Me.cmdGoto.Size = New System.Drawing.Size(64, 24)
        Me.cmdGoto.TabIndex = 19
        Me.cmdGoto.Text = "&Goto"
        '
        'cmdSingleRead
        '
        Me.cmdSingleRead.Location = New System.Drawing.Point(8, 80)
        Me.cmdSingleRead.Name = "cmdSingleRead"
        Me.cmdSingleRead.Size = New System.Drawing.Size(112, 24)
        Me.cmdSingleRead.TabIndex = 18
        Me.cmdSingleRead.Text = "&Read"
        '
        'cmdCalToBlank
        '
        Me.cmdCalToBlank.Location = New System.Drawing.Point(8, 48)
        Me.cmdCalToBlank.Name = "cmdCalToBlank"
        Me.cmdCalToBlank.Size = New System.Drawing.Size(112, 24)
        Me.cmdCalToBlank.TabIndex = 2
        Me.cmdCalToBlank.Text = "CAL to &Blank"
        '
        'txtGotoWavelength
        '
        Me.txtGotoWavelength.Location = New System.Drawing.Point(8, 16)
        Me.txtGotoWavelength.MaxLength = 4
        Me.txtGotoWavelength.Name = "txtGotoWavelength"
        Me.txtGotoWavelength.Size = New System.Drawing.Size(40, 20)
        Me.txtGotoWavelength.TabIndex = 0
        Me.txtGotoWavelength.Text = ""
        '
        'hlpPhoto
        '
        Me.hlpPhoto.HelpNamespace = ""
        '
        'clsPhotometricsControlClass
        '
        Me.Controls.Add(Me.tbcPhotometrics)
        Me.Name = "clsPhotometricsControlClass"
        Me.Size = New System.Drawing.Size(440, 424)
        Me.tbcPhotometrics.ResumeLayout(False)
        Me.tbpResults.ResumeLayout(False)
        Me.gbDataLog.ResumeLayout(False)
        Me.gbSampleRate.ResumeLayout(False)
        Me.gbSampleTime.ResumeLayout(False)
        Me.gbResults.ResumeLayout(False)
        Me.gbDataLogging.ResumeLayout(False)
        Me.gbControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
