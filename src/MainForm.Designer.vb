Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Dispose of main form and release all resources
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        If cliInstrument Is Nothing = False Then
            cliInstrument.Close()
        End If

    End Sub

    Private components As System.ComponentModel.IContainer

    'Containers
    Friend WithEvents tbcMain As TabControlEx
    Friend WithEvents tbpHome As System.Windows.Forms.TabPage
    Friend WithEvents tbpPhotometrics As System.Windows.Forms.TabPage
    Friend WithEvents tbpConcentration As System.Windows.Forms.TabPage
    Friend WithEvents stbMainStatus As System.Windows.Forms.StatusBar
    Friend WithEvents sbpInstrument As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpComPort As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpRegisteredTo As System.Windows.Forms.StatusBarPanel
    Friend WithEvents imlIconsForStatusBar As System.Windows.Forms.ImageList
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents hlpMain As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.tbcMain = New TabControlEx()
        Me.tbpHome = New System.Windows.Forms.TabPage()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.tbpPhotometrics = New System.Windows.Forms.TabPage()
        Me.tbpConcentration = New System.Windows.Forms.TabPage()
        Me.stbMainStatus = New System.Windows.Forms.StatusBar()
        Me.sbpInstrument = New System.Windows.Forms.StatusBarPanel()
        Me.sbpComPort = New System.Windows.Forms.StatusBarPanel()
        Me.sbpRegisteredTo = New System.Windows.Forms.StatusBarPanel()
        Me.sbpStatus = New System.Windows.Forms.StatusBarPanel()
        Me.imlIconsForStatusBar = New System.Windows.Forms.ImageList(Me.components)
        Me.hlpMain = New System.Windows.Forms.HelpProvider()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tbcMain.SuspendLayout()
        Me.tbpHome.SuspendLayout()
        CType(Me.sbpInstrument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpComPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpRegisteredTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbcMain
        '
        Me.tbcMain.Controls.Add(Me.tbpHome)
        Me.tbcMain.Controls.Add(Me.tbpPhotometrics)
        Me.tbcMain.Controls.Add(Me.tbpConcentration)
        Me.tbcMain.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tbcMain.Location = New System.Drawing.Point(0, 0)
        Me.tbcMain.Name = "tbcMain"
        Me.tbcMain.SelectedIndex = 0
        Me.tbcMain.Size = New System.Drawing.Size(584, 392)
        Me.tbcMain.TabIndex = 0
        '
        'tbpHome
        '
        Me.tbpHome.Controls.Add(Me.pbLogo)
        Me.tbpHome.Controls.Add(Me.lblVersion)
        Me.tbpHome.ImageIndex = 0
        Me.tbpHome.Location = New System.Drawing.Point(4, 22)
        Me.tbpHome.Name = "tbpHome"
        Me.tbpHome.Size = New System.Drawing.Size(576, 366)
        Me.tbpHome.TabIndex = 0
        Me.tbpHome.Text = "Home"
        '
        'pbLogo
        '
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(8, 24)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(560, 336)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbLogo.TabIndex = 1
        Me.pbLogo.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(16, 8)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(432, 16)
        Me.lblVersion.TabIndex = 0
        '
        'tbpPhotometrics
        '
        Me.tbpPhotometrics.ImageIndex = 0
        Me.tbpPhotometrics.Location = New System.Drawing.Point(4, 22)
        Me.tbpPhotometrics.Name = "tbpPhotometrics"
        Me.tbpPhotometrics.Size = New System.Drawing.Size(576, 366)
        Me.tbpPhotometrics.TabIndex = 1
        Me.tbpPhotometrics.Text = "Photometrics"
        '
        'tbpConcentration
        '
        Me.tbpConcentration.ImageIndex = 0
        Me.tbpConcentration.Location = New System.Drawing.Point(4, 22)
        Me.tbpConcentration.Name = "tbpConcentration"
        Me.tbpConcentration.Size = New System.Drawing.Size(576, 366)
        Me.tbpConcentration.TabIndex = 2
        Me.tbpConcentration.Text = "Concentration"
        '
        'stbMainStatus
        '
        Me.stbMainStatus.Location = New System.Drawing.Point(0, 416)
        Me.stbMainStatus.Name = "stbMainStatus"
        Me.stbMainStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpInstrument, Me.sbpComPort, Me.sbpRegisteredTo, Me.sbpStatus})
        Me.stbMainStatus.ShowPanels = True
        Me.stbMainStatus.Size = New System.Drawing.Size(592, 16)
        Me.stbMainStatus.TabIndex = 1
        '
        'sbpInstrument
        '
        Me.sbpInstrument.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpInstrument.Width = 10
        '
        'sbpComPort
        '
        Me.sbpComPort.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpComPort.Text = "COM1"
        Me.sbpComPort.Width = 47
        '
        'sbpRegisteredTo
        '
        Me.sbpRegisteredTo.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpRegisteredTo.Width = 10
        '
        'sbpStatus
        '
        Me.sbpStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpStatus.Width = 509
        '
        'imlIconsForStatusBar
        '
        Me.imlIconsForStatusBar.ImageSize = New System.Drawing.Size(12, 12)
        Me.imlIconsForStatusBar.ImageStream = CType(resources.GetObject("imlIconsForStatusBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIconsForStatusBar.TransparentColor = System.Drawing.Color.Transparent
        '
        'hlpMain
        '
        Me.hlpMain.HelpNamespace = ""
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(560, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 432)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.stbMainStatus)
        Me.Controls.Add(Me.tbcMain)
        Me.hlpMain.SetHelpKeyword(Me, "main.html")
        Me.hlpMain.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 466)
        Me.Name = "MainForm"
        Me.hlpMain.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tbcMain.ResumeLayout(False)
        Me.tbpHome.ResumeLayout(False)
        CType(Me.sbpInstrument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpComPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpRegisteredTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
