Imports C1.Win.C1Chart
Imports C1.Win.C1SuperTooltip
Imports C1.Win.C1Sizer
Imports C1.Win.C1Command
Partial Class GraphsOld
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControl1 As Global.System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As Global.System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As Global.System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As Global.System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As Global.System.Windows.Forms.TabPage
    Friend WithEvents Label9 As Global.System.Windows.Forms.Label
    Friend WithEvents BtnSave As Global.System.Windows.Forms.Button
    Friend WithEvents BtnOverhead As Global.System.Windows.Forms.Button
    Friend WithEvents BtnRight90 As Global.System.Windows.Forms.Button
    Friend WithEvents BtnFront45 As Global.System.Windows.Forms.Button
    Friend WithEvents TextBox4 As Global.System.Windows.Forms.TextBox
    Friend WithEvents BtnFront0 As Global.System.Windows.Forms.Button
    Friend WithEvents TextBox5 As Global.System.Windows.Forms.TextBox
    Friend WithEvents BtnLeft45 As Global.System.Windows.Forms.Button
    Friend WithEvents TextBox6 As Global.System.Windows.Forms.TextBox
    Friend WithEvents BtnRight45 As Global.System.Windows.Forms.Button
    Friend WithEvents Label14 As Global.System.Windows.Forms.Label
    Friend WithEvents BtnLeft90 As Global.System.Windows.Forms.Button
    Friend WithEvents Label13 As Global.System.Windows.Forms.Label
    Friend WithEvents Label12 As Global.System.Windows.Forms.Label
    Friend WithEvents Lane3D As Global.C1.Win.C1Chart3D.C1Chart3D
    Friend WithEvents Chart As Global.C1.Win.C1Chart.C1Chart
    Friend WithEvents lblVTO As Global.System.Windows.Forms.Label
    Friend WithEvents Label28 As Global.System.Windows.Forms.Label
    Friend WithEvents lblRTO As Global.System.Windows.Forms.Label
    Friend WithEvents Label29 As Global.System.Windows.Forms.Label
    Friend WithEvents lblFTO As Global.System.Windows.Forms.Label
    Friend WithEvents Label30 As Global.System.Windows.Forms.Label
    Friend WithEvents lblDistance As Global.System.Windows.Forms.Label
    Friend WithEvents lblOXB As Global.System.Windows.Forms.Label
    Friend WithEvents Label31 As Global.System.Windows.Forms.Label
    Friend WithEvents Label32 As Global.System.Windows.Forms.Label
    Friend WithEvents Label24 As Global.System.Windows.Forms.Label
    Friend WithEvents Label23 As Global.System.Windows.Forms.Label
    Friend WithEvents Label22 As Global.System.Windows.Forms.Label
    Friend WithEvents Label21 As Global.System.Windows.Forms.Label
    Friend WithEvents Label20 As Global.System.Windows.Forms.Label
    Friend WithEvents Label19 As Global.System.Windows.Forms.Label
    Friend WithEvents Label18 As Global.System.Windows.Forms.Label
    Friend WithEvents Label17 As Global.System.Windows.Forms.Label
    Friend WithEvents lblL202 As Global.System.Windows.Forms.Label
    Friend WithEvents lblL205 As Global.System.Windows.Forms.Label
    Friend WithEvents lblL2010 As Global.System.Windows.Forms.Label
    Friend WithEvents lblR202 As Global.System.Windows.Forms.Label
    Friend WithEvents lblL2015 As Global.System.Windows.Forms.Label
    Friend WithEvents lblR205 As Global.System.Windows.Forms.Label
    Friend WithEvents lblR2015 As Global.System.Windows.Forms.Label
    Friend WithEvents lblR2010 As Global.System.Windows.Forms.Label
    Friend WithEvents lblLine As Global.System.Windows.Forms.Label
    Friend WithEvents lblPattern As Global.System.Windows.Forms.Label
    Friend WithEvents Label8 As Global.System.Windows.Forms.Label
    Friend WithEvents Label7 As Global.System.Windows.Forms.Label
    Friend WithEvents fpData As Global.FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpData_Sheet1 As Global.FarPoint.Win.Spread.SheetView
    Friend WithEvents fpData_Sheet2 As Global.FarPoint.Win.Spread.SheetView
    Friend WithEvents fpData_Sheet3 As Global.FarPoint.Win.Spread.SheetView
    Friend WithEvents Label6 As Global.System.Windows.Forms.Label
    Friend WithEvents Label4 As Global.System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As Global.System.Windows.Forms.GroupBox
    Friend WithEvents R As Global.System.Windows.Forms.RichTextBox
    Friend WithEvents lblBuff As Global.System.Windows.Forms.Label
    Friend WithEvents Label5 As Global.System.Windows.Forms.Label
    Friend WithEvents lblCombined As Global.System.Windows.Forms.Label
    Friend WithEvents lblReverse As Global.System.Windows.Forms.Label
    Friend WithEvents lblForward As Global.System.Windows.Forms.Label
    Friend WithEvents Label3 As Global.System.Windows.Forms.Label
    Friend WithEvents Label2 As Global.System.Windows.Forms.Label
    Friend WithEvents FpLane As Global.FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpLane_Sheet1 As Global.FarPoint.Win.Spread.SheetView
    Friend WithEvents mnuMain As Global.System.Windows.Forms.ToolStrip
    Friend WithEvents menuReport As Global.System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewPattern As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenPattern As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateArticleToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPressReportToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
End Class
