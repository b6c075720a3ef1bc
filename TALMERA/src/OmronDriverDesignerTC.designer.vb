Partial Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OmronDriverDesignerTC))
        Dim ComplexBorder3 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder7 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder8 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder10 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder12 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder21 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder34 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder36 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder41 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder43 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder57 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder58 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder59 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder60 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder62 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder77 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder79 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder80 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder81 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder82 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder83 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder84 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder85 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder86 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder87 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder88 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder89 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder91 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder92 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder93 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder94 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder95 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder96 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder97 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PushPatternDropDown = New NineRays.Windows.Forms.Magnetic.Push3DButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboPatternsFolder = New System.Windows.Forms.ComboBox()
        Me.lblGridtext = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.mnuMain = New System.Windows.Forms.ToolStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePatternAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferBrushConversionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePattern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGraph = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuOverheadGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.muCompositeGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3DGraph = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTapeGraphs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSendtoMachine = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReadFromMachine = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuShow = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuShowForwardReadOnlyGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowReverseReadOnlyGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHistory = New System.Windows.Forms.ToolStripButton()
        Me.mnuExcel = New System.Windows.Forms.ToolStripButton()
        Me.mnuHelpQ = New System.Windows.Forms.ToolStripButton()
        Me.PushInitialSettings = New NineRays.Windows.Forms.Magnetic.Push3DButton()
        Me.grdTCSettings = New System.Windows.Forms.DataGridView()
        Me.lblClickItem = New System.Windows.Forms.Label()
        Me.lbl55 = New System.Windows.Forms.Label()
        Me.lbl45 = New System.Windows.Forms.Label()
        Me.lbl35 = New System.Windows.Forms.Label()
        Me.lbl25 = New System.Windows.Forms.Label()
        Me.lbl15 = New System.Windows.Forms.Label()
        Me.lbl5 = New System.Windows.Forms.Label()
        Me.FpLane = New FarPoint.Win.Spread.FpSpread()
        Me.FpLane_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnReverseReadOnly = New NineRays.Windows.Forms.Magnetic.MagneticPanel()
        Me.grdReverseReadOnly = New FarPoint.Win.Spread.FpSpread()
        Me.grdReverseReadOnly_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnForward = New NineRays.Windows.Forms.Magnetic.MagneticPanel()
        Me.grdForwardReadOnly = New FarPoint.Win.Spread.FpSpread()
        Me.grdForwardReadOnly_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.PushCmdFAdd = New NineRays.Windows.Forms.Magnetic.Push3DButton()
        Me.FpForward = New FarPoint.Win.Spread.FpSpread()
        Me.mnuGridForward = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowsToTheEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FpForward_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cmdFCancel = New System.Windows.Forms.Button()
        Me.cmdFAdd = New System.Windows.Forms.Button()
        Me.drpFEnd = New System.Windows.Forms.ComboBox()
        Me.drpFSpeed = New System.Windows.Forms.ComboBox()
        Me.drpFLoads = New System.Windows.Forms.ComboBox()
        Me.drpFStop = New System.Windows.Forms.ComboBox()
        Me.drpFStart = New System.Windows.Forms.ComboBox()
        Me.lblFEnd = New System.Windows.Forms.Label()
        Me.lblFSpeed = New System.Windows.Forms.Label()
        Me.lblFLoads = New System.Windows.Forms.Label()
        Me.lblFStop = New System.Windows.Forms.Label()
        Me.lblFStart = New System.Windows.Forms.Label()
        Me.lblGridtextR = New System.Windows.Forms.Label()
        Me.FpReverse = New FarPoint.Win.Spread.FpSpread()
        Me.mnuGridReverse = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditRowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteRowsToTheEndToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FpReverse_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cmdRCancel = New System.Windows.Forms.Button()
        Me.cmdRAdd = New System.Windows.Forms.Button()
        Me.drpREnd = New System.Windows.Forms.ComboBox()
        Me.drpRSpeed = New System.Windows.Forms.ComboBox()
        Me.drpRLoads = New System.Windows.Forms.ComboBox()
        Me.drpRStop = New System.Windows.Forms.ComboBox()
        Me.drpRStart = New System.Windows.Forms.ComboBox()
        Me.lblREnd = New System.Windows.Forms.Label()
        Me.lblRSpeed = New System.Windows.Forms.Label()
        Me.lblRLoads = New System.Windows.Forms.Label()
        Me.lblRStop = New System.Windows.Forms.Label()
        Me.lblRStart = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PushPatternName = New NineRays.Windows.Forms.Magnetic.Push3DButton()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.C1CommandDock1 = New C1.Win.C1Command.C1CommandDock()
        Me.C1DockingTab = New C1.Win.C1Command.C1DockingTab()
        Me.tbOilTotals = New C1.Win.C1Command.C1DockingTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblOVT = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblOVF = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblOVR = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblBCF = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblBCT = New System.Windows.Forms.Label()
        Me.lblBCR = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.tbRatios = New C1.Win.C1Command.C1DockingTabPage()
        Me.lblTrack = New System.Windows.Forms.Label()
        Me.grdArrowZone = New FarPoint.Win.Spread.FpSpread()
        Me.grdArrowZone_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblArrow = New System.Windows.Forms.Label()
        Me.grdTrackZone = New FarPoint.Win.Spread.FpSpread()
        Me.grdTrackZone_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.tbCompositeGraph = New C1.Win.C1Command.C1DockingTabPage()
        Me.Chart = New C1.Win.C1Chart.C1Chart()
        Me.tbNotes = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblHard = New System.Windows.Forms.Label()
        Me.lblEasy = New System.Windows.Forms.Label()
        Me.Level = New NineRays.Win.Widgets.LevelSlider()
        Me.SettingsTab = New C1.Win.C1Command.C1DockingTab()
        Me.ctbSettings = New C1.Win.C1Command.C1DockingTabPage()
        Me.ctbOverhead = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.drpFMicsPerLoad = New System.Windows.Forms.ComboBox()
        Me.lblFMicsPerLoad = New System.Windows.Forms.Label()
        Me.drpRMicsPerLoad = New System.Windows.Forms.ComboBox()
        Me.lblRMicsPerLoad = New System.Windows.Forms.Label()
        Me.TabLoadScreens = New C1.Win.C1Command.C1DockingTab()
        Me.tbForward = New C1.Win.C1Command.C1DockingTabPage()
        Me.tbReverse = New C1.Win.C1Command.C1DockingTabPage()
        Me.cboPatternArchive = New System.Windows.Forms.ComboBox()
        Me.lblPatternArchive = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdOFF = New System.Windows.Forms.RadioButton()
        Me.rdON = New System.Windows.Forms.RadioButton()
        Me.lblMicsPerLoadInfo = New System.Windows.Forms.Label()
        Me.mnuMain.SuspendLayout()
        CType(Me.grdTCSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnReverseReadOnly.SuspendLayout()
        CType(Me.grdReverseReadOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdReverseReadOnly_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnForward.SuspendLayout()
        CType(Me.grdForwardReadOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdForwardReadOnly_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpForward, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuGridForward.SuspendLayout()
        CType(Me.FpForward_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FpReverse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuGridReverse.SuspendLayout()
        CType(Me.FpReverse_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1CommandDock1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1CommandDock1.SuspendLayout()
        CType(Me.C1DockingTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab.SuspendLayout()
        Me.tbOilTotals.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tbRatios.SuspendLayout()
        CType(Me.grdArrowZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdArrowZone_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTrackZone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTrackZone_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbCompositeGraph.SuspendLayout()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbNotes.SuspendLayout()
        CType(Me.SettingsTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsTab.SuspendLayout()
        Me.ctbSettings.SuspendLayout()
        Me.ctbOverhead.SuspendLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabLoadScreens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabLoadScreens.SuspendLayout()
        Me.tbForward.SuspendLayout()
        Me.tbReverse.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'PushPatternDropDown
        '
        Me.PushPatternDropDown.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.PushPatternDropDown, "PushPatternDropDown")
        Me.PushPatternDropDown.Name = "PushPatternDropDown"
        Me.PushPatternDropDown.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.PushPatternDropDown, resources.GetString("PushPatternDropDown.ToolTip"))
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'cboPatternsFolder
        '
        Me.cboPatternsFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cboPatternsFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboPatternsFolder, "cboPatternsFolder")
        Me.cboPatternsFolder.FormattingEnabled = True
        Me.cboPatternsFolder.Name = "cboPatternsFolder"
        Me.cboPatternsFolder.TabStop = False
        '
        'lblGridtext
        '
        resources.ApplyResources(Me.lblGridtext, "lblGridtext")
        Me.lblGridtext.Name = "lblGridtext"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'mnuMain
        '
        Me.mnuMain.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.mnuMain, "mnuMain")
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnusep1, Me.mnuGraph, Me.mnuSep2, Me.mnuSendtoMachine, Me.mnuSep3, Me.mnuReadFromMachine, Me.mnuShow, Me.mnuHistory, Me.mnuExcel, Me.mnuHelpQ})
        Me.mnuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.mnuMain.ShowItemToolTips = False
        '
        'mnuFile
        '
        Me.mnuFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewPattern, Me.mnuOpenPattern, Me.mnuSavePattern, Me.mnuSavePatternAs, Me.TransferBrushConversionToolStripMenuItem1, Me.mnuMovePattern, Me.mnuDeletePattern})
        Me.mnuFile.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuNewPattern
        '
        Me.mnuNewPattern.Name = "mnuNewPattern"
        resources.ApplyResources(Me.mnuNewPattern, "mnuNewPattern")
        '
        'mnuOpenPattern
        '
        Me.mnuOpenPattern.Name = "mnuOpenPattern"
        resources.ApplyResources(Me.mnuOpenPattern, "mnuOpenPattern")
        '
        'mnuSavePattern
        '
        Me.mnuSavePattern.Name = "mnuSavePattern"
        resources.ApplyResources(Me.mnuSavePattern, "mnuSavePattern")
        '
        'mnuSavePatternAs
        '
        Me.mnuSavePatternAs.Name = "mnuSavePatternAs"
        resources.ApplyResources(Me.mnuSavePatternAs, "mnuSavePatternAs")
        '
        'TransferBrushConversionToolStripMenuItem1
        '
        Me.TransferBrushConversionToolStripMenuItem1.Name = "TransferBrushConversionToolStripMenuItem1"
        resources.ApplyResources(Me.TransferBrushConversionToolStripMenuItem1, "TransferBrushConversionToolStripMenuItem1")
        '
        'mnuMovePattern
        '
        Me.mnuMovePattern.Name = "mnuMovePattern"
        resources.ApplyResources(Me.mnuMovePattern, "mnuMovePattern")
        '
        'mnuDeletePattern
        '
        Me.mnuDeletePattern.Name = "mnuDeletePattern"
        resources.ApplyResources(Me.mnuDeletePattern, "mnuDeletePattern")
        '
        'mnusep1
        '
        Me.mnusep1.Name = "mnusep1"
        resources.ApplyResources(Me.mnusep1, "mnusep1")
        '
        'mnuGraph
        '
        Me.mnuGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuGraph.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOverheadGraph, Me.muCompositeGraph, Me.mnu3DGraph, Me.mnuTapeGraphs})
        Me.mnuGraph.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuGraph, "mnuGraph")
        Me.mnuGraph.Name = "mnuGraph"
        '
        'mnuOverheadGraph
        '
        Me.mnuOverheadGraph.Name = "mnuOverheadGraph"
        resources.ApplyResources(Me.mnuOverheadGraph, "mnuOverheadGraph")
        '
        'muCompositeGraph
        '
        Me.muCompositeGraph.Name = "muCompositeGraph"
        resources.ApplyResources(Me.muCompositeGraph, "muCompositeGraph")
        '
        'mnu3DGraph
        '
        Me.mnu3DGraph.Name = "mnu3DGraph"
        resources.ApplyResources(Me.mnu3DGraph, "mnu3DGraph")
        '
        'mnuTapeGraphs
        '
        resources.ApplyResources(Me.mnuTapeGraphs, "mnuTapeGraphs")
        Me.mnuTapeGraphs.Name = "mnuTapeGraphs"
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        resources.ApplyResources(Me.mnuSep2, "mnuSep2")
        '
        'mnuSendtoMachine
        '
        Me.mnuSendtoMachine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuSendtoMachine.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuSendtoMachine, "mnuSendtoMachine")
        Me.mnuSendtoMachine.Name = "mnuSendtoMachine"
        '
        'mnuSep3
        '
        Me.mnuSep3.Name = "mnuSep3"
        resources.ApplyResources(Me.mnuSep3, "mnuSep3")
        '
        'mnuReadFromMachine
        '
        Me.mnuReadFromMachine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuReadFromMachine.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuReadFromMachine, "mnuReadFromMachine")
        Me.mnuReadFromMachine.Name = "mnuReadFromMachine"
        '
        'mnuShow
        '
        Me.mnuShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowForwardReadOnlyGrid, Me.mnuShowReverseReadOnlyGrid})
        Me.mnuShow.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuShow, "mnuShow")
        Me.mnuShow.Name = "mnuShow"
        '
        'mnuShowForwardReadOnlyGrid
        '
        Me.mnuShowForwardReadOnlyGrid.Name = "mnuShowForwardReadOnlyGrid"
        resources.ApplyResources(Me.mnuShowForwardReadOnlyGrid, "mnuShowForwardReadOnlyGrid")
        '
        'mnuShowReverseReadOnlyGrid
        '
        Me.mnuShowReverseReadOnlyGrid.Name = "mnuShowReverseReadOnlyGrid"
        resources.ApplyResources(Me.mnuShowReverseReadOnlyGrid, "mnuShowReverseReadOnlyGrid")
        '
        'mnuHistory
        '
        Me.mnuHistory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuHistory.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuHistory, "mnuHistory")
        Me.mnuHistory.Name = "mnuHistory"
        '
        'mnuExcel
        '
        Me.mnuExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuExcel.ForeColor = System.Drawing.Color.Maroon
        resources.ApplyResources(Me.mnuExcel, "mnuExcel")
        Me.mnuExcel.Name = "mnuExcel"
        '
        'mnuHelpQ
        '
        Me.mnuHelpQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.mnuHelpQ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.mnuHelpQ, "mnuHelpQ")
        Me.mnuHelpQ.Name = "mnuHelpQ"
        '
        'PushInitialSettings
        '
        Me.PushInitialSettings.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.PushInitialSettings, "PushInitialSettings")
        Me.PushInitialSettings.Name = "PushInitialSettings"
        Me.PushInitialSettings.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.PushInitialSettings, resources.GetString("PushInitialSettings.ToolTip"))
        '
        'grdTCSettings
        '
        Me.grdTCSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTCSettings.ColumnHeadersVisible = False
        Me.grdTCSettings.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.grdTCSettings, "grdTCSettings")
        Me.grdTCSettings.Name = "grdTCSettings"
        Me.grdTCSettings.RowHeadersVisible = False
        '
        'lblClickItem
        '
        Me.lblClickItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblClickItem, "lblClickItem")
        Me.lblClickItem.Name = "lblClickItem"
        '
        'lbl55
        '
        resources.ApplyResources(Me.lbl55, "lbl55")
        Me.lbl55.BackColor = System.Drawing.Color.Yellow
        Me.lbl55.Name = "lbl55"
        '
        'lbl45
        '
        resources.ApplyResources(Me.lbl45, "lbl45")
        Me.lbl45.BackColor = System.Drawing.Color.Yellow
        Me.lbl45.Name = "lbl45"
        '
        'lbl35
        '
        resources.ApplyResources(Me.lbl35, "lbl35")
        Me.lbl35.BackColor = System.Drawing.Color.Yellow
        Me.lbl35.Name = "lbl35"
        '
        'lbl25
        '
        resources.ApplyResources(Me.lbl25, "lbl25")
        Me.lbl25.BackColor = System.Drawing.Color.Yellow
        Me.lbl25.Name = "lbl25"
        '
        'lbl15
        '
        resources.ApplyResources(Me.lbl15, "lbl15")
        Me.lbl15.BackColor = System.Drawing.Color.Yellow
        Me.lbl15.Name = "lbl15"
        '
        'lbl5
        '
        resources.ApplyResources(Me.lbl5, "lbl5")
        Me.lbl5.BackColor = System.Drawing.Color.Yellow
        Me.lbl5.Name = "lbl5"
        '
        'FpLane
        '
        resources.ApplyResources(Me.FpLane, "FpLane")
        Me.FpLane.BackColor = System.Drawing.SystemColors.Control
        Me.FpLane.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FpLane.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpLane.Name = "FpLane"
        Me.FpLane.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpLane_Sheet1})
        Me.FpLane.TextTipDelay = 100
        Me.FpLane.TextTipPolicy = CType(4, FarPoint.Win.Spread.TextTipPolicy)
        Me.FpLane.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'FpLane_Sheet1
        '
        Me.FpLane_Sheet1.Reset()
        Me.FpLane_Sheet1.SheetName = "Sheet1"
        Me.FpLane_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpLane_Sheet1.ColumnCount = 39
        Me.FpLane_Sheet1.ColumnHeader.RowCount = 0
        Me.FpLane_Sheet1.RowCount = 61
        Me.FpLane_Sheet1.RowHeader.ColumnCount = 0
        Me.FpLane_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(119, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, CType(2, FarPoint.Win.Spread.GridLines), System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.FpLane_Sheet1.Cells.Get(0, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(0, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(1, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(2, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(3, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 0).Border = ComplexBorder3
        Me.FpLane_Sheet1.Cells.Get(4, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 1).Border = ComplexBorder7
        Me.FpLane_Sheet1.Cells.Get(4, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 2).Border = ComplexBorder8
        Me.FpLane_Sheet1.Cells.Get(4, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 3).Border = ComplexBorder10
        Me.FpLane_Sheet1.Cells.Get(4, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 4).Border = ComplexBorder12
        Me.FpLane_Sheet1.Cells.Get(4, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 5).Border = ComplexBorder21
        Me.FpLane_Sheet1.Cells.Get(4, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 6).Border = ComplexBorder34
        Me.FpLane_Sheet1.Cells.Get(4, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 7).Border = ComplexBorder36
        Me.FpLane_Sheet1.Cells.Get(4, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 8).Border = ComplexBorder41
        Me.FpLane_Sheet1.Cells.Get(4, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 9).Border = ComplexBorder43
        Me.FpLane_Sheet1.Cells.Get(4, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 10).Border = ComplexBorder57
        Me.FpLane_Sheet1.Cells.Get(4, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 11).Border = ComplexBorder58
        Me.FpLane_Sheet1.Cells.Get(4, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 12).Border = ComplexBorder59
        Me.FpLane_Sheet1.Cells.Get(4, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 13).Border = ComplexBorder60
        Me.FpLane_Sheet1.Cells.Get(4, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 14).Border = ComplexBorder62
        Me.FpLane_Sheet1.Cells.Get(4, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 15).Border = ComplexBorder77
        Me.FpLane_Sheet1.Cells.Get(4, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 16).Border = ComplexBorder79
        Me.FpLane_Sheet1.Cells.Get(4, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 17).Border = ComplexBorder80
        Me.FpLane_Sheet1.Cells.Get(4, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 18).Border = ComplexBorder81
        Me.FpLane_Sheet1.Cells.Get(4, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 19).Border = ComplexBorder82
        Me.FpLane_Sheet1.Cells.Get(4, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 20).Border = ComplexBorder83
        Me.FpLane_Sheet1.Cells.Get(4, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 21).Border = ComplexBorder84
        Me.FpLane_Sheet1.Cells.Get(4, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 22).Border = ComplexBorder85
        Me.FpLane_Sheet1.Cells.Get(4, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 23).Border = ComplexBorder86
        Me.FpLane_Sheet1.Cells.Get(4, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 24).Border = ComplexBorder87
        Me.FpLane_Sheet1.Cells.Get(4, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 25).Border = ComplexBorder88
        Me.FpLane_Sheet1.Cells.Get(4, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 26).Border = ComplexBorder89
        Me.FpLane_Sheet1.Cells.Get(4, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 27).Border = ComplexBorder91
        Me.FpLane_Sheet1.Cells.Get(4, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 28).Border = ComplexBorder92
        Me.FpLane_Sheet1.Cells.Get(4, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 29).Border = ComplexBorder93
        Me.FpLane_Sheet1.Cells.Get(4, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 30).Border = ComplexBorder94
        Me.FpLane_Sheet1.Cells.Get(4, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 31).Border = ComplexBorder95
        Me.FpLane_Sheet1.Cells.Get(4, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 32).Border = ComplexBorder96
        Me.FpLane_Sheet1.Cells.Get(4, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 33).Border = ComplexBorder97
        Me.FpLane_Sheet1.Cells.Get(4, 33).Locked = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
    End Sub

End Class
