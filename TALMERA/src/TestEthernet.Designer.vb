<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestEthernet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestEthernet))
        Me.btnRead = New System.Windows.Forms.Button()
        Me.txtRead = New System.Windows.Forms.TextBox()
        Me.txtWrite = New System.Windows.Forms.TextBox()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.lblIPCnn = New System.Windows.Forms.Label()
        Me.btncnn = New System.Windows.Forms.Button()
        Me.txtVal = New System.Windows.Forms.TextBox()
        Me.txtNum = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnRead
        '
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.Name = "btnRead"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'txtRead
        '
        resources.ApplyResources(Me.txtRead, "txtRead")
        Me.txtRead.Name = "txtRead"
        '
        'txtWrite
        '
        resources.ApplyResources(Me.txtWrite, "txtWrite")
        Me.txtWrite.Name = "txtWrite"
        '
        'btnWrite
        '
        resources.ApplyResources(Me.btnWrite, "btnWrite")
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'lblIPCnn
        '
        resources.ApplyResources(Me.lblIPCnn, "lblIPCnn")
        Me.lblIPCnn.Name = "lblIPCnn"
        '
        'btncnn
        '
        resources.ApplyResources(Me.btncnn, "btncnn")
        Me.btncnn.Name = "btncnn"
        Me.btncnn.UseVisualStyleBackColor = True
        '
        'txtVal
        '
        resources.ApplyResources(Me.txtVal, "txtVal")
        Me.txtVal.Name = "txtVal"
        '
        'txtNum
        '
        resources.ApplyResources(Me.txtNum, "txtNum")
        Me.txtNum.Name = "txtNum"
        '
        'TestEthernet
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtNum)
        Me.Controls.Add(Me.txtVal)
        Me.Controls.Add(Me.btncnn)
        Me.Controls.Add(Me.lblIPCnn)
        Me.Controls.Add(Me.txtWrite)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtRead)
        Me.Controls.Add(Me.btnRead)
        Me.Name = "TestEthernet"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnRead As Button
    Friend WithEvents txtRead As TextBox
    Friend WithEvents txtWrite As TextBox
    Friend WithEvents btnWrite As Button
    Friend WithEvents lblIPCnn As Label
    Friend WithEvents btncnn As Button
    Friend WithEvents txtVal As TextBox
    Friend WithEvents txtNum As TextBox
End Class
