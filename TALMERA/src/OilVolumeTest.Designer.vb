<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OilVolumeTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OilVolumeTest))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnOilPump = New System.Windows.Forms.Button()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.cboProgram = New System.Windows.Forms.ComboBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnStop = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Name = "lblTitle"
        '
        'btnOilPump
        '
        resources.ApplyResources(Me.btnOilPump, "btnOilPump")
        Me.btnOilPump.Name = "btnOilPump"
        Me.btnOilPump.UseVisualStyleBackColor = True
        '
        'lblProgram
        '
        Me.lblProgram.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblProgram, "lblProgram")
        Me.lblProgram.ForeColor = System.Drawing.Color.Blue
        Me.lblProgram.Name = "lblProgram"
        '
        'cboProgram
        '
        Me.cboProgram.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboProgram, "cboProgram")
        Me.cboProgram.FormattingEnabled = True
        Me.cboProgram.Items.AddRange(New Object() {resources.GetString("cboProgram.Items"), resources.GetString("cboProgram.Items1"), resources.GetString("cboProgram.Items2"), resources.GetString("cboProgram.Items3")})
        Me.cboProgram.Name = "cboProgram"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'btnStop
        '
        resources.ApplyResources(Me.btnStop, "btnStop")
        Me.btnStop.Name = "btnStop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'OilVolumeTest
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background_machine_settings
        Me.ControlBox = False
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.cboProgram)
        Me.Controls.Add(Me.lblProgram)
        Me.Controls.Add(Me.btnOilPump)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "OilVolumeTest"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOilPump As System.Windows.Forms.Button
    Friend WithEvents lblProgram As Label
    Friend WithEvents cboProgram As ComboBox
    Friend WithEvents btnStart As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btnStop As Button
End Class
