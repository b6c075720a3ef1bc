Partial Class Graphical
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnuMain = New System.Windows.Forms.ToolStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePatternAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraph = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuOverheadGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.muCompositeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3DGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSendtoMachine = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAdvancedDesigner = New System.Windows.Forms.ToolStripButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboPreLoadedFolder = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.PB = New System.Windows.Forms.PictureBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PBSide = New System.Windows.Forms.PictureBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblBoardVal = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblFeetVal = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMyProblem = New System.Windows.Forms.Label()
        Me.drpAdjustments = New System.Windows.Forms.ComboBox()
        Me.cmdDo = New System.Windows.Forms.Button()
        Me.cmdUndo = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblHelper = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblCommentVal = New System.Windows.Forms.Label()
        Me.lblCommentBody = New System.Windows.Forms.Label()
        Me.mnuMain.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBSide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnusep1, Me.mnuGraph, Me.mnuSep2, Me.mnuSendtoMachine, Me.mnuSep3, Me.mnuAdvancedDesigner})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(996, 25)
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewPattern, Me.mnuOpenPattern, Me.mnuSavePattern, Me.mnuSavePatternAs})
        Me.mnuFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        Me.mnuNewPattern.Name = "mnuNewPattern"
        Me.mnuNewPattern.Text = "New Pattern"
        Me.mnuOpenPattern.Name = "mnuOpenPattern"
        Me.mnuOpenPattern.Text = "Open Pattern..."
        Me.mnuSavePattern.Name = "mnuSavePattern"
        Me.mnuSavePattern.Text = "Save Pattern"
        Me.mnuSavePatternAs.Name = "mnuSavePatternAs"
        Me.mnuSavePatternAs.Text = "Save Pattern As..."
        Me.mnusep1.Name = "mnusep1"
        Me.mnuGraph.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOverheadGraph, Me.muCompositeGraph, Me.mnu3DGraph})
        Me.mnuGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuGraph.Name = "mnuGraph"
        Me.mnuGraph.Text = "Graphs"
        Me.mnuOverheadGraph.Name = "mnuOverheadGraph"
        Me.mnuOverheadGraph.Text = "Overhead Graph"
        Me.muCompositeGraph.Name = "muCompositeGraph"
        Me.muCompositeGraph.Text = "Composite Graph"
        Me.mnu3DGraph.Name = "mnu3DGraph"
        Me.mnu3DGraph.Text = "3D Graph"
        Me.mnuSep2.Name = "mnuSep2"
        Me.mnuSendtoMachine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuSendtoMachine.Name = "mnuSendtoMachine"
        Me.mnuSendtoMachine.Text = "Send to Machine"
        Me.mnuSep3.Name = "mnuSep3"
        Me.mnuAdvancedDesigner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuAdvancedDesigner.Name = "mnuAdvancedDesigner"
        Me.mnuAdvancedDesigner.Text = "Advanced Designer"
        '
        'Panel5: pattern name and the preloaded patterns
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Label23)
        Me.Panel5.Controls.Add(Me.txtName)
        Me.Panel5.Controls.Add(Me.Label15)
        Me.Panel5.Controls.Add(Me.cboPreLoadedFolder)
        Me.Panel5.Location = New System.Drawing.Point(8, 30)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(770, 34)
        Me.Label23.Location = New System.Drawing.Point(6, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 16)
        Me.Label23.Text = "Pattern Name:"
        Me.txtName.Location = New System.Drawing.Point(100, 5)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(230, 20)
        Me.Label15.Location = New System.Drawing.Point(350, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 16)
        Me.Label15.Text = "Preloaded Patterns:"
        Me.cboPreLoadedFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPreLoadedFolder.Location = New System.Drawing.Point(475, 5)
        Me.cboPreLoadedFolder.Name = "cboPreLoadedFolder"
        Me.cboPreLoadedFolder.Size = New System.Drawing.Size(280, 21)
        '
        'Panel6: overhead (PB) and side (PBSide) views with their scales
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label29)
        Me.Panel6.Controls.Add(Me.PB)
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.PBSide)
        Me.Panel6.Controls.Add(Me.Label22)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Controls.Add(Me.Label11)
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Controls.Add(Me.Label16)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Location = New System.Drawing.Point(8, 70)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(770, 516)
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label29.Location = New System.Drawing.Point(40, 4)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(600, 16)
        Me.Label29.Text = "Overhead view: drag the yellow points and the violet lines"
        Me.PB.Location = New System.Drawing.Point(40, 22)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(725, 242)
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label26.Location = New System.Drawing.Point(40, 286)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(600, 16)
        Me.Label26.Text = "Side view: drag the green points to set the volume"
        Me.PBSide.Location = New System.Drawing.Point(40, 304)
        Me.PBSide.Name = "PBSide"
        Me.PBSide.Size = New System.Drawing.Size(725, 186)
        Me.Label22.Location = New System.Drawing.Point(40, 494)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(600, 16)
        Me.Label22.Text = "Distance in feet from the foul line; volume in units"
        ' Distance scale under PB, at the 5, 15 ... 55 ft lines PB draws (x = 78, 195 ... 662).
        Me.Label1.Location = New System.Drawing.Point(98, 266)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.Text = "5 ft"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Location = New System.Drawing.Point(215, 266)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "15 ft"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Location = New System.Drawing.Point(332, 266)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.Text = "25 ft"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Location = New System.Drawing.Point(448, 266)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.Text = "35 ft"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label5.Location = New System.Drawing.Point(565, 266)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.Text = "45 ft"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Location = New System.Drawing.Point(682, 266)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.Text = "55 ft"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Volume scale left of PBSide, at the ticks PBSide draws every 20 px (2 px a unit).
        Me.Label7.Location = New System.Drawing.Point(4, 307)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 14)
        Me.Label7.Text = "80"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Location = New System.Drawing.Point(4, 327)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 14)
        Me.Label8.Text = "70"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(4, 347)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 14)
        Me.Label9.Text = "60"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Location = New System.Drawing.Point(4, 367)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 14)
        Me.Label10.Text = "50"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Location = New System.Drawing.Point(4, 387)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 14)
        Me.Label11.Text = "40"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Location = New System.Drawing.Point(4, 407)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 14)
        Me.Label12.Text = "30"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Location = New System.Drawing.Point(4, 427)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 14)
        Me.Label13.Text = "20"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label14.Location = New System.Drawing.Point(4, 447)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 14)
        Me.Label14.Text = "10"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.Location = New System.Drawing.Point(4, 467)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 14)
        Me.Label16.Text = "0"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' Board scale left of PB: boards 1, 10, 20, 30 and 39 (6 px a board from y = 5).
        Me.Label17.Location = New System.Drawing.Point(2, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 14)
        Me.Label17.Text = "1L"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label18.Location = New System.Drawing.Point(2, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 14)
        Me.Label18.Text = "10L"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label19.Location = New System.Drawing.Point(2, 136)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 14)
        Me.Label19.Text = "20"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.Location = New System.Drawing.Point(2, 196)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(36, 14)
        Me.Label20.Text = "10R"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label21.Location = New System.Drawing.Point(2, 250)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(36, 14)
        Me.Label21.Text = "1R"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel4: board and distance under the cursor
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.lblBoardVal)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.lblFeetVal)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Location = New System.Drawing.Point(786, 30)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(202, 74)
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label30.Location = New System.Drawing.Point(4, 4)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(190, 16)
        Me.Label30.Text = "Cursor Position"
        Me.Label28.Location = New System.Drawing.Point(4, 26)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 16)
        Me.Label28.Text = "Board:"
        Me.lblBoardVal.Location = New System.Drawing.Point(70, 26)
        Me.lblBoardVal.Name = "lblBoardVal"
        Me.lblBoardVal.Size = New System.Drawing.Size(60, 16)
        Me.lblBoardVal.Text = "-"
        Me.Label31.Location = New System.Drawing.Point(4, 48)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(60, 16)
        Me.Label31.Text = "Distance:"
        Me.lblFeetVal.Location = New System.Drawing.Point(70, 48)
        Me.lblFeetVal.Name = "lblFeetVal"
        Me.lblFeetVal.Size = New System.Drawing.Size(60, 16)
        Me.lblFeetVal.Text = "-"
        Me.Label32.Location = New System.Drawing.Point(134, 48)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 16)
        Me.Label32.Text = "ft"
        '
        'Panel1: one-click adjustments
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblMyProblem)
        Me.Panel1.Controls.Add(Me.drpAdjustments)
        Me.Panel1.Controls.Add(Me.cmdDo)
        Me.Panel1.Controls.Add(Me.cmdUndo)
        Me.Panel1.Location = New System.Drawing.Point(786, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(202, 84)
        Me.lblMyProblem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMyProblem.Location = New System.Drawing.Point(4, 4)
        Me.lblMyProblem.Name = "lblMyProblem"
        Me.lblMyProblem.Size = New System.Drawing.Size(190, 16)
        Me.lblMyProblem.Text = "My problem is:"
        Me.drpAdjustments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drpAdjustments.Items.AddRange(New Object() {"Not enough hook", "Too much hook", "Too much oil at the end", "Not enough hold", "Not enough oil in front", "Not enough area", "Not enough blend", "Too much on the back end"})
        Me.drpAdjustments.Location = New System.Drawing.Point(4, 24)
        Me.drpAdjustments.Name = "drpAdjustments"
        Me.drpAdjustments.Size = New System.Drawing.Size(192, 21)
        Me.cmdDo.Location = New System.Drawing.Point(4, 52)
        Me.cmdDo.Name = "cmdDo"
        Me.cmdDo.Size = New System.Drawing.Size(90, 26)
        Me.cmdDo.Text = "Do It"
        Me.cmdUndo.Enabled = False
        Me.cmdUndo.Location = New System.Drawing.Point(106, 52)
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Size = New System.Drawing.Size(90, 26)
        Me.cmdUndo.Text = "Undo"
        '
        'Panel2: what the selected adjustment does
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblHelper)
        Me.Panel2.Location = New System.Drawing.Point(786, 200)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(202, 120)
        Me.lblHelper.Location = New System.Drawing.Point(4, 4)
        Me.lblHelper.Name = "lblHelper"
        Me.lblHelper.Size = New System.Drawing.Size(192, 110)
        '
        'Panel3: whether the design is valid
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.lblCommentVal)
        Me.Panel3.Controls.Add(Me.lblCommentBody)
        Me.Panel3.Location = New System.Drawing.Point(786, 326)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(202, 170)
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(4, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(190, 16)
        Me.Label24.Text = "Pattern Status"
        Me.lblCommentVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCommentVal.Location = New System.Drawing.Point(4, 24)
        Me.lblCommentVal.Name = "lblCommentVal"
        Me.lblCommentVal.Size = New System.Drawing.Size(190, 16)
        Me.lblCommentBody.Location = New System.Drawing.Point(4, 44)
        Me.lblCommentBody.Name = "lblCommentBody"
        Me.lblCommentBody.Size = New System.Drawing.Size(192, 120)
        '
        'Graphical
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(996, 626)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.mnuMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Graphical"
        Me.Text = "Interactive Designer"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        CType(Me.PB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBSide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
