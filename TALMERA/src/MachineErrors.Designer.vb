<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MachineErrors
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MachineErrors))
        Me.lblMachineSettings = New System.Windows.Forms.Label()
        Me.lblFormTitle = New System.Windows.Forms.Label()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.grd2 = New FarPoint.Win.Spread.FpSpread()
        Me.grd2_Sheet1 = New FarPoint.Win.Spread.SheetView()
        CType(Me.grd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd2_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMachineSettings
        '
        resources.ApplyResources(Me.lblMachineSettings, "lblMachineSettings")
        Me.lblMachineSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblMachineSettings.Name = "lblMachineSettings"
        '
        'lblFormTitle
        '
        resources.ApplyResources(Me.lblFormTitle, "lblFormTitle")
        Me.lblFormTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFormTitle.Name = "lblFormTitle"
        '
        'btnRead
        '
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnRead.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnRead.Name = "btnRead"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPrint.Name = "btnPrint"
        '
        'grd2
        '
        Me.grd2.AccessibleDescription = MultiLang._205
        Me.grd2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grd2.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        resources.ApplyResources(Me.grd2, "grd2")
        Me.grd2.Name = "grd2"
        Me.grd2.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd2_Sheet1})
        Me.grd2.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'grd2_Sheet1
        '
        Me.grd2_Sheet1.Reset()
        Me.grd2_Sheet1.SheetName = "Sheet1"
        Me.grd2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd2_Sheet1.GrayAreaBackColor = System.Drawing.Color.White
        Me.grd2_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.grd2_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'MachineErrors
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.bck_machine_settings_white1
        Me.ControlBox = False
        Me.Controls.Add(Me.grd2)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.lblMachineSettings)
        Me.Controls.Add(Me.lblFormTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MachineErrors"
        CType(Me.grd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd2_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

  End Sub
    Friend WithEvents lblMachineSettings As Label
    Friend WithEvents lblFormTitle As Label
    Friend WithEvents btnRead As Button
    Friend WithEvents btnPrint As Button
    Friend WithEvents grd2 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd2_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
