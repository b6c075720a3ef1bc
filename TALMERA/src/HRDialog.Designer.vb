<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HRDialog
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
        Me.Title = New System.Windows.Forms.Label()
        Me.lblHRCurrent = New System.Windows.Forms.Label()
        Me.lblHRNew = New System.Windows.Forms.Label()
        Me.lblCurrentHRVal = New System.Windows.Forms.Label()
        Me.lblNewHRVal = New System.Windows.Forms.Label()
        Me.btnHR = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Title.Font = New System.Drawing.Font("Arial Unicode MS", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.Location = New System.Drawing.Point(0, 0)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(535, 35)
        Me.Title.TabIndex = 1
        Me.Title.Text = "Set HR Value"
        Me.Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHRCurrent
        '
        Me.lblHRCurrent.BackColor = System.Drawing.Color.Transparent
        Me.lblHRCurrent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHRCurrent.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHRCurrent.Location = New System.Drawing.Point(131, 55)
        Me.lblHRCurrent.Name = "lblHRCurrent"
        Me.lblHRCurrent.Size = New System.Drawing.Size(213, 35)
        Me.lblHRCurrent.TabIndex = 4
        Me.lblHRCurrent.Text = "Current HR Value"
        Me.lblHRCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHRNew
        '
        Me.lblHRNew.BackColor = System.Drawing.Color.Transparent
        Me.lblHRNew.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHRNew.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHRNew.Location = New System.Drawing.Point(131, 101)
        Me.lblHRNew.Name = "lblHRNew"
        Me.lblHRNew.Size = New System.Drawing.Size(213, 35)
        Me.lblHRNew.TabIndex = 5
        Me.lblHRNew.Text = "New HR Value"
        Me.lblHRNew.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentHRVal
        '
        Me.lblCurrentHRVal.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentHRVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurrentHRVal.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentHRVal.Location = New System.Drawing.Point(342, 55)
        Me.lblCurrentHRVal.Name = "lblCurrentHRVal"
        Me.lblCurrentHRVal.Size = New System.Drawing.Size(63, 35)
        Me.lblCurrentHRVal.TabIndex = 6
        Me.lblCurrentHRVal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNewHRVal
        '
        Me.lblNewHRVal.BackColor = System.Drawing.Color.Transparent
        Me.lblNewHRVal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNewHRVal.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewHRVal.Location = New System.Drawing.Point(342, 101)
        Me.lblNewHRVal.Name = "lblNewHRVal"
        Me.lblNewHRVal.Size = New System.Drawing.Size(63, 35)
        Me.lblNewHRVal.TabIndex = 7
        Me.lblNewHRVal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHR
        '
        Me.btnHR.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHR.Location = New System.Drawing.Point(24, 159)
        Me.btnHR.Name = "btnHR"
        Me.btnHR.Size = New System.Drawing.Size(169, 41)
        Me.btnHR.TabIndex = 8
        Me.btnHR.Text = "Set New HR Value"
        Me.btnHR.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(342, 159)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(169, 41)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'HRDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.TALMERA.My.Resources.Resources.BackOrange2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(535, 224)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHR)
        Me.Controls.Add(Me.lblNewHRVal)
        Me.Controls.Add(Me.lblCurrentHRVal)
        Me.Controls.Add(Me.lblHRNew)
        Me.Controls.Add(Me.lblHRCurrent)
        Me.Controls.Add(Me.Title)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "HRDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HRDialog"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Title As Label
    Friend WithEvents lblHRCurrent As Label
    Friend WithEvents lblHRNew As Label
    Friend WithEvents lblCurrentHRVal As Label
    Friend WithEvents lblNewHRVal As Label
    Friend WithEvents btnHR As Button
    Friend WithEvents btnCancel As Button
End Class
