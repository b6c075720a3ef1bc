<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpeedKWCP1L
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpeedKWCP1L))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDriveSpeeds = New System.Windows.Forms.Label()
        Me.lblApproach = New System.Windows.Forms.Label()
        Me.lbl10ips = New System.Windows.Forms.Label()
        Me.cbo10ips = New System.Windows.Forms.ComboBox()
        Me.cbo14ips = New System.Windows.Forms.ComboBox()
        Me.lbl14ips = New System.Windows.Forms.Label()
        Me.cbo18ips = New System.Windows.Forms.ComboBox()
        Me.lbl18ips = New System.Windows.Forms.Label()
        Me.cbo22ips = New System.Windows.Forms.ComboBox()
        Me.lbl22ips = New System.Windows.Forms.Label()
        Me.cbo26ips = New System.Windows.Forms.ComboBox()
        Me.lbl26ips = New System.Windows.Forms.Label()
        Me.cbo30ips = New System.Windows.Forms.ComboBox()
        Me.lbl30ips = New System.Windows.Forms.Label()
        Me.cboHigh = New System.Windows.Forms.ComboBox()
        Me.lblHi = New System.Windows.Forms.Label()
        Me.cboLowOntoLane = New System.Windows.Forms.ComboBox()
        Me.lblInto = New System.Windows.Forms.Label()
        Me.cboTurning = New System.Windows.Forms.ComboBox()
        Me.lblTurning = New System.Windows.Forms.Label()
        Me.cboOut = New System.Windows.Forms.ComboBox()
        Me.lblOutofLane = New System.Windows.Forms.Label()
        Me.cboRamp = New System.Windows.Forms.ComboBox()
        Me.lblRamp = New System.Windows.Forms.Label()
        Me.cboFastTurning = New System.Windows.Forms.ComboBox()
        Me.lblFastTurning = New System.Windows.Forms.Label()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Name = "lblTitle"
        '
        'lblDriveSpeeds
        '
        resources.ApplyResources(Me.lblDriveSpeeds, "lblDriveSpeeds")
        Me.lblDriveSpeeds.BackColor = System.Drawing.Color.Transparent
        Me.lblDriveSpeeds.Name = "lblDriveSpeeds"
        '
        'lblApproach
        '
        resources.ApplyResources(Me.lblApproach, "lblApproach")
        Me.lblApproach.BackColor = System.Drawing.Color.Transparent
        Me.lblApproach.Name = "lblApproach"
        '
        'lbl10ips
        '
        Me.lbl10ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl10ips, "lbl10ips")
        Me.lbl10ips.Name = "lbl10ips"
        '
        'cbo10ips
        '
        Me.cbo10ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo10ips, "cbo10ips")
        Me.cbo10ips.Name = "cbo10ips"
        '
        'cbo14ips
        '
        Me.cbo14ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo14ips, "cbo14ips")
        Me.cbo14ips.Name = "cbo14ips"
        '
        'lbl14ips
        '
        Me.lbl14ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl14ips, "lbl14ips")
        Me.lbl14ips.Name = "lbl14ips"
        '
        'cbo18ips
        '
        Me.cbo18ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo18ips, "cbo18ips")
        Me.cbo18ips.Name = "cbo18ips"
        '
        'lbl18ips
        '
        Me.lbl18ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl18ips, "lbl18ips")
        Me.lbl18ips.Name = "lbl18ips"
        '
        'cbo22ips
        '
        Me.cbo22ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo22ips, "cbo22ips")
        Me.cbo22ips.Name = "cbo22ips"
        '
        'lbl22ips
        '
        Me.lbl22ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl22ips, "lbl22ips")
        Me.lbl22ips.Name = "lbl22ips"
        '
        'cbo26ips
        '
        Me.cbo26ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo26ips, "cbo26ips")
        Me.cbo26ips.Name = "cbo26ips"
        '
        'lbl26ips
        '
        Me.lbl26ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl26ips, "lbl26ips")
        Me.lbl26ips.Name = "lbl26ips"
        '
        'cbo30ips
        '
        Me.cbo30ips.FormattingEnabled = True
        resources.ApplyResources(Me.cbo30ips, "cbo30ips")
        Me.cbo30ips.Name = "cbo30ips"
        '
        'lbl30ips
        '
        Me.lbl30ips.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl30ips, "lbl30ips")
        Me.lbl30ips.Name = "lbl30ips"
        '
        'cboHigh
        '
        Me.cboHigh.FormattingEnabled = True
        resources.ApplyResources(Me.cboHigh, "cboHigh")
        Me.cboHigh.Name = "cboHigh"
        '
        'lblHi
        '
        Me.lblHi.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHi, "lblHi")
        Me.lblHi.Name = "lblHi"
        '
        'cboLowOntoLane
        '
        Me.cboLowOntoLane.FormattingEnabled = True
        resources.ApplyResources(Me.cboLowOntoLane, "cboLowOntoLane")
        Me.cboLowOntoLane.Name = "cboLowOntoLane"
        '
        'lblInto
        '
        Me.lblInto.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblInto, "lblInto")
        Me.lblInto.Name = "lblInto"
        '
        'cboTurning
        '
        Me.cboTurning.FormattingEnabled = True
        resources.ApplyResources(Me.cboTurning, "cboTurning")
        Me.cboTurning.Name = "cboTurning"
        '
        'lblTurning
        '
        Me.lblTurning.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTurning, "lblTurning")
        Me.lblTurning.Name = "lblTurning"
        '
        'cboOut
        '
        Me.cboOut.FormattingEnabled = True
        resources.ApplyResources(Me.cboOut, "cboOut")
        Me.cboOut.Name = "cboOut"
        '
        'lblOutofLane
        '
        Me.lblOutofLane.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOutofLane, "lblOutofLane")
        Me.lblOutofLane.Name = "lblOutofLane"
        '
        'cboRamp
        '
        Me.cboRamp.FormattingEnabled = True
        resources.ApplyResources(Me.cboRamp, "cboRamp")
        Me.cboRamp.Name = "cboRamp"
        '
        'lblRamp
        '
        Me.lblRamp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRamp, "lblRamp")
        Me.lblRamp.Name = "lblRamp"
        '
        'cboFastTurning
        '
        Me.cboFastTurning.FormattingEnabled = True
        resources.ApplyResources(Me.cboFastTurning, "cboFastTurning")
        Me.cboFastTurning.Name = "cboFastTurning"
        '
        'lblFastTurning
        '
        Me.lblFastTurning.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFastTurning, "lblFastTurning")
        Me.lblFastTurning.Name = "lblFastTurning"
        '
        'btnRead
        '
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.Name = "btnRead"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.btnSend.Name = "btnSend"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'SpeedKW
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background_machine_settings
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.cboFastTurning)
        Me.Controls.Add(Me.lblFastTurning)
        Me.Controls.Add(Me.cboRamp)
        Me.Controls.Add(Me.lblRamp)
        Me.Controls.Add(Me.cboOut)
        Me.Controls.Add(Me.lblOutofLane)
        Me.Controls.Add(Me.cboTurning)
        Me.Controls.Add(Me.lblTurning)
        Me.Controls.Add(Me.cboLowOntoLane)
        Me.Controls.Add(Me.lblInto)
        Me.Controls.Add(Me.cboHigh)
        Me.Controls.Add(Me.lblHi)
        Me.Controls.Add(Me.cbo30ips)
        Me.Controls.Add(Me.lbl30ips)
        Me.Controls.Add(Me.cbo26ips)
        Me.Controls.Add(Me.lbl26ips)
        Me.Controls.Add(Me.cbo22ips)
        Me.Controls.Add(Me.lbl22ips)
        Me.Controls.Add(Me.cbo18ips)
        Me.Controls.Add(Me.lbl18ips)
        Me.Controls.Add(Me.cbo14ips)
        Me.Controls.Add(Me.lbl14ips)
        Me.Controls.Add(Me.cbo10ips)
        Me.Controls.Add(Me.lbl10ips)
        Me.Controls.Add(Me.lblApproach)
        Me.Controls.Add(Me.lblDriveSpeeds)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "SpeedKW"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDriveSpeeds As System.Windows.Forms.Label
    Friend WithEvents lblApproach As System.Windows.Forms.Label
    Friend WithEvents lbl10ips As System.Windows.Forms.Label
    Friend WithEvents cbo10ips As System.Windows.Forms.ComboBox
    Friend WithEvents cbo14ips As System.Windows.Forms.ComboBox
    Friend WithEvents lbl14ips As System.Windows.Forms.Label
    Friend WithEvents cbo18ips As System.Windows.Forms.ComboBox
    Friend WithEvents lbl18ips As System.Windows.Forms.Label
    Friend WithEvents cbo22ips As System.Windows.Forms.ComboBox
    Friend WithEvents lbl22ips As System.Windows.Forms.Label
    Friend WithEvents cbo26ips As System.Windows.Forms.ComboBox
    Friend WithEvents lbl26ips As System.Windows.Forms.Label
    Friend WithEvents cbo30ips As System.Windows.Forms.ComboBox
    Friend WithEvents lbl30ips As System.Windows.Forms.Label
    Friend WithEvents cboHigh As System.Windows.Forms.ComboBox
    Friend WithEvents lblHi As System.Windows.Forms.Label
    Friend WithEvents cboLowOntoLane As System.Windows.Forms.ComboBox
    Friend WithEvents lblInto As System.Windows.Forms.Label
    Friend WithEvents cboTurning As System.Windows.Forms.ComboBox
    Friend WithEvents lblTurning As System.Windows.Forms.Label
    Friend WithEvents cboOut As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutofLane As System.Windows.Forms.Label
    Friend WithEvents cboRamp As System.Windows.Forms.ComboBox
    Friend WithEvents lblRamp As System.Windows.Forms.Label
    Friend WithEvents cboFastTurning As System.Windows.Forms.ComboBox
    Friend WithEvents lblFastTurning As System.Windows.Forms.Label
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
End Class
