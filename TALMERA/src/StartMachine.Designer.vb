<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartMachine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartMachine))
        Me.lblStart = New System.Windows.Forms.Label()
        Me.cboStartLane = New System.Windows.Forms.ComboBox()
        Me.cboEndLane = New System.Windows.Forms.ComboBox()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.cboOperationMode = New System.Windows.Forms.ComboBox()
        Me.lblOperationMode = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblStart
        '
        Me.lblStart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblStart, "lblStart")
        Me.lblStart.Name = "lblStart"
        '
        'cboStartLane
        '
        Me.cboStartLane.FormattingEnabled = True
        resources.ApplyResources(Me.cboStartLane, "cboStartLane")
        Me.cboStartLane.Name = "cboStartLane"
        '
        'cboEndLane
        '
        Me.cboEndLane.FormattingEnabled = True
        resources.ApplyResources(Me.cboEndLane, "cboEndLane")
        Me.cboEndLane.Name = "cboEndLane"
        '
        'lblEnd
        '
        Me.lblEnd.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblEnd, "lblEnd")
        Me.lblEnd.Name = "lblEnd"
        '
        'cboOperationMode
        '
        Me.cboOperationMode.FormattingEnabled = True
        resources.ApplyResources(Me.cboOperationMode, "cboOperationMode")
        Me.cboOperationMode.Name = "cboOperationMode"
        '
        'lblOperationMode
        '
        Me.lblOperationMode.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOperationMode, "lblOperationMode")
        Me.lblOperationMode.Name = "lblOperationMode"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Name = "lblTitle"
        '
        'StartMachine
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.TALMERA.My.Resources.Resources.background_machine_settings
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.cboOperationMode)
        Me.Controls.Add(Me.lblOperationMode)
        Me.Controls.Add(Me.cboEndLane)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.cboStartLane)
        Me.Controls.Add(Me.lblStart)
        Me.Name = "StartMachine"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents cboStartLane As System.Windows.Forms.ComboBox
    Friend WithEvents cboEndLane As System.Windows.Forms.ComboBox
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents cboOperationMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblOperationMode As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
End Class
