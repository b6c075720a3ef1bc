<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Move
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Move))
    Me.btnForward = New System.Windows.Forms.Button()
    Me.btnReverse = New System.Windows.Forms.Button()
    Me.btnCW = New System.Windows.Forms.Button()
    Me.btnCCW = New System.Windows.Forms.Button()
    Me.btnStop = New System.Windows.Forms.Button()
    Me.lblMove = New System.Windows.Forms.Label()
    Me.txtOnOff = New System.Windows.Forms.TextBox()
    Me.btnConnect = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'btnForward
    '
    resources.ApplyResources(Me.btnForward, "btnForward")
    Me.btnForward.Name = "btnForward"
    Me.btnForward.UseVisualStyleBackColor = True
    '
    'btnReverse
    '
    resources.ApplyResources(Me.btnReverse, "btnReverse")
    Me.btnReverse.Name = "btnReverse"
    Me.btnReverse.UseVisualStyleBackColor = True
    '
    'btnCW
    '
    resources.ApplyResources(Me.btnCW, "btnCW")
    Me.btnCW.Name = "btnCW"
    Me.btnCW.UseVisualStyleBackColor = True
    '
    'btnCCW
    '
    resources.ApplyResources(Me.btnCCW, "btnCCW")
    Me.btnCCW.Name = "btnCCW"
    Me.btnCCW.UseVisualStyleBackColor = True
    '
    'btnStop
    '
    resources.ApplyResources(Me.btnStop, "btnStop")
    Me.btnStop.Name = "btnStop"
    Me.btnStop.UseVisualStyleBackColor = True
    '
    'lblMove
    '
    resources.ApplyResources(Me.lblMove, "lblMove")
    Me.lblMove.BackColor = System.Drawing.Color.Transparent
    Me.lblMove.Name = "lblMove"
    '
    'txtOnOff
    '
    resources.ApplyResources(Me.txtOnOff, "txtOnOff")
    Me.txtOnOff.Name = "txtOnOff"
    '
    'btnConnect
    '
    resources.ApplyResources(Me.btnConnect, "btnConnect")
    Me.btnConnect.Name = "btnConnect"
    Me.btnConnect.UseVisualStyleBackColor = True
    '
    'Move
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundImage = My.Resources.background_machine_settings
    Me.ControlBox = False
    Me.Controls.Add(Me.btnConnect)
    Me.Controls.Add(Me.txtOnOff)
    Me.Controls.Add(Me.lblMove)
    Me.Controls.Add(Me.btnStop)
    Me.Controls.Add(Me.btnCCW)
    Me.Controls.Add(Me.btnCW)
    Me.Controls.Add(Me.btnReverse)
    Me.Controls.Add(Me.btnForward)
    Me.Name = "Move"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnForward As System.Windows.Forms.Button
  Friend WithEvents btnReverse As System.Windows.Forms.Button
  Friend WithEvents btnCW As System.Windows.Forms.Button
  Friend WithEvents btnCCW As System.Windows.Forms.Button
  Friend WithEvents btnStop As System.Windows.Forms.Button
  Friend WithEvents lblMove As System.Windows.Forms.Label
  Friend WithEvents txtOnOff As System.Windows.Forms.TextBox
  Friend WithEvents btnConnect As System.Windows.Forms.Button
End Class
