Option Strict Off
Option Explicit On 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DetectPortSplashForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblRegLink As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdRetry As System.Windows.Forms.Button
    Friend WithEvents lblRegText3 As System.Windows.Forms.Label
    Friend WithEvents lblRegText2 As System.Windows.Forms.Label
    Friend WithEvents cmdReg As System.Windows.Forms.Button
    Friend WithEvents txtRegisteredName As System.Windows.Forms.TextBox
    Friend WithEvents lblRegText As System.Windows.Forms.Label
    Friend WithEvents lblRegisteredName As System.Windows.Forms.Label
    Friend WithEvents femRegCode As FlxMaskBox.FlexMaskEditBox
    Friend WithEvents lblRegistrationCode As System.Windows.Forms.Label
    Friend WithEvents gbRegistration As System.Windows.Forms.GroupBox
    Friend WithEvents hlpDetect As System.Windows.Forms.HelpProvider
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DetectPortSplashForm))
        Me.lblInfo = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdRetry = New System.Windows.Forms.Button
        Me.gbRegistration = New System.Windows.Forms.GroupBox
        Me.lblRegisteredName = New System.Windows.Forms.Label
        Me.lblRegistrationCode = New System.Windows.Forms.Label
        Me.txtRegisteredName = New System.Windows.Forms.TextBox
        Me.femRegCode = New FlxMaskBox.FlexMaskEditBox
        Me.lblRegText3 = New System.Windows.Forms.Label
        Me.lblRegLink = New System.Windows.Forms.LinkLabel
        Me.lblRegText2 = New System.Windows.Forms.Label
        Me.cmdReg = New System.Windows.Forms.Button
        Me.lblRegText = New System.Windows.Forms.Label
        Me.hlpDetect = New System.Windows.Forms.HelpProvider
        Me.gbRegistration.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(16, 8)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(312, 32)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Please wait while your PC is scanned to see if the a Spectrophotometer can be loc" & _
        "ated..."
        '
        'cmdOK
        '
        Me.cmdOK.Enabled = False
        Me.cmdOK.Location = New System.Drawing.Point(16, 280)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&Ok"
        '
        'cmdRetry
        '
        Me.cmdRetry.Enabled = False
        Me.cmdRetry.Location = New System.Drawing.Point(240, 280)
        Me.cmdRetry.Name = "cmdRetry"
        Me.cmdRetry.Size = New System.Drawing.Size(88, 24)
        Me.cmdRetry.TabIndex = 2
        Me.cmdRetry.Text = "&Retry"
        '
        'gbRegistration
        '
        Me.gbRegistration.Controls.Add(Me.lblRegisteredName)
        Me.gbRegistration.Controls.Add(Me.lblRegistrationCode)
        Me.gbRegistration.Controls.Add(Me.txtRegisteredName)
        Me.gbRegistration.Controls.Add(Me.femRegCode)
        Me.gbRegistration.Controls.Add(Me.lblRegText3)
        Me.gbRegistration.Controls.Add(Me.lblRegLink)
        Me.gbRegistration.Controls.Add(Me.lblRegText2)
        Me.gbRegistration.Controls.Add(Me.cmdReg)
        Me.gbRegistration.Controls.Add(Me.lblRegText)
        Me.gbRegistration.Location = New System.Drawing.Point(16, 40)
        Me.gbRegistration.Name = "gbRegistration"
        Me.gbRegistration.Size = New System.Drawing.Size(312, 232)
        Me.gbRegistration.TabIndex = 3
        Me.gbRegistration.TabStop = False
        Me.gbRegistration.Text = "Registration Details"
        '
        'lblRegisteredName
        '
        Me.lblRegisteredName.Location = New System.Drawing.Point(16, 144)
        Me.lblRegisteredName.Name = "lblRegisteredName"
        Me.lblRegisteredName.Size = New System.Drawing.Size(96, 16)
        Me.lblRegisteredName.TabIndex = 9
        Me.lblRegisteredName.Text = "Registered Name"
        '
        'lblRegistrationCode
        '
        Me.lblRegistrationCode.Location = New System.Drawing.Point(16, 184)
        Me.lblRegistrationCode.Name = "lblRegistrationCode"
        Me.lblRegistrationCode.Size = New System.Drawing.Size(112, 16)
        Me.lblRegistrationCode.TabIndex = 8
        Me.lblRegistrationCode.Text = "Registration Code"
        '
        'txtRegisteredName
        '
        Me.txtRegisteredName.Location = New System.Drawing.Point(16, 160)
        Me.txtRegisteredName.Name = "txtRegisteredName"
        Me.txtRegisteredName.Size = New System.Drawing.Size(168, 20)
        Me.txtRegisteredName.TabIndex = 7
        Me.txtRegisteredName.Text = ""
        '
        'femRegCode
        '
        Me.femRegCode.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.femRegCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.femRegCode.Location = New System.Drawing.Point(16, 200)
        Me.femRegCode.Mask = "9999-9999-9999-9999"
        Me.femRegCode.Name = "femRegCode"
        Me.femRegCode.Size = New System.Drawing.Size(168, 20)
        Me.femRegCode.TabIndex = 6
        '
        'lblRegText3
        '
        Me.lblRegText3.Location = New System.Drawing.Point(8, 96)
        Me.lblRegText3.Name = "lblRegText3"
        Me.lblRegText3.Size = New System.Drawing.Size(296, 48)
        Me.lblRegText3.TabIndex = 5
        Me.lblRegText3.Text = "If you have already obtained your registration details, please enter them exactly" & _
        " as they appear on your registration certificate into the boxes below:"
        '
        'lblRegLink
        '
        Me.lblRegLink.Location = New System.Drawing.Point(8, 80)
        Me.lblRegLink.Name = "lblRegLink"
        Me.lblRegLink.Size = New System.Drawing.Size(296, 16)
        Me.lblRegLink.TabIndex = 4
        Me.lblRegLink.TabStop = True
        Me.lblRegLink.Text = "http://www.syrono.com/software"
        Me.lblRegLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRegText2
        '
        Me.lblRegText2.Location = New System.Drawing.Point(8, 48)
        Me.lblRegText2.Name = "lblRegText2"
        Me.lblRegText2.Size = New System.Drawing.Size(296, 32)
        Me.lblRegText2.TabIndex = 3
        Me.lblRegText2.Text = "To Register your software, please follow the link below or consult your dealer"
        '
        'cmdReg
        '
        Me.cmdReg.Location = New System.Drawing.Point(208, 176)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.Size = New System.Drawing.Size(80, 24)
        Me.cmdReg.TabIndex = 2
        Me.cmdReg.Text = "Register"
        '
        'lblRegText
        '
        Me.lblRegText.Location = New System.Drawing.Point(8, 24)
        Me.lblRegText.Name = "lblRegText"
        Me.lblRegText.Size = New System.Drawing.Size(296, 24)
        Me.lblRegText.TabIndex = 0
        Me.lblRegText.Text = "You are on day 1 of your 30 day registration period. "
        '
        'hlpDetect
        '
        Me.hlpDetect.HelpNamespace = ""
        '
        'DetectPortSplashForm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 310)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbRegistration)
        Me.Controls.Add(Me.cmdRetry)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblInfo)
        Me.hlpDetect.SetHelpKeyword(Me, "detect.html")
        Me.hlpDetect.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DetectPortSplashForm"
        Me.hlpDetect.SetShowHelp(Me, True)
        Me.Text = "Searching for instrument"
        Me.gbRegistration.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
