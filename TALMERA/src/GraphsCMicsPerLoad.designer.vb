Partial Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphsCMicsPerLoad))
        Dim customCulture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US", False)
        Me.mnuMain = New System.Windows.Forms.ToolStrip()
        Me.menuReport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStandard3D = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPattern = New System.Windows.Forms.Label()
        Me.C1DockingTab = New C1.Win.C1Command.C1DockingTab()
        Me.tbOverhead = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblConditioner = New System.Windows.Forms.Label()
        Me.lblTransferType = New System.Windows.Forms.Label()
        Me.cboConditioner = New System.Windows.Forms.ComboBox()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.cboTransferType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.fpData = New FarPoint.Win.Spread.FpSpread()
        Me.fpData_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.fpData_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.fpData_Sheet3 = New FarPoint.Win.Spread.SheetView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.R = New System.Windows.Forms.RichTextBox()
        Me.lblBuff = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCombined = New System.Windows.Forms.Label()
        Me.lblReverse = New System.Windows.Forms.Label()
        Me.lblForward = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FpLane = New FarPoint.Win.Spread.FpSpread()
        Me.FpLane_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.tbComposite = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grdTrackZone = New FarPoint.Win.Spread.FpSpread()
        Me.grdTrackZone_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.grdArrowZone = New FarPoint.Win.Spread.FpSpread()
        Me.grdArrowZone_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblVTO = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblRTO = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblFTO = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lblDistance = New System.Windows.Forms.Label()
        Me.lblOXB = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Chart = New C1.Win.C1Chart.C1Chart()
        Me.tb3D = New C1.Win.C1Command.C1DockingTabPage()
        Me.BtnFront45 = New System.Windows.Forms.Button()
        Me.BtnFront0 = New System.Windows.Forms.Button()
        Me.BtnRight90 = New System.Windows.Forms.Button()
        Me.BtnRight45 = New System.Windows.Forms.Button()
        Me.BtnOverhead = New System.Windows.Forms.Button()
        Me.BtnLeft45 = New System.Windows.Forms.Button()
        Me.BtnLeft90 = New System.Windows.Forms.Button()
        Me.Lane3D = New C1.Win.C1Chart3D.C1Chart3D()
        Me.mnuMain.SuspendLayout()
        CType(Me.C1DockingTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab.SuspendLayout()
        Me.tbOverhead.SuspendLayout()
        CType(Me.fpData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpData_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpData_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fpData_Sheet3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbComposite.SuspendLayout()
        CType(Me.grdTrackZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTrackZone_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdArrowZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdArrowZone_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb3D.SuspendLayout()
        CType(Me.Lane3D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        resources.ApplyResources(Me.mnuMain, "mnuMain")
        Me.mnuMain.BackColor = System.Drawing.Color.Transparent
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuReport, Me.mnusep1, Me.mnuSep2})
        Me.mnuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'menuReport
        '
        Me.menuReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewPattern, Me.mnuStandard3D})
        resources.ApplyResources(Me.menuReport, "menuReport")
        Me.menuReport.Name = "menuReport"
        '
        'mnuNewPattern
        '
        Me.mnuNewPattern.Name = "mnuNewPattern"
        resources.ApplyResources(Me.mnuNewPattern, "mnuNewPattern")
        '
        'mnuStandard3D
        '
        Me.mnuStandard3D.Name = "mnuStandard3D"
        resources.ApplyResources(Me.mnuStandard3D, "mnuStandard3D")
        '
        'mnusep1
        '
        Me.mnusep1.Name = "mnusep1"
        resources.ApplyResources(Me.mnusep1, "mnusep1")
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        resources.ApplyResources(Me.mnuSep2, "mnuSep2")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'lblPattern
        '
        Me.lblPattern.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblPattern, "lblPattern")
        Me.lblPattern.ForeColor = System.Drawing.Color.Firebrick
        Me.lblPattern.Name = "lblPattern"
        '
        'C1DockingTab
        '
        Me.C1DockingTab.AlignTabs = System.Drawing.StringAlignment.Center
        Me.C1DockingTab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.C1DockingTab.Controls.Add(Me.tbOverhead)
        Me.C1DockingTab.Controls.Add(Me.tbComposite)
        Me.C1DockingTab.Controls.Add(Me.tb3D)
        resources.ApplyResources(Me.C1DockingTab, "C1DockingTab")
        Me.C1DockingTab.Name = "C1DockingTab"
        Me.C1DockingTab.SelectedIndex = 2
        Me.C1DockingTab.TabAreaBackColor = System.Drawing.Color.DarkOrange
        Me.C1DockingTab.TabLayout = CType(1, C1.Win.C1Command.ButtonLayoutEnum)
        Me.C1DockingTab.TabLook = C1.Win.C1Command.ButtonLookFlags.Text
        Me.C1DockingTab.TabSizeMode = CType(3, C1.Win.C1Command.TabSizeModeEnum)
        Me.C1DockingTab.TabsSpacing = 10
        Me.C1DockingTab.TabStyle = CType(3, C1.Win.C1Command.TabStyleEnum)
        Me.C1DockingTab.VisualStyle = CType(0, C1.Win.C1Command.VisualStyle)
        '
        'tbOverhead
        '
        Me.tbOverhead.Controls.Add(Me.Label2)
        Me.tbOverhead.Controls.Add(Me.lblNotes)
        Me.tbOverhead.Controls.Add(Me.txtNotes)
        Me.tbOverhead.Controls.Add(Me.lblConditioner)
        Me.tbOverhead.Controls.Add(Me.lblTransferType)
        Me.tbOverhead.Controls.Add(Me.cboConditioner)
        Me.tbOverhead.Controls.Add(Me.lblLine)
        Me.tbOverhead.Controls.Add(Me.cboTransferType)
        Me.tbOverhead.Controls.Add(Me.Label8)
        Me.tbOverhead.Controls.Add(Me.Label7)
        Me.tbOverhead.Controls.Add(Me.fpData)
        Me.tbOverhead.Controls.Add(Me.Label6)
        Me.tbOverhead.Controls.Add(Me.Label4)
        Me.tbOverhead.Controls.Add(Me.GroupBox1)
        Me.tbOverhead.Controls.Add(Me.Label3)
        Me.tbOverhead.Controls.Add(Me.FpLane)
        resources.ApplyResources(Me.tbOverhead, "tbOverhead")
        Me.tbOverhead.Name = "tbOverhead"
        Me.tbOverhead.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbOverhead.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblNotes
        '
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.Name = "lblNotes"
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ReadOnly = True
        '
        'lblConditioner
        '
        resources.ApplyResources(Me.lblConditioner, "lblConditioner")
        Me.lblConditioner.Name = "lblConditioner"
        '
        'lblTransferType
        '
        resources.ApplyResources(Me.lblTransferType, "lblTransferType")
        Me.lblTransferType.Name = "lblTransferType"
        '
        'cboConditioner
        '
        Me.cboConditioner.FormattingEnabled = True
        resources.ApplyResources(Me.cboConditioner, "cboConditioner")
        Me.cboConditioner.Name = "cboConditioner"
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.lblLine, "lblLine")
        Me.lblLine.ForeColor = System.Drawing.Color.Blue
        Me.lblLine.Name = "lblLine"
        '
        'cboTransferType
        '
        Me.cboTransferType.FormattingEnabled = True
        resources.ApplyResources(Me.cboTransferType, "cboTransferType")
        Me.cboTransferType.Name = "cboTransferType"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'fpData
        '
        resources.ApplyResources(Me.fpData, "fpData")
        Me.fpData.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.fpData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fpData.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.fpData.Name = "fpData"
        Me.fpData.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.fpData.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.fpData_Sheet1, Me.fpData_Sheet2, Me.fpData_Sheet3})
        Me.fpData.TabStripInsertTab = False
        Me.fpData.TabStripRatio = 0.653179190751445R
        Me.fpData.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'fpData_Sheet1
        '
        Me.fpData_Sheet1.Reset()
        Me.fpData_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.fpData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.fpData_Sheet1.ColumnCount = 10
        Me.fpData_Sheet1.RowCount = 15
        Me.fpData_Sheet1.ActiveColumnIndex = 9
        Me.fpData_Sheet1.Cells.Get(0, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 2).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(0, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 3).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(0, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 4).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(0, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 5).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(0, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(0, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(0, 8).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(1, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(2, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(2, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(3, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(3, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(4, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(4, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(5, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(5, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(6, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(6, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(7, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(7, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(8, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(8, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(9, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(9, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(10, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(10, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(11, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(11, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(12, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(12, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 0).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(13, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(13, 0).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(13, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(13, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(13, 8).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 0).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 0).ParseFormatInfo = customCulture.NumberFormat.Clone()
        CType(Me.fpData_Sheet1.Cells.Get(14, 0).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.fpData_Sheet1.Cells.Get(14, 0).ParseFormatString = "n"
        Me.fpData_Sheet1.Cells.Get(14, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 1).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 2).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 3).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 4).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 5).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 6).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 7).Locked = True
        Me.fpData_Sheet1.Cells.Get(14, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.Cells.Get(14, 8).Locked = True
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Start"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stop"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Loads"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Mics"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Speed"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Crossed"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Start"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "End"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Feet"
        Me.fpData_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "T.Oil"
        Me.fpData_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.fpData_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.fpData_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.fpData_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.fpData_Sheet1.Columns.Get(0).Label = "Start"
        Me.fpData_Sheet1.Columns.Get(0).Width = 42.0!
        Me.fpData_Sheet1.Columns.Get(1).Label = "Stop"
        Me.fpData_Sheet1.Columns.Get(1).Width = 42.0!
        Me.fpData_Sheet1.Columns.Get(2).Label = "Loads"
        Me.fpData_Sheet1.Columns.Get(2).Width = 40.0!
        Me.fpData_Sheet1.Columns.Get(3).Label = "Mics"
        Me.fpData_Sheet1.Columns.Get(3).Width = 40.0!
        Me.fpData_Sheet1.Columns.Get(4).Label = "Speed"
        Me.fpData_Sheet1.Columns.Get(4).Width = 52.0!
        Me.fpData_Sheet1.Columns.Get(5).Label = "Crossed"
        Me.fpData_Sheet1.Columns.Get(5).Width = 50.0!
        Me.fpData_Sheet1.Columns.Get(6).Label = "Start"
        Me.fpData_Sheet1.Columns.Get(6).Width = 32.0!
        Me.fpData_Sheet1.Columns.Get(7).Label = "End"
        Me.fpData_Sheet1.Columns.Get(7).Width = 32.0!
        Me.fpData_Sheet1.Columns.Get(8).Label = "Feet"
        Me.fpData_Sheet1.Columns.Get(8).Width = 40.0!
        Me.fpData_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.fpData_Sheet1.DefaultStyle.Locked = False
        Me.fpData_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.fpData_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.fpData_Sheet1.GrayAreaBackColor = System.Drawing.Color.White
        Me.fpData_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.[ReadOnly]
        Me.fpData_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.fpData_Sheet1.RowHeader.Columns.Get(0).Width = 27.0!
        Me.fpData_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.fpData_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.fpData_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.fpData_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.fpData_Sheet1.Rows.Get(0).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(1).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(2).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(3).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(4).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(5).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(6).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(7).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(8).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(9).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(10).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(11).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(12).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(13).Height = 15.0!
        Me.fpData_Sheet1.Rows.Get(14).Height = 15.0!
        Me.fpData_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'fpData_Sheet2
        '
        Me.fpData_Sheet2.Reset()
        Me.fpData_Sheet2.SheetName = "Sheet2"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.fpData_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.fpData_Sheet2.ColumnCount = 10
        Me.fpData_Sheet2.RowCount = 15
        Me.fpData_Sheet2.ActiveColumnIndex = 9
        Me.fpData_Sheet2.Cells.Get(0, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(0, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(0, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(1, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(2, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(2, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(3, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(3, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(4, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(4, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(5, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(5, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(6, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(6, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(7, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(7, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(8, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(8, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(9, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(9, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(10, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(10, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 3).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 3).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 4).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 4).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 5).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 5).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 6).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 6).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 7).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 7).Locked = True
        Me.fpData_Sheet2.Cells.Get(11, 8).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(11, 8).Locked = True
        Me.fpData_Sheet2.Cells.Get(12, 0).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(12, 0).Locked = True
        Me.fpData_Sheet2.Cells.Get(12, 1).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(12, 1).Locked = True
        Me.fpData_Sheet2.Cells.Get(12, 2).BackColor = System.Drawing.Color.White
        Me.fpData_Sheet2.Cells.Get(12, 2).Locked = True
        Me.fpData_Sheet2.Cells.Get(12, 3).BackColor = System.Drawing.Color.White
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
