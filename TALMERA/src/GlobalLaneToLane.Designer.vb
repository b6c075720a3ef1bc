<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GlobalLaneToLane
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GlobalLaneToLane))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnPlus1_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnPlus10_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus1_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus10_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnBack = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnLeftToRight = New System.Windows.Forms.Button()
        Me.btnRightToLeft = New System.Windows.Forms.Button()
        Me.lblLaneTo = New System.Windows.Forms.Label()
        Me.lblStartLane = New System.Windows.Forms.Label()
        Me.lblLaneTo2 = New System.Windows.Forms.Label()
        Me.lblEndLane = New System.Windows.Forms.Label()
        Me.lblStep7Value = New System.Windows.Forms.Label()
        Me.lblStep7 = New System.Windows.Forms.Label()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1DockingTabPage3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grdLeftToRight = New FarPoint.Win.Spread.FpSpread()
        Me.grdLeftToRight_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnNext = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnPrevious = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLeftToRightFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenRightToLeftFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblStep7ValueInches = New System.Windows.Forms.Label()
        Me.lblStep7ValueCent = New System.Windows.Forms.Label()
        Me.grdRightToLeft = New FarPoint.Win.Spread.FpSpread()
        Me.grdRightToLeft_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Tab = New C1.Win.C1Command.C1DockingTab()
        Me.Help1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp1 = New System.Windows.Forms.Label()
        Me.Help2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp2 = New System.Windows.Forms.Label()
        Me.Help3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp3 = New System.Windows.Forms.Label()
        Me.pnHelp = New System.Windows.Forms.Panel()
        Me.btnCloseHelp = New System.Windows.Forms.Button()
        Me.btnHelpNext = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnHelpBack = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnAdjustRail = New System.Windows.Forms.Button()
        Me.btnAdjustCapping = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.grdLeftToRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLeftToRight_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab.SuspendLayout()
        Me.Help1.SuspendLayout()
        Me.Help2.SuspendLayout()
        Me.Help3.SuspendLayout()
        Me.pnHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.btnHelp)
        Me.Panel1.Controls.Add(Me.btnPlus1_111)
        Me.Panel1.Controls.Add(Me.btnPlus10_111)
        Me.Panel1.Controls.Add(Me.btnMinus1_111)
        Me.Panel1.Controls.Add(Me.btnMinus10_111)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.btnLeftToRight)
        Me.Panel1.Controls.Add(Me.btnRightToLeft)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnPlus1_111
        '
        resources.ApplyResources(Me.btnPlus1_111, "btnPlus1_111")
        Me.btnPlus1_111.Name = "btnPlus1_111"
        Me.btnPlus1_111.PressedColor = System.Drawing.Color.Lime
        Me.btnPlus1_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnPlus1_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnPlus10_111
        '
        resources.ApplyResources(Me.btnPlus10_111, "btnPlus10_111")
        Me.btnPlus10_111.Name = "btnPlus10_111"
        Me.btnPlus10_111.PressedColor = System.Drawing.Color.Lime
        Me.btnPlus10_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnPlus10_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnMinus1_111
        '
        resources.ApplyResources(Me.btnMinus1_111, "btnMinus1_111")
        Me.btnMinus1_111.Name = "btnMinus1_111"
        Me.btnMinus1_111.PressedColor = System.Drawing.Color.Lime
        Me.btnMinus1_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnMinus1_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnMinus10_111
        '
        resources.ApplyResources(Me.btnMinus10_111, "btnMinus10_111")
        Me.btnMinus10_111.Name = "btnMinus10_111"
        Me.btnMinus10_111.PressedColor = System.Drawing.Color.Lime
        Me.btnMinus10_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnMinus10_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnBack
        '
        Me.btnBack.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.Name = "btnBack"
        Me.btnBack.PressedColor = System.Drawing.Color.Lime
        Me.btnBack.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnBack.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnLeftToRight
        '
        Me.btnLeftToRight.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnLeftToRight, "btnLeftToRight")
        Me.btnLeftToRight.Name = "btnLeftToRight"
        Me.btnLeftToRight.UseVisualStyleBackColor = False
        '
        'btnRightToLeft
        '
        Me.btnRightToLeft.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnRightToLeft, "btnRightToLeft")
        Me.btnRightToLeft.Name = "btnRightToLeft"
        Me.btnRightToLeft.UseVisualStyleBackColor = False
        '
        'lblLaneTo
        '
        Me.lblLaneTo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneTo, "lblLaneTo")
        Me.lblLaneTo.Name = "lblLaneTo"
        '
        'lblStartLane
        '
        Me.lblStartLane.BackColor = System.Drawing.Color.Yellow
        Me.lblStartLane.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStartLane, "lblStartLane")
        Me.lblStartLane.Name = "lblStartLane"
        '
        'lblLaneTo2
        '
        Me.lblLaneTo2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneTo2, "lblLaneTo2")
        Me.lblLaneTo2.Name = "lblLaneTo2"
        '
        'lblEndLane
        '
        Me.lblEndLane.BackColor = System.Drawing.Color.Yellow
        Me.lblEndLane.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblEndLane, "lblEndLane")
        Me.lblEndLane.Name = "lblEndLane"
        '
        'lblStep7Value
        '
        Me.lblStep7Value.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7Value, "lblStep7Value")
        Me.lblStep7Value.Name = "lblStep7Value"
        '
        'lblStep7
        '
        Me.lblStep7.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7, "lblStep7")
        Me.lblStep7.Name = "lblStep7"
        '
        'C1DockingTabPage1
        '
        resources.ApplyResources(Me.C1DockingTabPage1, "C1DockingTabPage1")
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        '
        'C1DockingTabPage2
        '
        resources.ApplyResources(Me.C1DockingTabPage2, "C1DockingTabPage2")
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        '
        'C1DockingTabPage3
        '
        resources.ApplyResources(Me.C1DockingTabPage3, "C1DockingTabPage3")
        Me.C1DockingTabPage3.Name = "C1DockingTabPage3"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'grdLeftToRight
        '
        resources.ApplyResources(Me.grdLeftToRight, "grdLeftToRight")
        Me.grdLeftToRight.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdLeftToRight.Name = "grdLeftToRight"
        Me.grdLeftToRight.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdLeftToRight_Sheet1})
        Me.grdLeftToRight.VerticalScrollBarWidth = 30
        '
        'grdLeftToRight_Sheet1
        '
        Me.grdLeftToRight_Sheet1.Reset()
        Me.grdLeftToRight_Sheet1.SheetName = "Sheet1"
        Me.grdLeftToRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdLeftToRight_Sheet1.ColumnCount = 6
        Me.grdLeftToRight_Sheet1.ActiveSkin = CType(resources.GetObject("grdLeftToRight_Sheet1.ActiveSkin"), FarPoint.Win.Spread.SheetSkin)
        Me.grdLeftToRight_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLeftToRight_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLeftToRight_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLeftToRight_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdLeftToRight_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.grdLeftToRight_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLeftToRight_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.SelectionBackColor = System.Drawing.Color.Yellow
        Me.grdLeftToRight_Sheet1.SelectionForeColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.grdLeftToRight_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdLeftToRight_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLeftToRight_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLeftToRight_Sheet1.ShowRowSelector = True
        Me.grdLeftToRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.FaceColor = System.Drawing.Color.Lime
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnNext.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnPrevious
        '
        Me.btnPrevious.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.FaceColor = System.Drawing.Color.Lime
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnPrevious.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'MenuStrip1
        '
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuRead, Me.mnuSend})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave, Me.DeleteToolStripMenuItem})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuOpen
        '
        Me.mnuOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenLeftToRightFile, Me.mnuOpenRightToLeftFile})
        Me.mnuOpen.Name = "mnuOpen"
        resources.ApplyResources(Me.mnuOpen, "mnuOpen")
        '
        'mnuOpenLeftToRightFile
        '
        resources.ApplyResources(Me.mnuOpenLeftToRightFile, "mnuOpenLeftToRightFile")
        Me.mnuOpenLeftToRightFile.Name = "mnuOpenLeftToRightFile"
        '
        'mnuOpenRightToLeftFile
        '
        resources.ApplyResources(Me.mnuOpenRightToLeftFile, "mnuOpenRightToLeftFile")
        Me.mnuOpenRightToLeftFile.Name = "mnuOpenRightToLeftFile"
        '
        'mnuSave
        '
        Me.mnuSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveLeftToRight, Me.mnuSaveRightToLeft})
        Me.mnuSave.Name = "mnuSave"
        resources.ApplyResources(Me.mnuSave, "mnuSave")
        '
        'mnuSaveLeftToRight
        '
        resources.ApplyResources(Me.mnuSaveLeftToRight, "mnuSaveLeftToRight")
        Me.mnuSaveLeftToRight.Name = "mnuSaveLeftToRight"
        '
        'mnuSaveRightToLeft
        '
        resources.ApplyResources(Me.mnuSaveRightToLeft, "mnuSaveRightToLeft")
        Me.mnuSaveRightToLeft.Name = "mnuSaveRightToLeft"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeleteLeftToRight, Me.mnuDeleteRightToLeft})
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        resources.ApplyResources(Me.DeleteToolStripMenuItem, "DeleteToolStripMenuItem")
        '
        'mnuDeleteLeftToRight
        '
        resources.ApplyResources(Me.mnuDeleteLeftToRight, "mnuDeleteLeftToRight")
        Me.mnuDeleteLeftToRight.Name = "mnuDeleteLeftToRight"
        '
        'mnuDeleteRightToLeft
        '
        resources.ApplyResources(Me.mnuDeleteRightToLeft, "mnuDeleteRightToLeft")
        Me.mnuDeleteRightToLeft.Name = "mnuDeleteRightToLeft"
        '
        'mnuRead
        '
        Me.mnuRead.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReadLeftToRight, Me.mnuReadRightToLeft})
        Me.mnuRead.Name = "mnuRead"
        resources.ApplyResources(Me.mnuRead, "mnuRead")
        '
        'mnuReadLeftToRight
        '
        resources.ApplyResources(Me.mnuReadLeftToRight, "mnuReadLeftToRight")
        Me.mnuReadLeftToRight.Name = "mnuReadLeftToRight"
        '
        'mnuReadRightToLeft
        '
        resources.ApplyResources(Me.mnuReadRightToLeft, "mnuReadRightToLeft")
        Me.mnuReadRightToLeft.Name = "mnuReadRightToLeft"
        '
        'mnuSend
        '
        Me.mnuSend.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSendLeftToRight, Me.mnuSendRightToLeft})
        Me.mnuSend.Name = "mnuSend"
        resources.ApplyResources(Me.mnuSend, "mnuSend")
        '
        'mnuSendLeftToRight
        '
        resources.ApplyResources(Me.mnuSendLeftToRight, "mnuSendLeftToRight")
        Me.mnuSendLeftToRight.Name = "mnuSendLeftToRight"
        '
        'mnuSendRightToLeft
        '
        resources.ApplyResources(Me.mnuSendRightToLeft, "mnuSendRightToLeft")
        Me.mnuSendRightToLeft.Name = "mnuSendRightToLeft"
        '
        'lblStep7ValueInches
        '
        Me.lblStep7ValueInches.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7ValueInches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7ValueInches, "lblStep7ValueInches")
        Me.lblStep7ValueInches.Name = "lblStep7ValueInches"
        '
        'lblStep7ValueCent
        '
        Me.lblStep7ValueCent.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7ValueCent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7ValueCent, "lblStep7ValueCent")
        Me.lblStep7ValueCent.Name = "lblStep7ValueCent"
        '
        'grdRightToLeft
        '
        resources.ApplyResources(Me.grdRightToLeft, "grdRightToLeft")
        Me.grdRightToLeft.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdRightToLeft.Name = "grdRightToLeft"
        Me.grdRightToLeft.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdRightToLeft_Sheet1})
        Me.grdRightToLeft.VerticalScrollBarWidth = 30
        '
        'grdRightToLeft_Sheet1
        '
        Me.grdRightToLeft_Sheet1.Reset()
        Me.grdRightToLeft_Sheet1.SheetName = "Sheet1"
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdRightToLeft_Sheet1.ColumnCount = 6
        Me.grdRightToLeft_Sheet1.ActiveSkin = CType(resources.GetObject("grdRightToLeft_Sheet1.ActiveSkin"), FarPoint.Win.Spread.SheetSkin)
        Me.grdRightToLeft_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdRightToLeft_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.grdRightToLeft_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.SelectionBackColor = System.Drawing.Color.Yellow
        Me.grdRightToLeft_Sheet1.SelectionForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.grdRightToLeft_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdRightToLeft_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Tab
        '
        Me.Tab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tab.Controls.Add(Me.Help1)
        Me.Tab.Controls.Add(Me.Help2)
        Me.Tab.Controls.Add(Me.Help3)
        resources.ApplyResources(Me.Tab, "Tab")
        Me.Tab.Name = "Tab"
        Me.Tab.ShowTabs = False
        Me.Tab.TabsSpacing = 0
        '
        'Help1
        '
        Me.Help1.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help1, "Help1")
        Me.Help1.Controls.Add(Me.lblHelp1)
        Me.Help1.Name = "Help1"
        '
        'lblHelp1
        '
        Me.lblHelp1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp1, "lblHelp1")
        Me.lblHelp1.Name = "lblHelp1"
        '
        'Help2
        '
        Me.Help2.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help2, "Help2")
        Me.Help2.Controls.Add(Me.lblHelp2)
        Me.Help2.Name = "Help2"
        '
        'lblHelp2
        '
        Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp2, "lblHelp2")
        Me.lblHelp2.Name = "lblHelp2"
        '
        'Help3
        '
        Me.Help3.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help3, "Help3")
        Me.Help3.Controls.Add(Me.lblHelp3)
        Me.Help3.Name = "Help3"
        '
        'lblHelp3
        '
        Me.lblHelp3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp3, "lblHelp3")
        Me.lblHelp3.Name = "lblHelp3"
        '
        'pnHelp
        '
        Me.pnHelp.Controls.Add(Me.btnCloseHelp)
        Me.pnHelp.Controls.Add(Me.btnHelpNext)
        Me.pnHelp.Controls.Add(Me.btnHelpBack)
        Me.pnHelp.Controls.Add(Me.Tab)
        resources.ApplyResources(Me.pnHelp, "pnHelp")
        Me.pnHelp.Name = "pnHelp"
        '
        'btnCloseHelp
        '
        Me.btnCloseHelp.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnCloseHelp, "btnCloseHelp")
        Me.btnCloseHelp.Name = "btnCloseHelp"
        Me.btnCloseHelp.UseVisualStyleBackColor = False
        '
        'btnHelpNext
        '
        Me.btnHelpNext.BackColor = System.Drawing.Color.Transparent
        Me.btnHelpNext.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnHelpNext, "btnHelpNext")
        Me.btnHelpNext.Name = "btnHelpNext"
        Me.btnHelpNext.PressedColor = System.Drawing.Color.Lime
        Me.btnHelpNext.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnHelpNext.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnHelpBack
        '
        Me.btnHelpBack.BackColor = System.Drawing.Color.Transparent
        Me.btnHelpBack.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnHelpBack, "btnHelpBack")
        Me.btnHelpBack.Name = "btnHelpBack"
        Me.btnHelpBack.PressedColor = System.Drawing.Color.Lime
        Me.btnHelpBack.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnHelpBack.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnAdjustRail
        '
        Me.btnAdjustRail.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnAdjustRail, "btnAdjustRail")
        Me.btnAdjustRail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustRail.Name = "btnAdjustRail"
        Me.btnAdjustRail.Tag = "RL"
        '
        'btnAdjustCapping
        '
        Me.btnAdjustCapping.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnAdjustCapping, "btnAdjustCapping")
        Me.btnAdjustCapping.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustCapping.Name = "btnAdjustCapping"
        Me.btnAdjustCapping.Tag = "RL"
        '
        'GlobalLaneToLane
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.GrayGradient1
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAdjustRail)
        Me.Controls.Add(Me.btnAdjustCapping)
        Me.Controls.Add(Me.pnHelp)
        Me.Controls.Add(Me.grdRightToLeft)
        Me.Controls.Add(Me.lblStep7ValueCent)
        Me.Controls.Add(Me.lblStep7ValueInches)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.grdLeftToRight)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblStep7Value)
        Me.Controls.Add(Me.lblStep7)
        Me.Controls.Add(Me.lblEndLane)
        Me.Controls.Add(Me.lblLaneTo2)
        Me.Controls.Add(Me.lblStartLane)
        Me.Controls.Add(Me.lblLaneTo)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GlobalLaneToLane"
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdLeftToRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLeftToRight_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab.ResumeLayout(False)
        Me.Help1.ResumeLayout(False)
        Me.Help2.ResumeLayout(False)
        Me.Help3.ResumeLayout(False)
        Me.pnHelp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnPlus1_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnPlus10_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus1_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus10_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblLaneTo As System.Windows.Forms.Label
    Friend WithEvents lblStartLane As System.Windows.Forms.Label
    Friend WithEvents lblLaneTo2 As System.Windows.Forms.Label
    Friend WithEvents lblEndLane As System.Windows.Forms.Label
    Friend WithEvents lblStep7Value As System.Windows.Forms.Label
    Friend WithEvents lblStep7 As System.Windows.Forms.Label
    Friend WithEvents btnLeftToRight As System.Windows.Forms.Button
    Friend WithEvents btnRightToLeft As System.Windows.Forms.Button
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1DockingTabPage3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents grdLeftToRight As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdLeftToRight_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnNext As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnPrevious As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReadLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReadRightToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendRightToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStep7ValueInches As System.Windows.Forms.Label
    Friend WithEvents lblStep7ValueCent As System.Windows.Forms.Label
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenLeftToRightFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRightToLeftFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdRightToLeft As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdRightToLeft_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents mnuSaveLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveRightToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents Help1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp1 As System.Windows.Forms.Label
    Friend WithEvents Help2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp2 As System.Windows.Forms.Label
    Friend WithEvents Help3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp3 As System.Windows.Forms.Label
    Friend WithEvents pnHelp As System.Windows.Forms.Panel
    Friend WithEvents btnHelpNext As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnHelpBack As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCloseHelp As System.Windows.Forms.Button
    Friend WithEvents btnAdjustRail As System.Windows.Forms.Button
    Friend WithEvents btnAdjustCapping As System.Windows.Forms.Button
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteRightToLeft As System.Windows.Forms.ToolStripMenuItem
End Class
