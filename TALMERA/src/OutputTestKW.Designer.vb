<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutputTestKW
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutputTestKW))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblFunction = New System.Windows.Forms.Label()
        Me.cboFunction = New System.Windows.Forms.ComboBox()
        Me.btnOn = New System.Windows.Forms.Button()
        Me.btnOff = New System.Windows.Forms.Button()
        Me.lblOnOff = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Name = "lblTitle"
        '
        'lblFunction
        '
        Me.lblFunction.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFunction, "lblFunction")
        Me.lblFunction.ForeColor = System.Drawing.Color.Blue
        Me.lblFunction.Name = "lblFunction"
        '
        'cboFunction
        '
        Me.cboFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFunction.FormattingEnabled = True
        resources.ApplyResources(Me.cboFunction, "cboFunction")
        Me.cboFunction.Name = "cboFunction"
        '
        'btnOn
        '
        resources.ApplyResources(Me.btnOn, "btnOn")
        Me.btnOn.Name = "btnOn"
        Me.btnOn.UseVisualStyleBackColor = True
        '
        'btnOff
        '
        resources.ApplyResources(Me.btnOff, "btnOff")
        Me.btnOff.Name = "btnOff"
        Me.btnOff.UseVisualStyleBackColor = True
        '
        'lblOnOff
        '
        Me.lblOnOff.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOnOff, "lblOnOff")
        Me.lblOnOff.ForeColor = System.Drawing.Color.Red
        Me.lblOnOff.Name = "lblOnOff"
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblStatus.Name = "lblStatus"
        '
        'Timer1
        '
        Me.Timer1.Interval = 750
        '
        'OutputTestKW
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background_machine_settings
        Me.ControlBox = False
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblOnOff)
        Me.Controls.Add(Me.btnOff)
        Me.Controls.Add(Me.btnOn)
        Me.Controls.Add(Me.cboFunction)
        Me.Controls.Add(Me.lblFunction)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "OutputTestKW"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblFunction As System.Windows.Forms.Label
    Friend WithEvents cboFunction As System.Windows.Forms.ComboBox
    Friend WithEvents btnOn As System.Windows.Forms.Button
    Friend WithEvents btnOff As System.Windows.Forms.Button
    Friend WithEvents lblOnOff As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
