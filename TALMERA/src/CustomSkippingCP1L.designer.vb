<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomSkippingCP1L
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomSkippingCP1L))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.LevelBar1 = New NineRays.Win.Widgets.LevelBar()
        Me.btnSendRightToLeft = New System.Windows.Forms.Button()
        Me.lblLaneRL = New System.Windows.Forms.Label()
        Me.lblLaneLR = New System.Windows.Forms.Label()
        Me.btnSendLeftToRight = New System.Windows.Forms.Button()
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
        Me.btnPlus1Lane = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus1Lane = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnOpenLR = New System.Windows.Forms.Button()
        Me.btnPrintLeftRight = New System.Windows.Forms.Button()
        Me.btnPlus1LaneRL = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnMinus1LaneRL = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.btnOpenRL = New System.Windows.Forms.Button()
        Me.btnPrintRL = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDeleteLeftRight = New System.Windows.Forms.Button()
        Me.btnSkip1LaneLeftRight = New System.Windows.Forms.Button()
        Me.btnSkip1PairLeftRight = New System.Windows.Forms.Button()
        Me.btnSkip1PairRightleft = New System.Windows.Forms.Button()
        Me.btnSkip1LaneRightLeft = New System.Windows.Forms.Button()
        Me.btnDeleteRightLeft = New System.Windows.Forms.Button()
        Me.lblWarning = New System.Windows.Forms.Label()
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
        Me.LevelBar1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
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
        'lblLaneRL
        '
        Me.lblLaneRL.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneRL, "lblLaneRL")
        Me.lblLaneRL.Name = "lblLaneRL"
        '
        'lblLaneLR
        '
        Me.lblLaneLR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblLaneLR, "lblLaneLR")
        Me.lblLaneLR.Name = "lblLaneLR"
        '
        'btnSendLeftToRight
        '
        resources.ApplyResources(Me.btnSendLeftToRight, "btnSendLeftToRight")
        Me.btnSendLeftToRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSendLeftToRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSendLeftToRight.Name = "btnSendLeftToRight"
        Me.btnSendLeftToRight.Tag = "SL"
        '
        'lblRightToLeft
        '
        Me.lblRightToLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblRightToLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblRightToLeft, "lblRightToLeft")
        Me.lblRightToLeft.ForeColor = System.Drawing.Color.Blue
        Me.lblRightToLeft.Name = "lblRightToLeft"
        '
        'lblLeftToRight
        '
        Me.lblLeftToRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLeftToRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblLeftToRight, "lblLeftToRight")
        Me.lblLeftToRight.ForeColor = System.Drawing.Color.Blue
        Me.lblLeftToRight.Name = "lblLeftToRight"
        '
        'grdRightToLeft
        '
        resources.ApplyResources(Me.grdRightToLeft, "grdRightToLeft")
        Me.grdRightToLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdRightToLeft.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdRightToLeft.Name = "grdRightToLeft"
        Me.grdRightToLeft.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdRightToLeft_Sheet1})
        Me.ToolTip1.SetToolTip(Me.grdRightToLeft, resources.GetString("grdRightToLeft.ToolTip"))
        '
        'grdRightToLeft_Sheet1
        '
        Me.grdRightToLeft_Sheet1.Reset()
        Me.grdRightToLeft_Sheet1.SheetName = "Sheet1"
        '
        '
        '
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdRightToLeft_Sheet1.ColumnCount = 4
        Me.grdRightToLeft_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
        CType(Me.grdRightToLeft_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdRightToLeft_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdRightToLeft_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdRightToLeft_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdRightToLeft_Sheet1.Columns.Get(1).ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.grdRightToLeft_Sheet1.Columns.Get(3).Width = 80.0!
        Me.grdRightToLeft_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdRightToLeft_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        CType(Me.grdRightToLeft_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.grdRightToLeft_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdRightToLeft_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdRightToLeft_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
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
        Me.grdRightToLeft_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdRightToLeft_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'grdLefttoRight
        '
        resources.ApplyResources(Me.grdLefttoRight, "grdLefttoRight")
        Me.grdLefttoRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.grdLefttoRight.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdLefttoRight.Name = "grdLefttoRight"
        Me.grdLefttoRight.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdLefttoRight_Sheet1})
        Me.ToolTip1.SetToolTip(Me.grdLefttoRight, resources.GetString("grdLefttoRight.ToolTip"))
        '
        'grdLefttoRight_Sheet1
        '
        Me.grdLefttoRight_Sheet1.Reset()
        Me.grdLefttoRight_Sheet1.SheetName = "Sheet1"
        '
        '
        '
        Me.grdLefttoRight_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdLefttoRight_Sheet1.ColumnCount = 6
        Me.grdLefttoRight_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
        CType(Me.grdLefttoRight_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdLefttoRight_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdLefttoRight_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdLefttoRight_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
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
        CType(Me.grdLefttoRight_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.grdLefttoRight_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdLefttoRight_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdLefttoRight_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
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
        Me.grdLefttoRight_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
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
        Me.btnLRMinus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnLRMinus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnLRMinus1, resources.GetString("btnLRMinus1.ToolTip"))
        '
        'btnLRPlus1
        '
        Me.btnLRPlus1.BackColor = System.Drawing.Color.Transparent
        Me.btnLRPlus1.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnLRPlus1, "btnLRPlus1")
        Me.btnLRPlus1.Name = "btnLRPlus1"
        Me.btnLRPlus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnLRPlus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnLRPlus1, resources.GetString("btnLRPlus1.ToolTip"))
        '
        'btnLRPlus10
        '
        Me.btnLRPlus10.BackColor = System.Drawing.Color.Transparent
        Me.btnLRPlus10.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnLRPlus10, "btnLRPlus10")
        Me.btnLRPlus10.Name = "btnLRPlus10"
        Me.btnLRPlus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnLRPlus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnLRPlus10, resources.GetString("btnLRPlus10.ToolTip"))
        '
        'btnLRMinus10
        '
        Me.btnLRMinus10.BackColor = System.Drawing.Color.Transparent
        Me.btnLRMinus10.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnLRMinus10, "btnLRMinus10")
        Me.btnLRMinus10.Name = "btnLRMinus10"
        Me.btnLRMinus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnLRMinus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnLRMinus10, resources.GetString("btnLRMinus10.ToolTip"))
        '
        'btnRLPLus10
        '
        Me.btnRLPLus10.BackColor = System.Drawing.Color.Transparent
        Me.btnRLPLus10.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnRLPLus10, "btnRLPLus10")
        Me.btnRLPLus10.Name = "btnRLPLus10"
        Me.btnRLPLus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnRLPLus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnRLPLus10, resources.GetString("btnRLPLus10.ToolTip"))
        '
        'btnRLMinus10
        '
        Me.btnRLMinus10.BackColor = System.Drawing.Color.Transparent
        Me.btnRLMinus10.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnRLMinus10, "btnRLMinus10")
        Me.btnRLMinus10.Name = "btnRLMinus10"
        Me.btnRLMinus10.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnRLMinus10.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnRLMinus10, resources.GetString("btnRLMinus10.ToolTip"))
        '
        'btnRLPLus1
        '
        Me.btnRLPLus1.BackColor = System.Drawing.Color.Transparent
        Me.btnRLPLus1.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnRLPLus1, "btnRLPLus1")
        Me.btnRLPLus1.Name = "btnRLPLus1"
        Me.btnRLPLus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnRLPLus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnRLPLus1, resources.GetString("btnRLPLus1.ToolTip"))
        '
        'btnRLMinus1
        '
        Me.btnRLMinus1.BackColor = System.Drawing.Color.Transparent
        Me.btnRLMinus1.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnRLMinus1, "btnRLMinus1")
        Me.btnRLMinus1.Name = "btnRLMinus1"
        Me.btnRLMinus1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnRLMinus1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnRLMinus1, resources.GetString("btnRLMinus1.ToolTip"))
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
        'btnPlus1Lane
        '
        Me.btnPlus1Lane.BackColor = System.Drawing.Color.Transparent
        Me.btnPlus1Lane.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnPlus1Lane, "btnPlus1Lane")
        Me.btnPlus1Lane.Name = "btnPlus1Lane"
        Me.btnPlus1Lane.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnPlus1Lane.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnPlus1Lane, resources.GetString("btnPlus1Lane.ToolTip"))
        '
        'btnMinus1Lane
        '
        Me.btnMinus1Lane.BackColor = System.Drawing.Color.Transparent
        Me.btnMinus1Lane.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnMinus1Lane, "btnMinus1Lane")
        Me.btnMinus1Lane.Name = "btnMinus1Lane"
        Me.btnMinus1Lane.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnMinus1Lane.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnMinus1Lane, resources.GetString("btnMinus1Lane.ToolTip"))
        '
        'btnOpenLR
        '
        resources.ApplyResources(Me.btnOpenLR, "btnOpenLR")
        Me.btnOpenLR.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnOpenLR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnOpenLR.Name = "btnOpenLR"
        Me.btnOpenLR.Tag = "SL"
        '
        'btnPrintLeftRight
        '
        resources.ApplyResources(Me.btnPrintLeftRight, "btnPrintLeftRight")
        Me.btnPrintLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPrintLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPrintLeftRight.Name = "btnPrintLeftRight"
        Me.btnPrintLeftRight.Tag = "RL"
        '
        'btnPlus1LaneRL
        '
        Me.btnPlus1LaneRL.BackColor = System.Drawing.Color.Transparent
        Me.btnPlus1LaneRL.FaceColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnPlus1LaneRL, "btnPlus1LaneRL")
        Me.btnPlus1LaneRL.Name = "btnPlus1LaneRL"
        Me.btnPlus1LaneRL.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowDown
        Me.btnPlus1LaneRL.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnPlus1LaneRL, resources.GetString("btnPlus1LaneRL.ToolTip"))
        '
        'btnMinus1LaneRL
        '
        Me.btnMinus1LaneRL.BackColor = System.Drawing.Color.Transparent
        Me.btnMinus1LaneRL.FaceColor = System.Drawing.Color.LimeGreen
        resources.ApplyResources(Me.btnMinus1LaneRL, "btnMinus1LaneRL")
        Me.btnMinus1LaneRL.Name = "btnMinus1LaneRL"
        Me.btnMinus1LaneRL.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.kArrowUp
        Me.btnMinus1LaneRL.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(False, False, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.ToolTip1.SetToolTip(Me.btnMinus1LaneRL, resources.GetString("btnMinus1LaneRL.ToolTip"))
        '
        'btnOpenRL
        '
        resources.ApplyResources(Me.btnOpenRL, "btnOpenRL")
        Me.btnOpenRL.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnOpenRL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnOpenRL.Name = "btnOpenRL"
        Me.btnOpenRL.Tag = "SL"
        '
        'btnPrintRL
        '
        resources.ApplyResources(Me.btnPrintRL, "btnPrintRL")
        Me.btnPrintRL.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPrintRL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPrintRL.Name = "btnPrintRL"
        Me.btnPrintRL.Tag = "RL"
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.Yellow
        '
        'btnDeleteLeftRight
        '
        resources.ApplyResources(Me.btnDeleteLeftRight, "btnDeleteLeftRight")
        Me.btnDeleteLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDeleteLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDeleteLeftRight.Name = "btnDeleteLeftRight"
        Me.btnDeleteLeftRight.Tag = "SL"
        '
        'btnSkip1LaneLeftRight
        '
        resources.ApplyResources(Me.btnSkip1LaneLeftRight, "btnSkip1LaneLeftRight")
        Me.btnSkip1LaneLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSkip1LaneLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSkip1LaneLeftRight.Name = "btnSkip1LaneLeftRight"
        Me.btnSkip1LaneLeftRight.Tag = "SL"
        '
        'btnSkip1PairLeftRight
        '
        resources.ApplyResources(Me.btnSkip1PairLeftRight, "btnSkip1PairLeftRight")
        Me.btnSkip1PairLeftRight.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSkip1PairLeftRight.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSkip1PairLeftRight.Name = "btnSkip1PairLeftRight"
        Me.btnSkip1PairLeftRight.Tag = "SL"
        '
        'btnSkip1PairRightleft
        '
        resources.ApplyResources(Me.btnSkip1PairRightleft, "btnSkip1PairRightleft")
        Me.btnSkip1PairRightleft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSkip1PairRightleft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSkip1PairRightleft.Name = "btnSkip1PairRightleft"
        Me.btnSkip1PairRightleft.Tag = "SL"
        '
        'btnSkip1LaneRightLeft
        '
        resources.ApplyResources(Me.btnSkip1LaneRightLeft, "btnSkip1LaneRightLeft")
        Me.btnSkip1LaneRightLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSkip1LaneRightLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSkip1LaneRightLeft.Name = "btnSkip1LaneRightLeft"
        Me.btnSkip1LaneRightLeft.Tag = "SL"
        '
        'btnDeleteRightLeft
        '
        resources.ApplyResources(Me.btnDeleteRightLeft, "btnDeleteRightLeft")
        Me.btnDeleteRightLeft.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDeleteRightLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDeleteRightLeft.Name = "btnDeleteRightLeft"
        Me.btnDeleteRightLeft.Tag = "SL"
        '
        'lblWarning
        '
        resources.ApplyResources(Me.lblWarning, "lblWarning")
        Me.lblWarning.Name = "lblWarning"
        '
        'CustomSkipping
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.btnSkip1PairRightleft)
        Me.Controls.Add(Me.btnSkip1LaneRightLeft)
        Me.Controls.Add(Me.btnDeleteRightLeft)
        Me.Controls.Add(Me.btnSkip1PairLeftRight)
        Me.Controls.Add(Me.btnSkip1LaneLeftRight)
        Me.Controls.Add(Me.btnDeleteLeftRight)
        Me.Controls.Add(Me.btnPrintRL)
        Me.Controls.Add(Me.btnOpenRL)
        Me.Controls.Add(Me.btnPlus1LaneRL)
        Me.Controls.Add(Me.btnMinus1LaneRL)
        Me.Controls.Add(Me.btnPrintLeftRight)
        Me.Controls.Add(Me.btnOpenLR)
        Me.Controls.Add(Me.btnPlus1Lane)
        Me.Controls.Add(Me.btnMinus1Lane)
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
        Me.Controls.Add(Me.lblLaneRL)
        Me.Controls.Add(Me.lblLaneLR)
        Me.Controls.Add(Me.btnSendLeftToRight)
        Me.Controls.Add(Me.lblRightToLeft)
        Me.Controls.Add(Me.lblLeftToRight)
        Me.Controls.Add(Me.grdRightToLeft)
        Me.Controls.Add(Me.grdLefttoRight)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CustomSkipping"
        CType(Me.grdRightToLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdRightToLeft_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLefttoRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLefttoRight_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents LevelBar1 As NineRays.Win.Widgets.LevelBar
    Friend WithEvents btnSendRightToLeft As System.Windows.Forms.Button
    Friend WithEvents lblLaneRL As System.Windows.Forms.Label
    Friend WithEvents lblLaneLR As System.Windows.Forms.Label
    Friend WithEvents btnSendLeftToRight As System.Windows.Forms.Button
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
    Friend WithEvents btnPlus1Lane As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus1Lane As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnOpenLR As System.Windows.Forms.Button
    Friend WithEvents btnPrintLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnPlus1LaneRL As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnMinus1LaneRL As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents btnOpenRL As System.Windows.Forms.Button
    Friend WithEvents btnPrintRL As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDeleteLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnSkip1LaneLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnSkip1PairLeftRight As System.Windows.Forms.Button
    Friend WithEvents btnSkip1PairRightleft As System.Windows.Forms.Button
    Friend WithEvents btnSkip1LaneRightLeft As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRightLeft As System.Windows.Forms.Button
    Friend WithEvents lblWarning As Label
End Class
