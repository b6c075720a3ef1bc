Partial Class GraphsOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the 3-D tab (TabPage3: Lane3D, the view buttons, the rotation boxes) and the report
    ''' menu items declared in GraphsOld.ControlFields.Designer.vb and GraphsOld.vb.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BtnLeft90 = New System.Windows.Forms.Button()
        Me.BtnLeft45 = New System.Windows.Forms.Button()
        Me.BtnFront0 = New System.Windows.Forms.Button()
        Me.BtnFront45 = New System.Windows.Forms.Button()
        Me.BtnRight45 = New System.Windows.Forms.Button()
        Me.BtnRight90 = New System.Windows.Forms.Button()
        Me.BtnOverhead = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Lane3D = New C1.Win.C1Chart3D.C1Chart3D()
        Me.mnuOpenPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateArticleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPressReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStandard3D = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage3.SuspendLayout()
        CType(Me.Lane3D, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.BtnLeft90)
        Me.TabPage3.Controls.Add(Me.BtnLeft45)
        Me.TabPage3.Controls.Add(Me.BtnFront0)
        Me.TabPage3.Controls.Add(Me.BtnFront45)
        Me.TabPage3.Controls.Add(Me.BtnRight45)
        Me.TabPage3.Controls.Add(Me.BtnRight90)
        Me.TabPage3.Controls.Add(Me.BtnOverhead)
        Me.TabPage3.Controls.Add(Me.BtnSave)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.TextBox5)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Controls.Add(Me.Lane3D)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(936, 344)
        Me.TabPage3.Text = "3 D"
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.Label9.Location = New System.Drawing.Point(8, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(300, 16)
        Me.Label9.Text = "Conditioner on the lane, seen in 3 D"
        Me.BtnLeft90.Location = New System.Drawing.Point(8, 26)
        Me.BtnLeft90.Name = "BtnLeft90"
        Me.BtnLeft90.Size = New System.Drawing.Size(80, 24)
        Me.BtnLeft90.Text = "Left 90"
        Me.BtnLeft45.Location = New System.Drawing.Point(94, 26)
        Me.BtnLeft45.Name = "BtnLeft45"
        Me.BtnLeft45.Size = New System.Drawing.Size(80, 24)
        Me.BtnLeft45.Text = "Left 45"
        Me.BtnFront0.Location = New System.Drawing.Point(180, 26)
        Me.BtnFront0.Name = "BtnFront0"
        Me.BtnFront0.Size = New System.Drawing.Size(80, 24)
        Me.BtnFront0.Text = "Front 0"
        Me.BtnFront45.Location = New System.Drawing.Point(266, 26)
        Me.BtnFront45.Name = "BtnFront45"
        Me.BtnFront45.Size = New System.Drawing.Size(80, 24)
        Me.BtnFront45.Text = "Front 45"
        Me.BtnRight45.Location = New System.Drawing.Point(352, 26)
        Me.BtnRight45.Name = "BtnRight45"
        Me.BtnRight45.Size = New System.Drawing.Size(80, 24)
        Me.BtnRight45.Text = "Right 45"
        Me.BtnRight90.Location = New System.Drawing.Point(438, 26)
        Me.BtnRight90.Name = "BtnRight90"
        Me.BtnRight90.Size = New System.Drawing.Size(80, 24)
        Me.BtnRight90.Text = "Right 90"
        Me.BtnOverhead.Location = New System.Drawing.Point(524, 26)
        Me.BtnOverhead.Name = "BtnOverhead"
        Me.BtnOverhead.Size = New System.Drawing.Size(80, 24)
        Me.BtnOverhead.Text = "Overhead"
        Me.BtnSave.Location = New System.Drawing.Point(610, 26)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(80, 24)
        Me.BtnSave.Text = "Save"
        Me.Label12.Location = New System.Drawing.Point(700, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 16)
        Me.Label12.Text = "X"
        Me.TextBox4.Location = New System.Drawing.Point(716, 27)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(40, 20)
        Me.Label13.Location = New System.Drawing.Point(762, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 16)
        Me.Label13.Text = "Y"
        Me.TextBox5.Location = New System.Drawing.Point(778, 27)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(40, 20)
        Me.Label14.Location = New System.Drawing.Point(824, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(16, 16)
        Me.Label14.Text = "Z"
        Me.TextBox6.Location = New System.Drawing.Point(840, 27)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(40, 20)
        Me.Lane3D.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Lane3D.BackColor = System.Drawing.Color.White
        Me.Lane3D.Location = New System.Drawing.Point(8, 56)
        Me.Lane3D.Name = "Lane3D"
        Me.Lane3D.Size = New System.Drawing.Size(920, 282)
        '
        'menuReport items
        '
        Me.menuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenPattern, Me.mnuStandard3D, Me.CreateArticleToolStripMenuItem, Me.PrintPressReportToolStripMenuItem})
        Me.mnuOpenPattern.Name = "mnuOpenPattern"
        Me.mnuOpenPattern.Text = "Open Pattern"
        Me.mnuStandard3D.Name = "mnuStandard3D"
        Me.mnuStandard3D.Text = "Standard 3 D"
        Me.CreateArticleToolStripMenuItem.Name = "CreateArticleToolStripMenuItem"
        Me.CreateArticleToolStripMenuItem.Text = "Create Article"
        Me.PrintPressReportToolStripMenuItem.Name = "PrintPressReportToolStripMenuItem"
        Me.PrintPressReportToolStripMenuItem.Text = "Print Press Report"
        CType(Me.Lane3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
    End Sub

End Class
