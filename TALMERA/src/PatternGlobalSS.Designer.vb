<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatternGlobalSS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatternGlobalSS))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblClickItem = New System.Windows.Forms.Label()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.btnMinus1 = New System.Windows.Forms.Button()
        Me.btnMinus10 = New System.Windows.Forms.Button()
        Me.btnPlus10 = New System.Windows.Forms.Button()
        Me.btnPlus1 = New System.Windows.Forms.Button()
        Me.btnPlus10Pattern = New System.Windows.Forms.Button()
        Me.btnPlus1Pattern = New System.Windows.Forms.Button()
        Me.btnMinus10Pattern = New System.Windows.Forms.Button()
        Me.btnMinus1Pattern = New System.Windows.Forms.Button()
        Me.lblPatternName = New System.Windows.Forms.Label()
        Me.grd = New FarPoint.Win.Spread.FpSpread()
        Me.grd_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblSetting = New System.Windows.Forms.Label()
        Me.lblHelp1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblIncrementSetting = New System.Windows.Forms.Label()
        Me.btnOnOff = New System.Windows.Forms.Button()
        Me.ValueToEdit = New System.Windows.Forms.NumericUpDown()
        Me.lblPatternNumber = New System.Windows.Forms.Label()
        Me.btnSend30 = New System.Windows.Forms.Button()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValueToEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Orange
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'lblClickItem
        '
        Me.lblClickItem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblClickItem, "lblClickItem")
        Me.lblClickItem.Name = "lblClickItem"
        '
        'lblMachine
        '
        Me.lblMachine.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.lblMachine, "lblMachine")
        Me.lblMachine.Name = "lblMachine"
        '
        'btnMinus1
        '
        resources.ApplyResources(Me.btnMinus1, "btnMinus1")
        Me.btnMinus1.Name = "btnMinus1"
        Me.btnMinus1.UseVisualStyleBackColor = True
        '
        'btnMinus10
        '
        resources.ApplyResources(Me.btnMinus10, "btnMinus10")
        Me.btnMinus10.Name = "btnMinus10"
        Me.btnMinus10.UseVisualStyleBackColor = True
        '
        'btnPlus10
        '
        resources.ApplyResources(Me.btnPlus10, "btnPlus10")
        Me.btnPlus10.Name = "btnPlus10"
        Me.btnPlus10.UseVisualStyleBackColor = True
        '
        'btnPlus1
        '
        resources.ApplyResources(Me.btnPlus1, "btnPlus1")
        Me.btnPlus1.Name = "btnPlus1"
        Me.btnPlus1.UseVisualStyleBackColor = True
        '
        'btnPlus10Pattern
        '
        resources.ApplyResources(Me.btnPlus10Pattern, "btnPlus10Pattern")
        Me.btnPlus10Pattern.Name = "btnPlus10Pattern"
        Me.btnPlus10Pattern.UseVisualStyleBackColor = True
        '
        'btnPlus1Pattern
        '
        resources.ApplyResources(Me.btnPlus1Pattern, "btnPlus1Pattern")
        Me.btnPlus1Pattern.Name = "btnPlus1Pattern"
        Me.btnPlus1Pattern.UseVisualStyleBackColor = True
        '
        'btnMinus10Pattern
        '
        resources.ApplyResources(Me.btnMinus10Pattern, "btnMinus10Pattern")
        Me.btnMinus10Pattern.Name = "btnMinus10Pattern"
        Me.btnMinus10Pattern.UseVisualStyleBackColor = True
        '
        'btnMinus1Pattern
        '
        resources.ApplyResources(Me.btnMinus1Pattern, "btnMinus1Pattern")
        Me.btnMinus1Pattern.Name = "btnMinus1Pattern"
        Me.btnMinus1Pattern.UseVisualStyleBackColor = True
        '
        'lblPatternName
        '
        Me.lblPatternName.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.lblPatternName, "lblPatternName")
        Me.lblPatternName.Name = "lblPatternName"
        '
        'grd
        '
        resources.ApplyResources(Me.grd, "grd")
        Me.grd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grd.Name = "grd"
        Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
        Me.grd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'grd_Sheet1
        '
        Me.grd_Sheet1.Reset()
        Me.grd_Sheet1.SheetName = "Sheet1"
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd_Sheet1.ColumnCount = 1
        Me.grd_Sheet1.RowCount = 12
        Me.grd_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
        '
        'grd_Sheet1.ColumnFooter
        '
        Me.grd_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'grd_Sheet1.ColumnHeader
        '
        Me.grd_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Setting"
        Me.grd_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.Columns.Get(0).Label = "Setting"
        Me.grd_Sheet1.Columns.Get(0).Width = 519.0!
        Me.grd_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grd_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grd_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grd_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        '
        'grd_Sheet1.RowHeader
        '
        Me.grd_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grd_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.RowHeader.Visible = False
        Me.grd_Sheet1.Rows.Default.Height = 40.0!
        Me.grd_Sheet1.SelectionBackColor = System.Drawing.Color.Lime
        Me.grd_Sheet1.SelectionForeColor = System.Drawing.Color.Black
        Me.grd_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.grd_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grd_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        '
        'grd_Sheet1.SheetCornerStyle
        '
        Me.grd_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblSetting
        '
        Me.lblSetting.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.lblSetting, "lblSetting")
        Me.lblSetting.Name = "lblSetting"
        '
        'lblHelp1
        '
        Me.lblHelp1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHelp1, "lblHelp1")
        Me.lblHelp1.Name = "lblHelp1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Lime
        Me.Label6.Name = "Label6"
        '
        'lblIncrementSetting
        '
        resources.ApplyResources(Me.lblIncrementSetting, "lblIncrementSetting")
        Me.lblIncrementSetting.BackColor = System.Drawing.Color.Lime
        Me.lblIncrementSetting.Name = "lblIncrementSetting"
        '
        'btnOnOff
        '
        Me.btnOnOff.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.btnOnOff, "btnOnOff")
        Me.btnOnOff.Name = "btnOnOff"
        Me.btnOnOff.UseVisualStyleBackColor = False
        '
        'ValueToEdit
        '
        Me.ValueToEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.ValueToEdit, "ValueToEdit")
        Me.ValueToEdit.Name = "ValueToEdit"
        '
        'lblPatternNumber
        '
        resources.ApplyResources(Me.lblPatternNumber, "lblPatternNumber")
        Me.lblPatternNumber.BackColor = System.Drawing.Color.Lime
        Me.lblPatternNumber.Name = "lblPatternNumber"
        '
        'btnSend30
        '
        resources.ApplyResources(Me.btnSend30, "btnSend30")
        Me.btnSend30.Name = "btnSend30"
        Me.btnSend30.UseVisualStyleBackColor = True
        '
        'PatternGlobalSS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSend30)
        Me.Controls.Add(Me.lblPatternNumber)
        Me.Controls.Add(Me.btnOnOff)
        Me.Controls.Add(Me.ValueToEdit)
        Me.Controls.Add(Me.lblIncrementSetting)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblHelp1)
        Me.Controls.Add(Me.lblSetting)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.lblPatternName)
        Me.Controls.Add(Me.btnPlus10Pattern)
        Me.Controls.Add(Me.btnPlus1Pattern)
        Me.Controls.Add(Me.btnMinus10Pattern)
        Me.Controls.Add(Me.btnMinus1Pattern)
        Me.Controls.Add(Me.btnPlus10)
        Me.Controls.Add(Me.btnPlus1)
        Me.Controls.Add(Me.btnMinus10)
        Me.Controls.Add(Me.btnMinus1)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.lblClickItem)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PatternGlobalSS"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValueToEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblClickItem As System.Windows.Forms.Label
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents btnMinus1 As System.Windows.Forms.Button
    Friend WithEvents btnMinus10 As System.Windows.Forms.Button
    Friend WithEvents btnPlus10 As System.Windows.Forms.Button
    Friend WithEvents btnPlus1 As System.Windows.Forms.Button
    Friend WithEvents btnPlus10Pattern As System.Windows.Forms.Button
    Friend WithEvents btnPlus1Pattern As System.Windows.Forms.Button
    Friend WithEvents btnMinus10Pattern As System.Windows.Forms.Button
    Friend WithEvents btnMinus1Pattern As System.Windows.Forms.Button
    Friend WithEvents lblPatternName As System.Windows.Forms.Label
    Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblSetting As System.Windows.Forms.Label
    Friend WithEvents lblHelp1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblIncrementSetting As System.Windows.Forms.Label
    Friend WithEvents btnOnOff As System.Windows.Forms.Button
    Friend WithEvents ValueToEdit As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPatternNumber As System.Windows.Forms.Label
    Friend WithEvents btnSend30 As System.Windows.Forms.Button
End Class
