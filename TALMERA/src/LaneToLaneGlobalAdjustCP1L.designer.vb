<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LaneToLaneGlobalAdjustCP1L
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LaneToLaneGlobalAdjustCP1L))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.LevelBar1 = New NineRays.Win.Widgets.LevelBar()
        Me.btnSendRightToLeft = New System.Windows.Forms.Button()
        Me.btnReadRightToLeft = New System.Windows.Forms.Button()
        Me.lblAdjustModeRL = New System.Windows.Forms.Label()
        Me.lblAdjustModeLR = New System.Windows.Forms.Label()
        Me.btnSendLeftToRight = New System.Windows.Forms.Button()
        Me.btnReadLeftToRight = New System.Windows.Forms.Button()
        Me.lblRightToLeft = New System.Windows.Forms.Label()
        Me.lblLeftToRight = New System.Windows.Forms.Label()
        Me.grdRightToLeft = New FarPoint.Win.Spread.FpSpread()
        Me.grdRightToLeft_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.grdLefttoRight = New FarPoint.Win.Spread.FpSpread()
        Me.grdLefttoRight_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblValueLR = New System.Windows.Forms.Label()
        Me.lblValueRL = New System.Windows.Forms.Label()
        Me.btnLRMinus1 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnLRPlus1 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnLRPlus10 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnLRMinus10 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnRLPLus10 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnRLMinus10 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnRLPLus1 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnRLMinus1 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnSaveLRDefaults = New System.Windows.Forms.Button()
        Me.btnSaveRLDefaults = New System.Windows.Forms.Button()
        Me.btnAdjustCappingLR = New System.Windows.Forms.Button()
        Me.btnAdjustRailLR = New System.Windows.Forms.Button()
        Me.btnAdjustRailRL = New System.Windows.Forms.Button()
        Me.btnAdjustCappingRL = New System.Windows.Forms.Button()
        Me.btnOpenLeftRight = New System.Windows.Forms.Button()
        Me.btnDeleteLeftRight = New System.Windows.Forms.Button()
        Me.btnOpenRightLeft = New System.Windows.Forms.Button()
        Me.btnDeleteRightLeft = New System.Windows.Forms.Button()
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLefttoRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLefttoRight_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'LevelBar1
        '
        Me.LevelBar1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        resources.ApplyResources(Me.LevelBar1, "LevelBar1")
        Me.LevelBar1.Name = "LevelBar1"
        '
        'btnSendRightToLeft
        '
        resources.ApplyResources(Me.btnSendRightToLeft, "btnSendRightToLeft")
        Me.btnSendRightToLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSendRightToLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSendRightToLeft.Name = "btnSendRightToLeft"
        Me.btnSendRightToLeft.Tag = "SR"
        '
        'btnReadRightToLeft
        '
        resources.ApplyResources(Me.btnReadRightToLeft, "btnReadRightToLeft")
        Me.btnReadRightToLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnReadRightToLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnReadRightToLeft.Name = "btnReadRightToLeft"
        Me.btnReadRightToLeft.Tag = "RR"
        '
        'lblAdjustModeRL
        '
        Me.lblAdjustModeRL.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAdjustModeRL, "lblAdjustModeRL")
        Me.lblAdjustModeRL.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAdjustModeRL.Name = "lblAdjustModeRL"
        '
        'lblAdjustModeLR
        '
        Me.lblAdjustModeLR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAdjustModeLR, "lblAdjustModeLR")
        Me.lblAdjustModeLR.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAdjustModeLR.Name = "lblAdjustModeLR"
        '
        'btnSendLeftToRight
        '
        resources.ApplyResources(Me.btnSendLeftToRight, "btnSendLeftToRight")
        Me.btnSendLeftToRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSendLeftToRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSendLeftToRight.Name = "btnSendLeftToRight"
        Me.btnSendLeftToRight.Tag = "SL"
        '
        'btnReadLeftToRight
        '
        resources.ApplyResources(Me.btnReadLeftToRight, "btnReadLeftToRight")
        Me.btnReadLeftToRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnReadLeftToRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnReadLeftToRight.Name = "btnReadLeftToRight"
        Me.btnReadLeftToRight.Tag = "RL"
        '
        'lblRightToLeft
        '
        Me.lblRightToLeft.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRightToLeft, "lblRightToLeft")
        Me.lblRightToLeft.Name = "lblRightToLeft"
        '
        'lblLeftToRight
        '
        Me.lblLeftToRight.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLeftToRight, "lblLeftToRight")
        Me.lblLeftToRight.Name = "lblLeftToRight"
        '
        'grdRightToLeft
        '
        resources.ApplyResources(Me.grdRightToLeft, "grdRightToLeft")
        Me.grdRightToLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdRightToLeft.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdRightToLeft.Name = "grdRightToLeft"
        Me.grdRightToLeft.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdRightToLeft_Sheet1})
        '
        'grdRightToLeft_Sheet1
        '
        Me.grdRightToLeft_Sheet1.Reset()
        Me.grdRightToLeft_Sheet1.SheetName = "Sheet1"
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdRightToLeft_Sheet1.ColumnCount = 4
        Me.grdRightToLeft_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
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
        Me.grdRightToLeft_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdRightToLeft_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdRightToLeft_Sheet1.Columns.Get(3).Width = 80.0!
        Me.grdRightToLeft_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdRightToLeft_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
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
        Me.grdRightToLeft_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.grdRightToLeft_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdRightToLeft_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Locked = False
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'grdLefttoRight
        '
        resources.ApplyResources(Me.grdLefttoRight, "grdLefttoRight")
        Me.grdLefttoRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdLefttoRight.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdLefttoRight.Name = "grdLefttoRight"
        Me.grdLefttoRight.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdLefttoRight_Sheet1})
        '
        'grdLefttoRight_Sheet1
        '
        Me.grdLefttoRight_Sheet1.Reset()
        Me.grdLefttoRight_Sheet1.SheetName = "Sheet1"
        Me.grdLefttoRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdLefttoRight_Sheet1.ColumnCount = 4
        Me.grdLefttoRight_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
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
        Me.grdLefttoRight_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdLefttoRight_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdLefttoRight_Sheet1.Columns.Get(3).Width = 80.0!
        Me.grdLefttoRight_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdLefttoRight_Sheet1.LockBackColor = System.Drawing.Color.Yellow
        Me.grdLefttoRight_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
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
        Me.grdLefttoRight_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.grdLefttoRight_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grdLefttoRight_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Locked = False
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.grdLefttoRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblValueLR
        '
        Me.lblValueLR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValueLR, "lblValueLR")
        Me.lblValueLR.ForeColor = System.Drawing.Color.DarkRed
        Me.lblValueLR.Name = "lblValueLR"
        '
        'lblValueRL
        '
        Me.lblValueRL.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValueRL, "lblValueRL")
        Me.lblValueRL.ForeColor = System.Drawing.Color.DarkRed
        Me.lblValueRL.Name = "lblValueRL"
        '
        'btnLRMinus1
        '
        Me.btnLRMinus1.BackColor = System.Drawing.Color.Transparent
        Me.btnLRMinus1.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnLRMinus1, "btnLRMinus1")
        Me.btnLRMinus1.Name = "btnLRMinus1"
        Me.btnLRMinus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnLRMinus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnLRPlus1
        '
        Me.btnLRPlus1.BackColor = System.Drawing.Color.Transparent
        Me.btnLRPlus1.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnLRPlus1, "btnLRPlus1")
        Me.btnLRPlus1.Name = "btnLRPlus1"
        Me.btnLRPlus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnLRPlus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnLRPlus10
        '
        Me.btnLRPlus10.BackColor = System.Drawing.Color.Transparent
        Me.btnLRPlus10.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnLRPlus10, "btnLRPlus10")
        Me.btnLRPlus10.Name = "btnLRPlus10"
        Me.btnLRPlus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnLRPlus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnLRMinus10
        '
        Me.btnLRMinus10.BackColor = System.Drawing.Color.Transparent
        Me.btnLRMinus10.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnLRMinus10, "btnLRMinus10")
        Me.btnLRMinus10.Name = "btnLRMinus10"
        Me.btnLRMinus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnLRMinus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnRLPLus10
        '
        Me.btnRLPLus10.BackColor = System.Drawing.Color.Transparent
        Me.btnRLPLus10.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnRLPLus10, "btnRLPLus10")
        Me.btnRLPLus10.Name = "btnRLPLus10"
        Me.btnRLPLus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnRLPLus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnRLMinus10
        '
        Me.btnRLMinus10.BackColor = System.Drawing.Color.Transparent
        Me.btnRLMinus10.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnRLMinus10, "btnRLMinus10")
        Me.btnRLMinus10.Name = "btnRLMinus10"
        Me.btnRLMinus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnRLMinus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnRLPLus1
        '
        Me.btnRLPLus1.BackColor = System.Drawing.Color.Transparent
        Me.btnRLPLus1.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnRLPLus1, "btnRLPLus1")
        Me.btnRLPLus1.Name = "btnRLPLus1"
        Me.btnRLPLus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.RightArrow
        Me.btnRLPLus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnRLMinus1
        '
        Me.btnRLMinus1.BackColor = System.Drawing.Color.Transparent
        Me.btnRLMinus1.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnRLMinus1, "btnRLMinus1")
        Me.btnRLMinus1.Name = "btnRLMinus1"
        Me.btnRLMinus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.LeftArrow
        Me.btnRLMinus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnSaveLRDefaults
        '
        resources.ApplyResources(Me.btnSaveLRDefaults, "btnSaveLRDefaults")
        Me.btnSaveLRDefaults.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSaveLRDefaults.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSaveLRDefaults.Name = "btnSaveLRDefaults"
        Me.btnSaveLRDefaults.Tag = "SL"
        '
        'btnSaveRLDefaults
        '
        resources.ApplyResources(Me.btnSaveRLDefaults, "btnSaveRLDefaults")
        Me.btnSaveRLDefaults.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSaveRLDefaults.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSaveRLDefaults.Name = "btnSaveRLDefaults"
        Me.btnSaveRLDefaults.Tag = "SL"
        '
        'btnAdjustCappingLR
        '
        resources.ApplyResources(Me.btnAdjustCappingLR, "btnAdjustCappingLR")
        Me.btnAdjustCappingLR.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnAdjustCappingLR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustCappingLR.Name = "btnAdjustCappingLR"
        Me.btnAdjustCappingLR.Tag = "RL"
        '
        'btnAdjustRailLR
        '
        resources.ApplyResources(Me.btnAdjustRailLR, "btnAdjustRailLR")
        Me.btnAdjustRailLR.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnAdjustRailLR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustRailLR.Name = "btnAdjustRailLR"
        Me.btnAdjustRailLR.Tag = "RL"
        '
        'btnAdjustRailRL
        '
        resources.ApplyResources(Me.btnAdjustRailRL, "btnAdjustRailRL")
        Me.btnAdjustRailRL.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnAdjustRailRL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustRailRL.Name = "btnAdjustRailRL"
        Me.btnAdjustRailRL.Tag = "RL"
        '
        'btnAdjustCappingRL
        '
        resources.ApplyResources(Me.btnAdjustCappingRL, "btnAdjustCappingRL")
        Me.btnAdjustCappingRL.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnAdjustCappingRL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnAdjustCappingRL.Name = "btnAdjustCappingRL"
        Me.btnAdjustCappingRL.Tag = "RL"
        '
        'btnOpenLeftRight
        '
        resources.ApplyResources(Me.btnOpenLeftRight, "btnOpenLeftRight")
        Me.btnOpenLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnOpenLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnOpenLeftRight.Name = "btnOpenLeftRight"
        Me.btnOpenLeftRight.Tag = "RL"
        '
        'btnDeleteLeftRight
        '
        resources.ApplyResources(Me.btnDeleteLeftRight, "btnDeleteLeftRight")
        Me.btnDeleteLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDeleteLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDeleteLeftRight.Name = "btnDeleteLeftRight"
        Me.btnDeleteLeftRight.Tag = "RL"
        '
        'btnOpenRightLeft
        '
        resources.ApplyResources(Me.btnOpenRightLeft, "btnOpenRightLeft")
        Me.btnOpenRightLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnOpenRightLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnOpenRightLeft.Name = "btnOpenRightLeft"
        Me.btnOpenRightLeft.Tag = "RR"
        '
        'btnDeleteRightLeft
        '
        resources.ApplyResources(Me.btnDeleteRightLeft, "btnDeleteRightLeft")
        Me.btnDeleteRightLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDeleteRightLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDeleteRightLeft.Name = "btnDeleteRightLeft"
        Me.btnDeleteRightLeft.Tag = "RR"
        '
        'LaneToLaneGlobalAdjust
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.Controls.Add(Me.btnDeleteRightLeft)
        Me.Controls.Add(Me.btnOpenRightLeft)
        Me.Controls.Add(Me.btnDeleteLeftRight)
        Me.Controls.Add(Me.btnOpenLeftRight)
        Me.Controls.Add(Me.btnAdjustRailRL)
        Me.Controls.Add(Me.btnAdjustCappingRL)
        Me.Controls.Add(Me.btnAdjustRailLR)
        Me.Controls.Add(Me.btnAdjustCappingLR)
        Me.Controls.Add(Me.btnSaveRLDefaults)
        Me.Controls.Add(Me.btnSaveLRDefaults)
        Me.Controls.Add(Me.btnRLPLus10)
        Me.Controls.Add(Me.btnRLMinus10)
        Me.Controls.Add(Me.btnRLPLus1)
        Me.Controls.Add(Me.btnRLMinus1)
        Me.Controls.Add(Me.btnLRPlus10)
        Me.Controls.Add(Me.btnLRMinus10)
        Me.Controls.Add(Me.btnLRPlus1)
        Me.Controls.Add(Me.btnLRMinus1)
        Me.Controls.Add(Me.lblValueRL)
        Me.Controls.Add(Me.lblValueLR)
        Me.Controls.Add(Me.LevelBar1)
        Me.Controls.Add(Me.btnSendRightToLeft)
        Me.Controls.Add(Me.btnReadRightToLeft)
        Me.Controls.Add(Me.lblAdjustModeRL)
        Me.Controls.Add(Me.lblAdjustModeLR)
        Me.Controls.Add(Me.btnSendLeftToRight)
        Me.Controls.Add(Me.btnReadLeftToRight)
        Me.Controls.Add(Me.lblRightToLeft)
        Me.Controls.Add(Me.lblLeftToRight)
        Me.Controls.Add(Me.grdRightToLeft)
        Me.Controls.Add(Me.grdLefttoRight)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "LaneToLaneGlobalAdjust"
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLefttoRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLefttoRight_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents LevelBar1 As NineRays.Win.Widgets.LevelBar
    Friend WithEvents btnSendRightToLeft As System.Windows.Forms.Button
    Friend WithEvents btnReadRightToLeft As System.Windows.Forms.Button
    Friend WithEvents lblAdjustModeRL As System.Windows.Forms.Label
    Friend WithEvents lblAdjustModeLR As System.Windows.Forms.Label
    Friend WithEvents btnSendLeftToRight As System.Windows.Forms.Button
    Friend WithEvents btnReadLeftToRight As System.Windows.Forms.Button
    Friend WithEvents lblRightToLeft As System.Windows.Forms.Label
    Friend WithEvents lblLeftToRight As System.Windows.Forms.Label
    Friend WithEvents grdRightToLeft As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdRightToLeft_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents grdLefttoRight As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdLefttoRight_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblValueLR As System.Windows.Forms.Label
    Friend WithEvents lblValueRL As System.Windows.Forms.Label
    Friend WithEvents btnLRMinus1 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnLRPlus1 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnLRPlus10 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnLRMinus10 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnRLPLus10 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnRLMinus10 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnRLPLus1 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnRLMinus1 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnSaveLRDefaults As System.Windows.Forms.Button
    Friend WithEvents btnSaveRLDefaults As System.Windows.Forms.Button
    Friend WithEvents btnAdjustCappingLR As System.Windows.Forms.Button
    Friend WithEvents btnAdjustRailLR As System.Windows.Forms.Button
    Friend WithEvents btnAdjustRailRL As System.Windows.Forms.Button
    Friend WithEvents btnAdjustCappingRL As System.Windows.Forms.Button
    Friend WithEvents btnOpenLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnDeleteLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnOpenRightLeft As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRightLeft As System.Windows.Forms.Button
End Class
