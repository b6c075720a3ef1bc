<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Home
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Home))
        Me.lblTechSupport = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lnkSupport = New System.Windows.Forms.LinkLabel()
        Me.lnkSupportMail = New System.Windows.Forms.LinkLabel()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.lblApplicationVersion = New System.Windows.Forms.Label()
        Me.lblUpdates = New System.Windows.Forms.Label()
        Me.BROWSERCTRL = New System.Windows.Forms.WebBrowser()
        Me.btnBatteryCheck = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTechSupport
        '
        Me.lblTechSupport.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTechSupport, "lblTechSupport")
        Me.lblTechSupport.ForeColor = System.Drawing.Color.Black
        Me.lblTechSupport.Name = "lblTechSupport"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'lnkSupport
        '
        Me.lnkSupport.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lnkSupport, "lnkSupport")
        Me.lnkSupport.ForeColor = System.Drawing.Color.Black
        Me.lnkSupport.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkSupport.LinkColor = System.Drawing.Color.Maroon
        Me.lnkSupport.Name = "lnkSupport"
        Me.lnkSupport.TabStop = True
        '
        'lnkSupportMail
        '
        Me.lnkSupportMail.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lnkSupportMail, "lnkSupportMail")
        Me.lnkSupportMail.ForeColor = System.Drawing.Color.Black
        Me.lnkSupportMail.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkSupportMail.LinkColor = System.Drawing.Color.Maroon
        Me.lnkSupportMail.Name = "lnkSupportMail"
        Me.lnkSupportMail.TabStop = True
        '
        'lblModel
        '
        Me.lblModel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblModel, "lblModel")
        Me.lblModel.ForeColor = System.Drawing.Color.Black
        Me.lblModel.Name = "lblModel"
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblApplicationVersion, "lblApplicationVersion")
        Me.lblApplicationVersion.ForeColor = System.Drawing.Color.Black
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        '
        'lblUpdates
        '
        Me.lblUpdates.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUpdates, "lblUpdates")
        Me.lblUpdates.ForeColor = System.Drawing.Color.Black
        Me.lblUpdates.Name = "lblUpdates"
        '
        'BROWSERCTRL
        '
        Me.BROWSERCTRL.AllowNavigation = False
        resources.ApplyResources(Me.BROWSERCTRL, "BROWSERCTRL")
        Me.BROWSERCTRL.IsWebBrowserContextMenuEnabled = False
        Me.BROWSERCTRL.Name = "BROWSERCTRL"
        Me.BROWSERCTRL.ScrollBarsEnabled = False
        Me.BROWSERCTRL.WebBrowserShortcutsEnabled = False
        '
        'btnBatteryCheck
        '
        Me.btnBatteryCheck.BackColor = System.Drawing.Color.Transparent
        Me.btnBatteryCheck.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnBatteryCheck, "btnBatteryCheck")
        Me.btnBatteryCheck.Name = "btnBatteryCheck"
        Me.btnBatteryCheck.UseVisualStyleBackColor = False
        '
        'Home
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.btnBatteryCheck)
        Me.Controls.Add(Me.BROWSERCTRL)
        Me.Controls.Add(Me.lblUpdates)
        Me.Controls.Add(Me.lblApplicationVersion)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lnkSupportMail)
        Me.Controls.Add(Me.lnkSupport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTechSupport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Home"
        Me.Opacity = 0R
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTechSupport As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSupportMail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents lblApplicationVersion As System.Windows.Forms.Label
    Friend WithEvents lblUpdates As Label
    Friend WithEvents BROWSERCTRL As WebBrowser
    Friend WithEvents btnBatteryCheck As Button
End Class
