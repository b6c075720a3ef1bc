<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSKWalkerCP1L
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSKWalkerCP1L))
        Me.lblMachineSettings = New System.Windows.Forms.Label
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnSend = New System.Windows.Forms.Button
        Me.lblFormTitle = New System.Windows.Forms.Label
        Me.cboValue = New System.Windows.Forms.ComboBox
        Me.lblProperty = New System.Windows.Forms.Label
        Me.lblGrid = New System.Windows.Forms.Label
        Me.btnPrint = New System.Windows.Forms.Button
        Me.lblSelect = New System.Windows.Forms.Label
        Me.btnDisplayDefaultSettings = New System.Windows.Forms.Button
        Me.grd = New FarPoint.Win.Spread.FpSpread
        Me.grd_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.LevelBar1 = New NineRays.Win.Widgets.LevelBar
        DirectCast(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMachineSettings
        '
        resources.ApplyResources(Me.lblMachineSettings, "lblMachineSettings")
        Me.lblMachineSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblMachineSettings.Name = "lblMachineSettings"
        '
        'btnRead
        '
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnRead.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnRead.Name = "btnRead"
        '
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.btnSend.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnSend.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnSend.Name = "btnSend"
        '
        'lblFormTitle
        '
        resources.ApplyResources(Me.lblFormTitle, "lblFormTitle")
        Me.lblFormTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFormTitle.Name = "lblFormTitle"
        '
        'cboValue
        '
        Me.cboValue.BackColor = System.Drawing.Color.Yellow
        Me.cboValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboValue, "cboValue")
        Me.cboValue.FormattingEnabled = True
        Me.cboValue.Name = "cboValue"
        '
        'lblProperty
        '
        Me.lblProperty.BackColor = System.Drawing.Color.Yellow
        Me.lblProperty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblProperty, "lblProperty")
        Me.lblProperty.Name = "lblProperty"
        '
        'lblGrid
        '
        Me.lblGrid.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblGrid, "lblGrid")
        Me.lblGrid.Name = "lblGrid"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPrint.Name = "btnPrint"
        '
        'lblSelect
        '
        Me.lblSelect.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelect, "lblSelect")
        Me.lblSelect.Name = "lblSelect"
        '
        'btnDisplayDefaultSettings
        '
        resources.ApplyResources(Me.btnDisplayDefaultSettings, "btnDisplayDefaultSettings")
        Me.btnDisplayDefaultSettings.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDisplayDefaultSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDisplayDefaultSettings.Name = "btnDisplayDefaultSettings"
        '
        'grd
        '
        resources.ApplyResources(Me.grd, "grd")
        Me.grd.Name = "grd"
        Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
        '
        'grd_Sheet1
        '
        Me.grd_Sheet1.Reset()
        Me.grd_Sheet1.SheetName = "Sheet1"
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd_Sheet1.ActiveSkin = FarPoint.Win.Spread.DefaultSkins.Simple1
        CType(Me.grd_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grd_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        CType(Me.grd_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.grd_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grd_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grd_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        CType(Me.grd_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.grd_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grd_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.grd_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        CType(Me.grd_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.grd_Sheet1.SelectionBackColor = System.Drawing.Color.Yellow
        Me.grd_Sheet1.SelectionForeColor = System.Drawing.Color.DarkRed
        Me.grd_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.grd_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.grd_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.grd_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grd_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grd_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.grd_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[Off]
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'LevelBar1
        '
        Me.LevelBar1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        resources.ApplyResources(Me.LevelBar1, "LevelBar1")
        Me.LevelBar1.Name = "LevelBar1"
        '
        'SystemSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background_machine_settings
        Me.ControlBox = False
        Me.Controls.Add(Me.LevelBar1)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.btnDisplayDefaultSettings)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblGrid)
        Me.Controls.Add(Me.lblProperty)
        Me.Controls.Add(Me.cboValue)
        Me.Controls.Add(Me.lblMachineSettings)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.lblFormTitle)
        Me.Name = "SSKWalker41"
        DirectCast(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMachineSettings As System.Windows.Forms.Label
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents lblFormTitle As System.Windows.Forms.Label
    Friend WithEvents cboValue As System.Windows.Forms.ComboBox
    Friend WithEvents lblProperty As System.Windows.Forms.Label
    Friend WithEvents lblGrid As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btnDisplayDefaultSettings As System.Windows.Forms.Button
    Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents LevelBar1 As NineRays.Win.Widgets.LevelBar
End Class
