<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductCalculator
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductCalculator))
		Me.grd = New FarPoint.Win.Spread.FpSpread()
		Me.grd_Sheet1 = New FarPoint.Win.Spread.SheetView()
		CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'grd
		'
		resources.ApplyResources(Me.grd, "grd")
		Me.grd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
		Me.grd.Name = "grd"
		Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
		Me.grd.TabStrip.ButtonPolicy = FarPoint.Win.Spread.TabStripButtonPolicy.ShowAsNeeded
		Me.grd.TabStripInsertTab = False
		Me.grd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
		'
		'grd_Sheet1
		'
		Me.grd_Sheet1.Reset()
		Me.grd_Sheet1.SheetName = "Sheet1"
		' Formulas and custom names must be loaded with R1C1 reference style.
		Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
		Me.grd_Sheet1.ColumnCount = 14
		Me.grd_Sheet1.RowCount = 31
		Me.grd_Sheet1.ColumnHeader.Visible = False
		Me.grd_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.Silver
		Me.grd_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.grd_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
		Me.grd_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.ControlDark
		Me.grd_Sheet1.RowHeader.Visible = False
		Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
		'
		'ProductCalculator
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.grd)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Name = "ProductCalculator"
		CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
	Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
