<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MovePattern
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MovePattern))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdSomewhereElse = New System.Windows.Forms.RadioButton()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lblSourceLabel = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.rdPatterns = New System.Windows.Forms.RadioButton()
        Me.rdArchive = New System.Windows.Forms.RadioButton()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.rdSomewhereElse)
        Me.Panel1.Controls.Add(Me.lblSource)
        Me.Panel1.Controls.Add(Me.lblSourceLabel)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.rdPatterns)
        Me.Panel1.Controls.Add(Me.rdArchive)
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Name = "Panel1"
        '
        'rdSomewhereElse
        '
        resources.ApplyResources(Me.rdSomewhereElse, "rdSomewhereElse")
        Me.rdSomewhereElse.BackColor = System.Drawing.Color.Transparent
        Me.rdSomewhereElse.Name = "rdSomewhereElse"
        Me.rdSomewhereElse.TabStop = True
        Me.rdSomewhereElse.UseVisualStyleBackColor = False
        '
        'lblSource
        '
        Me.lblSource.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSource, "lblSource")
        Me.lblSource.Name = "lblSource"
        '
        'lblSourceLabel
        '
        Me.lblSourceLabel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSourceLabel, "lblSourceLabel")
        Me.lblSourceLabel.Name = "lblSourceLabel"
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = My.Resources.Resources.NotOK
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = My.Resources.Resources.OK
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rdPatterns
        '
        resources.ApplyResources(Me.rdPatterns, "rdPatterns")
        Me.rdPatterns.BackColor = System.Drawing.Color.Transparent
        Me.rdPatterns.Name = "rdPatterns"
        Me.rdPatterns.TabStop = True
        Me.rdPatterns.UseVisualStyleBackColor = False
        '
        'rdArchive
        '
        resources.ApplyResources(Me.rdArchive, "rdArchive")
        Me.rdArchive.BackColor = System.Drawing.Color.Transparent
        Me.rdArchive.Name = "rdArchive"
        Me.rdArchive.TabStop = True
        Me.rdArchive.UseVisualStyleBackColor = False
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'MovePattern
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.CancelButton = Me.btnCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MovePattern"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents rdPatterns As System.Windows.Forms.RadioButton
    Friend WithEvents rdArchive As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblSourceLabel As System.Windows.Forms.Label
    Friend WithEvents rdSomewhereElse As System.Windows.Forms.RadioButton
End Class
