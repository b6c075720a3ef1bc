<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TalmeRaMobileTransferPatterns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TalmeRaMobileTransferPatterns))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.L2 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.L = New System.Windows.Forms.ListBox()
        Me.lblFormTitle = New System.Windows.Forms.Label()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDeskToPocket = New System.Windows.Forms.Button()
        Me.btnPocketToDesk = New System.Windows.Forms.Button()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.L2)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.ForeColor = System.Drawing.Color.Peru
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'L2
        '
        Me.L2.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.L2, "L2")
        Me.L2.Name = "L2"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.L)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.Peru
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'L
        '
        Me.L.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.L, "L")
        Me.L.Name = "L"
        '
        'lblFormTitle
        '
        Me.lblFormTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFormTitle, "lblFormTitle")
        Me.lblFormTitle.ForeColor = System.Drawing.Color.Black
        Me.lblFormTitle.Name = "lblFormTitle"
        '
        'cmdSend
        '
        Me.cmdSend.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.cmdSend, "cmdSend")
        Me.cmdSend.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.cmdSend.Name = "cmdSend"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label4.Name = "Label4"
        '
        'lblHelp
        '
        Me.lblHelp.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblHelp, "lblHelp")
        Me.lblHelp.Name = "lblHelp"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnDeskToPocket)
        Me.Panel1.Controls.Add(Me.btnPocketToDesk)
        Me.Panel1.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnDeskToPocket
        '
        Me.btnDeskToPocket.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnDeskToPocket, "btnDeskToPocket")
        Me.btnDeskToPocket.Image = My.Resources.Resources.Left1
        Me.btnDeskToPocket.Name = "btnDeskToPocket"
        Me.btnDeskToPocket.UseVisualStyleBackColor = False
        '
        'btnPocketToDesk
        '
        Me.btnPocketToDesk.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btnPocketToDesk, "btnPocketToDesk")
        Me.btnPocketToDesk.Image = My.Resources.Resources.Right
        Me.btnPocketToDesk.Name = "btnPocketToDesk"
        Me.btnPocketToDesk.UseVisualStyleBackColor = False
        '
        'TalmeRaMobileTransferPatterns
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.bck_patterns_white
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFormTitle)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TalmeRaMobileTransferPatterns"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents L2 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents L As System.Windows.Forms.ListBox
    Friend WithEvents lblFormTitle As System.Windows.Forms.Label
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDeskToPocket As System.Windows.Forms.Button
    Friend WithEvents btnPocketToDesk As System.Windows.Forms.Button
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
End Class
