<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomSkippingT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomSkippingT))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grdLefttoRight = New FarPoint.Win.Spread.FpSpread()
        Me.grdLefttoRight_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnPlus1_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnPlus10_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus1_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus10_111 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnBack = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnLeftToRight = New System.Windows.Forms.Button()
        Me.btnRightToLeft = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLeftToRightFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenRightToLeftFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSend = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendLeftToRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSendRightToLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.grdRightToLeft = New FarPoint.Win.Spread.FpSpread()
        Me.grdRightToLeft_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblStep7ValueCent = New System.Windows.Forms.Label()
        Me.lblStep7ValueInches = New System.Windows.Forms.Label()
        Me.lblStep7Value = New System.Windows.Forms.Label()
        Me.lblStep7 = New System.Windows.Forms.Label()
        Me.lblEndLane = New System.Windows.Forms.Label()
        Me.lblLaneTo2 = New System.Windows.Forms.Label()
        Me.lblStartLane = New System.Windows.Forms.Label()
        Me.lblLaneTo = New System.Windows.Forms.Label()
        Me.btnPrevious = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnNext = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.lblNumberOfLanesInSkipPattern = New System.Windows.Forms.Label()
        Me.lblNumberOfLanesInSkipPatternValue = New System.Windows.Forms.Label()
        Me.btnMinusSkip = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnPlusSkip = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.lblNumberOfLanesInCenterValue = New System.Windows.Forms.Label()
        Me.lblNumberOfLanesInCenter = New System.Windows.Forms.Label()
        Me.btnSkip1Lane = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnSkip1Pair = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.lblSkipping = New System.Windows.Forms.Label()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.pnHelp = New System.Windows.Forms.Panel()
        Me.btnCloseHelp = New System.Windows.Forms.Button()
        Me.btnHelpNext = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnHelpBack = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.Tab = New C1.Win.C1Command.C1DockingTab()
        Me.Help1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp1 = New System.Windows.Forms.Label()
        Me.Help2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp2 = New System.Windows.Forms.Label()
        Me.Help3 = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblHelp3 = New System.Windows.Forms.Label()
        CType(Me.grdLefttoRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLefttoRight_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnHelp.SuspendLayout()
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab.SuspendLayout()
        Me.Help1.SuspendLayout()
        Me.Help2.SuspendLayout()
        Me.Help3.SuspendLayout()
        Me.SuspendLayout()
        'lblTitle
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        'grdLefttoRight
        resources.ApplyResources(Me.grdLefttoRight, "grdLefttoRight")
        Me.grdLefttoRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdLefttoRight.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdLefttoRight.Name = "grdLefttoRight"
        Me.grdLefttoRight.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdLefttoRight_Sheet1})
        Me.grdLefttoRight.VerticalScrollBarWidth = 30
        'grdLefttoRight_Sheet1
        Me.grdLefttoRight_Sheet1.Reset()
        Me.grdLefttoRight_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.grdLefttoRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdLefttoRight_Sheet1.ColumnCount = 6
        Me.grdLefttoRight_Sheet1.ActiveSkin = CType(resources.GetObject("grdLefttoRight_Sheet1.ActiveSkin"), FarPoint.Win.Spread.SheetSkin)
        Me.grdLefttoRight_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdLefttoRight_Sheet1.Columns.Get(3).Width = 80.0!
        Me.grdLefttoRight_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdLefttoRight_Sheet1.LockBackColor = System.Drawing.Color.Yellow
        Me.grdLefttoRight_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.grdLefttoRight_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grdLefttoRight_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.SelectionBackColor = System.Drawing.Color.Yellow
        Me.grdLefttoRight_Sheet1.SelectionForeColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.grdLefttoRight_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdLefttoRight_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Locked = False
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        ' Reset to A1 reference style for common usage
        Me.grdLefttoRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        'Panel1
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
        'btnHelp
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = False
        'btnPlus1_111
        resources.ApplyResources(Me.btnPlus1_111, "btnPlus1_111")
        Me.btnPlus1_111.Name = "btnPlus1_111"
        Me.btnPlus1_111.PressedColor = System.Drawing.Color.Lime
        Me.btnPlus1_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnPlus1_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnPlus10_111
        resources.ApplyResources(Me.btnPlus10_111, "btnPlus10_111")
        Me.btnPlus10_111.Name = "btnPlus10_111"
        Me.btnPlus10_111.PressedColor = System.Drawing.Color.Lime
        Me.btnPlus10_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnPlus10_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnMinus1_111
        resources.ApplyResources(Me.btnMinus1_111, "btnMinus1_111")
        Me.btnMinus1_111.Name = "btnMinus1_111"
        Me.btnMinus1_111.PressedColor = System.Drawing.Color.Lime
        Me.btnMinus1_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnMinus1_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnMinus10_111
        resources.ApplyResources(Me.btnMinus10_111, "btnMinus10_111")
        Me.btnMinus10_111.Name = "btnMinus10_111"
        Me.btnMinus10_111.PressedColor = System.Drawing.Color.Lime
        Me.btnMinus10_111.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnMinus10_111.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnBack
        Me.btnBack.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.Name = "btnBack"
        Me.btnBack.PressedColor = System.Drawing.Color.Lime
        Me.btnBack.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Back
        Me.btnBack.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnLeftToRight
        Me.btnLeftToRight.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnLeftToRight, "btnLeftToRight")
        Me.btnLeftToRight.Name = "btnLeftToRight"
        Me.btnLeftToRight.UseVisualStyleBackColor = False
        'btnRightToLeft
        Me.btnRightToLeft.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnRightToLeft, "btnRightToLeft")
        Me.btnRightToLeft.Name = "btnRightToLeft"
        Me.btnRightToLeft.UseVisualStyleBackColor = False
        'MenuStrip1
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuSend})
        Me.MenuStrip1.Name = "MenuStrip1"
        'mnuFile
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave, Me.mnuDelete})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        'mnuOpen
        Me.mnuOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenLeftToRightFile, Me.mnuOpenRightToLeftFile})
        Me.mnuOpen.Name = "mnuOpen"
        resources.ApplyResources(Me.mnuOpen, "mnuOpen")
        'mnuOpenLeftToRightFile
        resources.ApplyResources(Me.mnuOpenLeftToRightFile, "mnuOpenLeftToRightFile")
        Me.mnuOpenLeftToRightFile.Name = "mnuOpenLeftToRightFile"
        'mnuOpenRightToLeftFile
        resources.ApplyResources(Me.mnuOpenRightToLeftFile, "mnuOpenRightToLeftFile")
        Me.mnuOpenRightToLeftFile.Name = "mnuOpenRightToLeftFile"
        'mnuSave
        Me.mnuSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveLeftToRight, Me.mnuSaveRightToLeft})
        Me.mnuSave.Name = "mnuSave"
        resources.ApplyResources(Me.mnuSave, "mnuSave")
        'mnuSaveLeftToRight
        resources.ApplyResources(Me.mnuSaveLeftToRight, "mnuSaveLeftToRight")
        Me.mnuSaveLeftToRight.Name = "mnuSaveLeftToRight"
        'mnuSaveRightToLeft
        resources.ApplyResources(Me.mnuSaveRightToLeft, "mnuSaveRightToLeft")
        Me.mnuSaveRightToLeft.Name = "mnuSaveRightToLeft"
        'mnuDelete
        Me.mnuDelete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDeleteLeftToRight, Me.mnuDeleteRightToLeft})
        Me.mnuDelete.Name = "mnuDelete"
        resources.ApplyResources(Me.mnuDelete, "mnuDelete")
        'mnuDeleteLeftToRight
        resources.ApplyResources(Me.mnuDeleteLeftToRight, "mnuDeleteLeftToRight")
        Me.mnuDeleteLeftToRight.Name = "mnuDeleteLeftToRight"
        'mnuDeleteRightToLeft
        resources.ApplyResources(Me.mnuDeleteRightToLeft, "mnuDeleteRightToLeft")
        Me.mnuDeleteRightToLeft.Name = "mnuDeleteRightToLeft"
        'mnuSend
        Me.mnuSend.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSendLeftToRight, Me.mnuSendRightToLeft})
        Me.mnuSend.Name = "mnuSend"
        resources.ApplyResources(Me.mnuSend, "mnuSend")
        'mnuSendLeftToRight
        resources.ApplyResources(Me.mnuSendLeftToRight, "mnuSendLeftToRight")
        Me.mnuSendLeftToRight.Name = "mnuSendLeftToRight"
        'mnuSendRightToLeft
        resources.ApplyResources(Me.mnuSendRightToLeft, "mnuSendRightToLeft")
        Me.mnuSendRightToLeft.Name = "mnuSendRightToLeft"
        'grdRightToLeft
        resources.ApplyResources(Me.grdRightToLeft, "grdRightToLeft")
        Me.grdRightToLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdRightToLeft.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdRightToLeft.Name = "grdRightToLeft"
        Me.grdRightToLeft.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdRightToLeft_Sheet1})
        Me.grdRightToLeft.VerticalScrollBarWidth = 30
        'grdRightToLeft_Sheet1
        Me.grdRightToLeft_Sheet1.Reset()
        Me.grdRightToLeft_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdRightToLeft_Sheet1.ColumnCount = 6
        Me.grdRightToLeft_Sheet1.ActiveSkin = CType(resources.GetObject("grdRightToLeft_Sheet1.ActiveSkin"), FarPoint.Win.Spread.SheetSkin)
        Me.grdRightToLeft_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdRightToLeft_Sheet1.Columns.Get(3).Width = 80.0!
        Me.grdRightToLeft_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdRightToLeft_Sheet1.LockBackColor = System.Drawing.Color.Yellow
        Me.grdRightToLeft_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.grdRightToLeft_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grdRightToLeft_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.SelectionBackColor = System.Drawing.Color.Yellow
        Me.grdRightToLeft_Sheet1.SelectionForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.grdRightToLeft_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdRightToLeft_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Locked = False
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        ' Reset to A1 reference style for common usage
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        'lblStep7ValueCent
        Me.lblStep7ValueCent.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7ValueCent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7ValueCent, "lblStep7ValueCent")
        Me.lblStep7ValueCent.Name = "lblStep7ValueCent"
        'lblStep7ValueInches
        Me.lblStep7ValueInches.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7ValueInches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7ValueInches, "lblStep7ValueInches")
        Me.lblStep7ValueInches.Name = "lblStep7ValueInches"
        'lblStep7Value
        Me.lblStep7Value.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7Value, "lblStep7Value")
        Me.lblStep7Value.Name = "lblStep7Value"
        'lblStep7
        Me.lblStep7.BackColor = System.Drawing.Color.Transparent
        Me.lblStep7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStep7, "lblStep7")
        Me.lblStep7.Name = "lblStep7"
        'lblEndLane
        Me.lblEndLane.BackColor = System.Drawing.Color.Yellow
        Me.lblEndLane.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblEndLane, "lblEndLane")
        Me.lblEndLane.Name = "lblEndLane"
        'lblLaneTo2
        Me.lblLaneTo2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneTo2, "lblLaneTo2")
        Me.lblLaneTo2.Name = "lblLaneTo2"
        'lblStartLane
        Me.lblStartLane.BackColor = System.Drawing.Color.Yellow
        Me.lblStartLane.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblStartLane, "lblStartLane")
        Me.lblStartLane.Name = "lblStartLane"
        'lblLaneTo
        Me.lblLaneTo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneTo, "lblLaneTo")
        Me.lblLaneTo.Name = "lblLaneTo"
        'btnPrevious
        Me.btnPrevious.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.FaceColor = System.Drawing.Color.Lime
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Back
        Me.btnPrevious.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnNext
        Me.btnNext.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.FaceColor = System.Drawing.Color.Lime
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Forward
        Me.btnNext.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'lblNumberOfLanesInSkipPattern
        Me.lblNumberOfLanesInSkipPattern.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfLanesInSkipPattern.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblNumberOfLanesInSkipPattern, "lblNumberOfLanesInSkipPattern")
        Me.lblNumberOfLanesInSkipPattern.Name = "lblNumberOfLanesInSkipPattern"
        'lblNumberOfLanesInSkipPatternValue
        Me.lblNumberOfLanesInSkipPatternValue.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfLanesInSkipPatternValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblNumberOfLanesInSkipPatternValue, "lblNumberOfLanesInSkipPatternValue")
        Me.lblNumberOfLanesInSkipPatternValue.Name = "lblNumberOfLanesInSkipPatternValue"
        'btnMinusSkip
        Me.btnMinusSkip.BackColor = System.Drawing.Color.Transparent
        Me.btnMinusSkip.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnMinusSkip, "btnMinusSkip")
        Me.btnMinusSkip.Name = "btnMinusSkip"
        Me.btnMinusSkip.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Back
        Me.btnMinusSkip.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnPlusSkip
        Me.btnPlusSkip.BackColor = System.Drawing.Color.Transparent
        Me.btnPlusSkip.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnPlusSkip, "btnPlusSkip")
        Me.btnPlusSkip.Name = "btnPlusSkip"
        Me.btnPlusSkip.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Forward
        Me.btnPlusSkip.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'lblNumberOfLanesInCenterValue
        Me.lblNumberOfLanesInCenterValue.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfLanesInCenterValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblNumberOfLanesInCenterValue, "lblNumberOfLanesInCenterValue")
        Me.lblNumberOfLanesInCenterValue.Name = "lblNumberOfLanesInCenterValue"
        'lblNumberOfLanesInCenter
        Me.lblNumberOfLanesInCenter.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfLanesInCenter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblNumberOfLanesInCenter, "lblNumberOfLanesInCenter")
        Me.lblNumberOfLanesInCenter.Name = "lblNumberOfLanesInCenter"
        'btnSkip1Lane
        resources.ApplyResources(Me.btnSkip1Lane, "btnSkip1Lane")
        Me.btnSkip1Lane.Name = "btnSkip1Lane"
        Me.btnSkip1Lane.PressedColor = System.Drawing.Color.Lime
        Me.btnSkip1Lane.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnSkip1Lane.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnSkip1Pair
        resources.ApplyResources(Me.btnSkip1Pair, "btnSkip1Pair")
        Me.btnSkip1Pair.Name = "btnSkip1Pair"
        Me.btnSkip1Pair.PressedColor = System.Drawing.Color.Lime
        Me.btnSkip1Pair.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnSkip1Pair.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'lblSkipping
        Me.lblSkipping.BackColor = System.Drawing.Color.Transparent
        Me.lblSkipping.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblSkipping, "lblSkipping")
        Me.lblSkipping.Name = "lblSkipping"
        'lblWarning
        Me.lblWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblWarning, "lblWarning")
        Me.lblWarning.Name = "lblWarning"
        'ShapeContainer1
        resources.ApplyResources(Me.ShapeContainer1, "ShapeContainer1")
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer1.TabStop = False
        'RectangleShape1
        resources.ApplyResources(Me.RectangleShape1, "RectangleShape1")
        Me.RectangleShape1.Name = "RectangleShape1"
        'pnHelp
        Me.pnHelp.Controls.Add(Me.btnCloseHelp)
        Me.pnHelp.Controls.Add(Me.btnHelpNext)
        Me.pnHelp.Controls.Add(Me.btnHelpBack)
        Me.pnHelp.Controls.Add(Me.Tab)
        resources.ApplyResources(Me.pnHelp, "pnHelp")
        Me.pnHelp.Name = "pnHelp"
        'btnCloseHelp
        Me.btnCloseHelp.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.btnCloseHelp, "btnCloseHelp")
        Me.btnCloseHelp.Name = "btnCloseHelp"
        Me.btnCloseHelp.UseVisualStyleBackColor = False
        'btnHelpNext
        Me.btnHelpNext.BackColor = System.Drawing.Color.Transparent
        Me.btnHelpNext.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnHelpNext, "btnHelpNext")
        Me.btnHelpNext.Name = "btnHelpNext"
        Me.btnHelpNext.PressedColor = System.Drawing.Color.Lime
        Me.btnHelpNext.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Forward
        Me.btnHelpNext.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'btnHelpBack
        Me.btnHelpBack.BackColor = System.Drawing.Color.Transparent
        Me.btnHelpBack.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnHelpBack, "btnHelpBack")
        Me.btnHelpBack.Name = "btnHelpBack"
        Me.btnHelpBack.PressedColor = System.Drawing.Color.Lime
        Me.btnHelpBack.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Back
        Me.btnHelpBack.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        'Tab
        Me.Tab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tab.Controls.Add(Me.Help1)
        Me.Tab.Controls.Add(Me.Help2)
        Me.Tab.Controls.Add(Me.Help3)
        resources.ApplyResources(Me.Tab, "Tab")
        Me.Tab.Name = "Tab"
        Me.Tab.ShowTabs = False
        Me.Tab.TabsSpacing = 0
        'Help1
        Me.Help1.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help1, "Help1")
        Me.Help1.Controls.Add(Me.lblHelp1)
        Me.Help1.Name = "Help1"
        'lblHelp1
        Me.lblHelp1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp1, "lblHelp1")
        Me.lblHelp1.Name = "lblHelp1"
        'Help2
        Me.Help2.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help2, "Help2")
        Me.Help2.Controls.Add(Me.lblHelp2)
        Me.Help2.Name = "Help2"
        'lblHelp2
        Me.lblHelp2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp2, "lblHelp2")
        Me.lblHelp2.Name = "lblHelp2"
        'Help3
        Me.Help3.BackgroundImage = My.Resources.Resources.GrayGradient1
        resources.ApplyResources(Me.Help3, "Help3")
        Me.Help3.Controls.Add(Me.lblHelp3)
        Me.Help3.Name = "Help3"
        'lblHelp3
        Me.lblHelp3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp3, "lblHelp3")
        Me.lblHelp3.Name = "lblHelp3"
        'CustomSkippingT
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.GrayGradient1
        Me.Controls.Add(Me.pnHelp)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblSkipping)
        Me.Controls.Add(Me.btnSkip1Pair)
        Me.Controls.Add(Me.btnSkip1Lane)
        Me.Controls.Add(Me.lblNumberOfLanesInCenterValue)
        Me.Controls.Add(Me.lblNumberOfLanesInCenter)
        Me.Controls.Add(Me.btnPlusSkip)
        Me.Controls.Add(Me.btnMinusSkip)
        Me.Controls.Add(Me.lblNumberOfLanesInSkipPatternValue)
        Me.Controls.Add(Me.lblNumberOfLanesInSkipPattern)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblEndLane)
        Me.Controls.Add(Me.lblLaneTo2)
        Me.Controls.Add(Me.lblStartLane)
        Me.Controls.Add(Me.lblLaneTo)
        Me.Controls.Add(Me.lblStep7ValueCent)
        Me.Controls.Add(Me.lblStep7ValueInches)
        Me.Controls.Add(Me.lblStep7Value)
        Me.Controls.Add(Me.lblStep7)
        Me.Controls.Add(Me.grdRightToLeft)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grdLefttoRight)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CustomSkippingT"
        CType(Me.grdLefttoRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLefttoRight_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnHelp.ResumeLayout(False)
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab.ResumeLayout(False)
        Me.Help1.ResumeLayout(False)
        Me.Help2.ResumeLayout(False)
        Me.Help3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents grdLefttoRight As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdLefttoRight_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnPlus1_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnPlus10_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus1_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus10_111 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnBack As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnLeftToRight As System.Windows.Forms.Button
    Friend WithEvents btnRightToLeft As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenLeftToRightFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRightToLeftFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveRightToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendRightToLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grdRightToLeft As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdRightToLeft_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblStep7ValueCent As System.Windows.Forms.Label
    Friend WithEvents lblStep7ValueInches As System.Windows.Forms.Label
    Friend WithEvents lblStep7Value As System.Windows.Forms.Label
    Friend WithEvents lblStep7 As System.Windows.Forms.Label
    Friend WithEvents lblEndLane As System.Windows.Forms.Label
    Friend WithEvents lblLaneTo2 As System.Windows.Forms.Label
    Friend WithEvents lblStartLane As System.Windows.Forms.Label
    Friend WithEvents lblLaneTo As System.Windows.Forms.Label
    Friend WithEvents btnPrevious As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnNext As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents lblNumberOfLanesInSkipPattern As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfLanesInSkipPatternValue As System.Windows.Forms.Label
    Friend WithEvents btnMinusSkip As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnPlusSkip As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents lblNumberOfLanesInCenterValue As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfLanesInCenter As System.Windows.Forms.Label
    Friend WithEvents btnSkip1Lane As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnSkip1Pair As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents lblSkipping As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents pnHelp As System.Windows.Forms.Panel
    Friend WithEvents btnCloseHelp As System.Windows.Forms.Button
    Friend WithEvents btnHelpNext As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnHelpBack As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Tab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents Help1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp1 As System.Windows.Forms.Label
    Friend WithEvents Help2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp2 As System.Windows.Forms.Label
    Friend WithEvents Help3 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblHelp3 As System.Windows.Forms.Label
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteLeftToRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteRightToLeft As System.Windows.Forms.ToolStripMenuItem
End Class
