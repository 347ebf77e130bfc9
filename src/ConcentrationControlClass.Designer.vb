Partial Public Class ConcentrationControlClass
    Inherits clsCommonControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdBrowseToLogFile As System.Windows.Forms.Button
    Friend WithEvents txtLogFilename As System.Windows.Forms.TextBox
    Friend WithEvents chkConDataLog As System.Windows.Forms.CheckBox
    Friend WithEvents gbDataLog As System.Windows.Forms.GroupBox
    Friend WithEvents txtConData As System.Windows.Forms.TextBox
    Friend WithEvents gbControl As System.Windows.Forms.GroupBox
    Friend WithEvents cmdConCalToStandard As System.Windows.Forms.Button
    Friend WithEvents cmdConCalToBlank As System.Windows.Forms.Button
    Friend WithEvents lblConcentration As System.Windows.Forms.Label
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents lblWavelength As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents gbNotes As System.Windows.Forms.GroupBox
    Friend WithEvents gbDataLogging As System.Windows.Forms.GroupBox
    Friend WithEvents rtbNotes As RichTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMethodID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtWavelength As System.Windows.Forms.TextBox
    Friend WithEvents gbMethodSettings As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbUnits As System.Windows.Forms.ComboBox
    Friend WithEvents txtStandard As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFactor As System.Windows.Forms.TextBox
    Friend WithEvents tbcConcentration As TabControlEx
    Friend WithEvents tbpMethod As System.Windows.Forms.TabPage
    Friend WithEvents tbpResults As System.Windows.Forms.TabPage
    Friend WithEvents tlbNotes As System.Windows.Forms.ToolBar
    Friend WithEvents tbbNotesPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbNotesPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents imlIcons As System.Windows.Forms.ImageList
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdateInstrument As System.Windows.Forms.Button
    Friend WithEvents cmdSaveMethod As System.Windows.Forms.Button
    Friend WithEvents cmdOpenMethod As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tlbTextWindowPrint As System.Windows.Forms.ToolBar
    Friend WithEvents tbbPrintPreview As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblAbsorbance As System.Windows.Forms.Label
    Friend WithEvents lblUnits As System.Windows.Forms.Label
    Friend WithEvents tmrAutoRead As System.Windows.Forms.Timer
    Friend WithEvents tmrLiveReadings As System.Windows.Forms.Timer

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents txtMethodName As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ConcentrationControlClass))
        Me.tbcConcentration = New TabControlEx
        Me.tbpMethod = New System.Windows.Forms.TabPage
        Me.gbNotes = New System.Windows.Forms.GroupBox
        Me.tlbNotes = New System.Windows.Forms.ToolBar
        Me.tbbNotesPrintPreview = New System.Windows.Forms.ToolBarButton
        Me.tbbNotesPrint = New System.Windows.Forms.ToolBarButton
        Me.imlIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.rtbNotes = New RichTextBoxEx
        Me.gbMethodSettings = New System.Windows.Forms.GroupBox
        Me.cmbResolution = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmdUpdateInstrument = New System.Windows.Forms.Button
        Me.cmdSaveMethod = New System.Windows.Forms.Button
        Me.cmdOpenMethod = New System.Windows.Forms.Button
        Me.txtMethodName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbUnits = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFactor = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtStandard = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtWavelength = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMethodID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbpResults = New System.Windows.Forms.TabPage
        Me.gbSampleRate = New System.Windows.Forms.GroupBox
        Me.gbSampleTime = New System.Windows.Forms.GroupBox
        Me.txtSampleRate = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pbAutoRead = New System.Windows.Forms.ProgressBar
        Me.chkAutoSample = New System.Windows.Forms.CheckBox
        Me.gbDataLogging = New System.Windows.Forms.GroupBox
        Me.cmdBrowseToLogFile = New System.Windows.Forms.Button
        Me.txtLogFilename = New System.Windows.Forms.TextBox
        Me.chkConDataLog = New System.Windows.Forms.CheckBox
        Me.gbDataLog = New System.Windows.Forms.GroupBox
        Me.tlbTextWindowPrint = New System.Windows.Forms.ToolBar
        Me.tbbPrintPreview = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbbSeparator = New System.Windows.Forms.ToolBarButton
        Me.tbbCut = New System.Windows.Forms.ToolBarButton
        Me.tbbCopy = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.txtConData = New System.Windows.Forms.TextBox
        Me.gbControl = New System.Windows.Forms.GroupBox
        Me.cmdSingleRead = New System.Windows.Forms.Button
        Me.cmdConCalToStandard = New System.Windows.Forms.Button
        Me.cmdConCalToBlank = New System.Windows.Forms.Button
        Me.gbResults = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblAbsorbance = New System.Windows.Forms.Label
        Me.lblUnits = New System.Windows.Forms.Label
        Me.lblConcentration = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblWavelength = New System.Windows.Forms.Label
        Me.tmrAutoRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLiveReadings = New System.Windows.Forms.Timer(Me.components)
        Me.hlpConc = New System.Windows.Forms.HelpProvider
        Me.tbcConcentration.SuspendLayout()
        Me.tbpMethod.SuspendLayout()
        Me.gbNotes.SuspendLayout()
        Me.gbMethodSettings.SuspendLayout()
        Me.tbpResults.SuspendLayout()
        Me.gbSampleRate.SuspendLayout()
        Me.gbSampleTime.SuspendLayout()
        Me.gbDataLogging.SuspendLayout()
        Me.gbDataLog.SuspendLayout()
        Me.gbControl.SuspendLayout()
        Me.gbResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcConcentration
        '
        Me.tbcConcentration.Controls.Add(Me.tbpMethod)
        Me.tbcConcentration.Controls.Add(Me.tbpResults)
        Me.tbcConcentration.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tbcConcentration.Location = New System.Drawing.Point(0, 0)
        Me.tbcConcentration.Name = "tbcConcentration"
        Me.tbcConcentration.SelectedIndex = 0
        Me.tbcConcentration.Size = New System.Drawing.Size(472, 408)
        Me.tbcConcentration.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tbcConcentration.TabIndex = 5
        '
        'tbpMethod
        '
        Me.tbpMethod.Controls.Add(Me.gbNotes)
        Me.tbpMethod.Controls.Add(Me.gbMethodSettings)
        Me.hlpConc.SetHelpKeyword(Me.tbpMethod, "methodtab.html")
        Me.hlpConc.SetHelpNavigator(Me.tbpMethod, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbpMethod.ImageIndex = 0
        Me.tbpMethod.Location = New System.Drawing.Point(4, 22)
        Me.tbpMethod.Name = "tbpMethod"
        Me.hlpConc.SetShowHelp(Me.tbpMethod, True)
        Me.tbpMethod.Size = New System.Drawing.Size(464, 382)
        Me.tbpMethod.TabIndex = 0
        Me.tbpMethod.Text = "Method"
        Me.tbpMethod.Visible = False
        '
        'gbNotes
        '
        Me.gbNotes.Controls.Add(Me.tlbNotes)
        Me.gbNotes.Controls.Add(Me.rtbNotes)
        Me.gbNotes.Location = New System.Drawing.Point(8, 216)
        Me.gbNotes.Name = "gbNotes"
        Me.gbNotes.Size = New System.Drawing.Size(392, 160)
        Me.gbNotes.TabIndex = 2
        Me.gbNotes.TabStop = False
        Me.gbNotes.Text = "Notes"
        '
        'tlbNotes
        '
        Me.tlbNotes.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNotesPrintPreview, Me.tbbNotesPrint})
        Me.tlbNotes.Divider = False
        Me.tlbNotes.Dock = System.Windows.Forms.DockStyle.None
        Me.tlbNotes.DropDownArrows = True
        Me.tlbNotes.ImageList = Me.imlIcons
        Me.tlbNotes.Location = New System.Drawing.Point(8, 16)
        Me.tlbNotes.Name = "tlbNotes"
        Me.tlbNotes.ShowToolTips = True
        Me.tlbNotes.Size = New System.Drawing.Size(56, 26)
        Me.tlbNotes.TabIndex = 9
        '
        'tbbNotesPrintPreview
        '
        Me.tbbNotesPrintPreview.ImageIndex = 0
        '
        'tbbNotesPrint
        '
        Me.tbbNotesPrint.ImageIndex = 1
        '
        'imlIcons
        '
        Me.imlIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlIcons.ImageStream = CType(resources.GetObject("imlIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'rtbNotes
        '
        Me.rtbNotes.Location = New System.Drawing.Point(8, 48)
        Me.rtbNotes.Name = "rtbNotes"
        Me.rtbNotes.Size = New System.Drawing.Size(376, 104)
        Me.rtbNotes.TabIndex = 7
        Me.rtbNotes.Text = ""
        '
        'gbMethodSettings
        '
        Me.gbMethodSettings.Controls.Add(Me.cmbResolution)
        Me.gbMethodSettings.Controls.Add(Me.Label8)
        Me.gbMethodSettings.Controls.Add(Me.cmdUpdateInstrument)
        Me.gbMethodSettings.Controls.Add(Me.cmdSaveMethod)
        Me.gbMethodSettings.Controls.Add(Me.cmdOpenMethod)
        Me.gbMethodSettings.Controls.Add(Me.txtMethodName)
        Me.gbMethodSettings.Controls.Add(Me.Label9)
        Me.gbMethodSettings.Controls.Add(Me.cmbUnits)
        Me.gbMethodSettings.Controls.Add(Me.Label7)
        Me.gbMethodSettings.Controls.Add(Me.txtFactor)
        Me.gbMethodSettings.Controls.Add(Me.Label6)
        Me.gbMethodSettings.Controls.Add(Me.txtStandard)
        Me.gbMethodSettings.Controls.Add(Me.Label5)
        Me.gbMethodSettings.Controls.Add(Me.Label4)
        Me.gbMethodSettings.Controls.Add(Me.txtWavelength)
        Me.gbMethodSettings.Controls.Add(Me.Label3)
        Me.gbMethodSettings.Controls.Add(Me.txtMethodID)
        Me.gbMethodSettings.Controls.Add(Me.Label2)
        Me.gbMethodSettings.Location = New System.Drawing.Point(8, 16)
        Me.gbMethodSettings.Name = "gbMethodSettings"
        Me.gbMethodSettings.Size = New System.Drawing.Size(344, 200)
        Me.gbMethodSettings.TabIndex = 0
        Me.gbMethodSettings.TabStop = False
        Me.gbMethodSettings.Text = "Method Settings"
        '
        'cmbResolution
        '
        Me.cmbResolution.Items.AddRange(New Object() {"1", "0.1", "0.01", "0.001"})
        Me.cmbResolution.Location = New System.Drawing.Point(104, 168)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(64, 21)
        Me.cmbResolution.TabIndex = 79
        Me.cmbResolution.Text = "0.1"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 21)
        Me.Label8.TabIndex = 80
        Me.Label8.Text = "Resolution:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdUpdateInstrument
        '
        Me.cmdUpdateInstrument.Location = New System.Drawing.Point(192, 80)
        Me.cmdUpdateInstrument.Name = "cmdUpdateInstrument"
        Me.cmdUpdateInstrument.Size = New System.Drawing.Size(136, 24)
        Me.cmdUpdateInstrument.TabIndex = 78
        Me.cmdUpdateInstrument.Text = "&Update Instrument"
        '
        'cmdSaveMethod
        '
        Me.cmdSaveMethod.Location = New System.Drawing.Point(192, 112)
        Me.cmdSaveMethod.Name = "cmdSaveMethod"
        Me.cmdSaveMethod.Size = New System.Drawing.Size(136, 24)
        Me.cmdSaveMethod.TabIndex = 8
        Me.cmdSaveMethod.Text = "&Save Method"
        '
        'cmdOpenMethod
        '
        Me.cmdOpenMethod.Location = New System.Drawing.Point(192, 144)
        Me.cmdOpenMethod.Name = "cmdOpenMethod"
        Me.cmdOpenMethod.Size = New System.Drawing.Size(136, 24)
        Me.cmdOpenMethod.TabIndex = 9
        Me.cmdOpenMethod.Text = "&Open Method"
        '
        'txtMethodName
        '
        Me.txtMethodName.Location = New System.Drawing.Point(104, 48)
        Me.txtMethodName.MaxLength = 30
        Me.txtMethodName.Name = "txtMethodName"
        Me.txtMethodName.Size = New System.Drawing.Size(232, 20)
        Me.txtMethodName.TabIndex = 1
        Me.txtMethodName.Text = "Name"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Method Name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbUnits
        '
        Me.cmbUnits.Items.AddRange(New Object() {"ppm", "U/ml", "mU/l", "U/l", "µM/l", "mM/l", "M/l", "µg/ml", "mg/ml", "µg/dl", "mg/dl", "g/dl", "ng/l", "µg/l", "mg/l", "g/l", "", "%"})
        Me.cmbUnits.Location = New System.Drawing.Point(104, 144)
        Me.cmbUnits.Name = "cmbUnits"
        Me.cmbUnits.Size = New System.Drawing.Size(64, 21)
        Me.cmbUnits.TabIndex = 5
        Me.cmbUnits.Text = "ppm"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 21)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "Units:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFactor
        '
        Me.txtFactor.Location = New System.Drawing.Point(104, 120)
        Me.txtFactor.MaxLength = 8
        Me.txtFactor.Name = "txtFactor"
        Me.txtFactor.Size = New System.Drawing.Size(64, 20)
        Me.txtFactor.TabIndex = 4
        Me.txtFactor.Text = "1.00"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.TabIndex = 70
        Me.Label6.Text = "Factor:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStandard
        '
        Me.txtStandard.Location = New System.Drawing.Point(104, 96)
        Me.txtStandard.MaxLength = 7
        Me.txtStandard.Name = "txtStandard"
        Me.txtStandard.Size = New System.Drawing.Size(64, 20)
        Me.txtStandard.TabIndex = 3
        Me.txtStandard.Text = "1.00"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Standard:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(144, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "nm"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWavelength
        '
        Me.txtWavelength.Location = New System.Drawing.Point(104, 72)
        Me.txtWavelength.MaxLength = 4
        Me.txtWavelength.Name = "txtWavelength"
        Me.txtWavelength.Size = New System.Drawing.Size(40, 20)
        Me.txtWavelength.TabIndex = 2
        Me.txtWavelength.Text = "400"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Wavelength:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMethodID
        '
        Me.txtMethodID.Location = New System.Drawing.Point(104, 24)
        Me.txtMethodID.MaxLength = 3
        Me.txtMethodID.Name = "txtMethodID"
        Me.txtMethodID.Size = New System.Drawing.Size(32, 20)
        Me.txtMethodID.TabIndex = 0
        Me.txtMethodID.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Method ID:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbpResults
        '
        Me.tbpResults.Controls.Add(Me.gbSampleRate)
        Me.tbpResults.Controls.Add(Me.gbDataLogging)
        Me.tbpResults.Controls.Add(Me.gbDataLog)
        Me.tbpResults.Controls.Add(Me.gbControl)
        Me.tbpResults.Controls.Add(Me.gbResults)
        Me.hlpConc.SetHelpKeyword(Me.tbpResults, "measuretabs.html")
        Me.hlpConc.SetHelpNavigator(Me.tbpResults, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbpResults.ImageIndex = 0
        Me.tbpResults.Location = New System.Drawing.Point(4, 22)
        Me.tbpResults.Name = "tbpResults"
        Me.hlpConc.SetShowHelp(Me.tbpResults, True)
        Me.tbpResults.Size = New System.Drawing.Size(464, 382)
        Me.tbpResults.TabIndex = 1
        Me.tbpResults.Text = "Measure"
        '
        'gbSampleRate
        '
        Me.gbSampleRate.Controls.Add(Me.gbSampleTime)
        Me.gbSampleRate.Controls.Add(Me.pbAutoRead)
        Me.gbSampleRate.Controls.Add(Me.chkAutoSample)
        Me.gbSampleRate.Location = New System.Drawing.Point(288, 8)
        Me.gbSampleRate.Name = "gbSampleRate"
        Me.gbSampleRate.Size = New System.Drawing.Size(136, 112)
        Me.gbSampleRate.TabIndex = 9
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
        Me.chkAutoSample.Text = "&Start"
        Me.chkAutoSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbDataLogging
        '
        Me.gbDataLogging.Controls.Add(Me.cmdBrowseToLogFile)
        Me.gbDataLogging.Controls.Add(Me.txtLogFilename)
        Me.gbDataLogging.Controls.Add(Me.chkConDataLog)
        Me.gbDataLogging.Location = New System.Drawing.Point(8, 120)
        Me.gbDataLogging.Name = "gbDataLogging"
        Me.gbDataLogging.Size = New System.Drawing.Size(392, 72)
        Me.gbDataLogging.TabIndex = 4
        Me.gbDataLogging.TabStop = False
        Me.gbDataLogging.Text = "Data Logging"
        '
        'cmdBrowseToLogFile
        '
        Me.cmdBrowseToLogFile.Enabled = False
        Me.cmdBrowseToLogFile.Location = New System.Drawing.Point(256, 16)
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
        Me.txtLogFilename.Size = New System.Drawing.Size(376, 20)
        Me.txtLogFilename.TabIndex = 1
        Me.txtLogFilename.Text = ""
        '
        'chkConDataLog
        '
        Me.chkConDataLog.Location = New System.Drawing.Point(16, 24)
        Me.chkConDataLog.Name = "chkConDataLog"
        Me.chkConDataLog.Size = New System.Drawing.Size(112, 16)
        Me.chkConDataLog.TabIndex = 0
        Me.chkConDataLog.Text = "Data Logging "
        '
        'gbDataLog
        '
        Me.gbDataLog.Controls.Add(Me.tlbTextWindowPrint)
        Me.gbDataLog.Controls.Add(Me.txtConData)
        Me.gbDataLog.Location = New System.Drawing.Point(8, 192)
        Me.gbDataLog.Name = "gbDataLog"
        Me.gbDataLog.Size = New System.Drawing.Size(392, 160)
        Me.gbDataLog.TabIndex = 3
        Me.gbDataLog.TabStop = False
        Me.gbDataLog.Text = "Data"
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
        Me.tlbTextWindowPrint.Size = New System.Drawing.Size(128, 40)
        Me.tlbTextWindowPrint.TabIndex = 8
        '
        'tbbPrintPreview
        '
        Me.tbbPrintPreview.ImageIndex = 0
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 1
        '
        'tbbSeparator
        '
        Me.tbbSeparator.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbCut
        '
        Me.tbbCut.ImageIndex = 2
        '
        'tbbCopy
        '
        Me.tbbCopy.ImageIndex = 3
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 4
        '
        'txtConData
        '
        Me.txtConData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConData.Location = New System.Drawing.Point(8, 48)
        Me.txtConData.Multiline = True
        Me.txtConData.Name = "txtConData"
        Me.txtConData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConData.Size = New System.Drawing.Size(376, 104)
        Me.txtConData.TabIndex = 0
        Me.txtConData.Text = ""
        '
        'gbControl
        '
        Me.gbControl.Controls.Add(Me.cmdSingleRead)
        Me.gbControl.Controls.Add(Me.cmdConCalToStandard)
        Me.gbControl.Controls.Add(Me.cmdConCalToBlank)
        Me.gbControl.Location = New System.Drawing.Point(160, 8)
        Me.gbControl.Name = "gbControl"
        Me.gbControl.Size = New System.Drawing.Size(128, 112)
        Me.gbControl.TabIndex = 1
        Me.gbControl.TabStop = False
        Me.gbControl.Text = "Control"
        '
        'cmdSingleRead
        '
        Me.cmdSingleRead.Location = New System.Drawing.Point(8, 80)
        Me.cmdSingleRead.Name = "cmdSingleRead"
        Me.cmdSingleRead.Size = New System.Drawing.Size(112, 24)
        Me.cmdSingleRead.TabIndex = 19
        Me.cmdSingleRead.Text = "&Read"
        '
        'cmdConCalToStandard
        '
        Me.cmdConCalToStandard.Location = New System.Drawing.Point(8, 48)
        Me.cmdConCalToStandard.Name = "cmdConCalToStandard"
        Me.cmdConCalToStandard.Size = New System.Drawing.Size(112, 24)
        Me.cmdConCalToStandard.TabIndex = 3
        Me.cmdConCalToStandard.Text = "CAL to &Standard"
        '
        'cmdConCalToBlank
        '
        Me.cmdConCalToBlank.Location = New System.Drawing.Point(8, 16)
        Me.cmdConCalToBlank.Name = "cmdConCalToBlank"
        Me.cmdConCalToBlank.Size = New System.Drawing.Size(112, 24)
        Me.cmdConCalToBlank.TabIndex = 2
        Me.cmdConCalToBlank.Text = "CAL to &Blank"
        '
        'gbResults
        '
        Me.gbResults.Controls.Add(Me.Label11)
        Me.gbResults.Controls.Add(Me.lblAbsorbance)
        Me.gbResults.Controls.Add(Me.lblUnits)
        Me.gbResults.Controls.Add(Me.lblConcentration)
        Me.gbResults.Controls.Add(Me.Label10)
        Me.gbResults.Controls.Add(Me.lblWavelength)
        Me.gbResults.Location = New System.Drawing.Point(8, 8)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(152, 112)
        Me.gbResults.TabIndex = 0
        Me.gbResults.TabStop = False
        Me.gbResults.Text = "Results"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(96, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 32)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Abs"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAbsorbance
        '
        Me.lblAbsorbance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbsorbance.Location = New System.Drawing.Point(8, 40)
        Me.lblAbsorbance.Name = "lblAbsorbance"
        Me.lblAbsorbance.Size = New System.Drawing.Size(80, 32)
        Me.lblAbsorbance.TabIndex = 4
        Me.lblAbsorbance.Text = "-.---"
        Me.lblAbsorbance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnits
        '
        Me.lblUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnits.Location = New System.Drawing.Point(96, 16)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Size = New System.Drawing.Size(48, 32)
        Me.lblUnits.TabIndex = 2
        Me.lblUnits.Text = "ppm"
        Me.lblUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblConcentration
        '
        Me.lblConcentration.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConcentration.Location = New System.Drawing.Point(8, 16)
        Me.lblConcentration.Name = "lblConcentration"
        Me.lblConcentration.Size = New System.Drawing.Size(80, 32)
        Me.lblConcentration.TabIndex = 0
        Me.lblConcentration.Text = "-.---"
        Me.lblConcentration.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(96, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 32)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "nm"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWavelength
        '
        Me.lblWavelength.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWavelength.Location = New System.Drawing.Point(8, 72)
        Me.lblWavelength.Name = "lblWavelength"
        Me.lblWavelength.Size = New System.Drawing.Size(80, 32)
        Me.lblWavelength.TabIndex = 1
        Me.lblWavelength.Text = "---"
        Me.lblWavelength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'hlpConc
        '
        Me.hlpConc.HelpNamespace = ""
        '
        'ConcentrationControlClass
        '
        Me.Controls.Add(Me.tbcConcentration)
        Me.Name = "ConcentrationControlClass"
        Me.Size = New System.Drawing.Size(496, 416)
        Me.tbcConcentration.ResumeLayout(False)
        Me.tbpMethod.ResumeLayout(False)
        Me.gbNotes.ResumeLayout(False)
        Me.gbMethodSettings.ResumeLayout(False)
        Me.tbpResults.ResumeLayout(False)
        Me.gbSampleRate.ResumeLayout(False)
        Me.gbSampleTime.ResumeLayout(False)
        Me.gbDataLogging.ResumeLayout(False)
        Me.gbDataLog.ResumeLayout(False)
        Me.gbControl.ResumeLayout(False)
        Me.gbResults.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


#End Region

    Friend WithEvents gbSampleRate As System.Windows.Forms.GroupBox
    Friend WithEvents gbSampleTime As System.Windows.Forms.GroupBox
    Friend WithEvents txtSampleRate As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbAutoRead As System.Windows.Forms.ProgressBar
    Friend WithEvents chkAutoSample As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSingleRead As System.Windows.Forms.Button
    Friend WithEvents hlpConc As System.Windows.Forms.HelpProvider
    Friend WithEvents tbbCut As System.Windows.Forms.ToolBarButton
End Class
