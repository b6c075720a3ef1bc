<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSPXSMB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSPXSMB))
        Me.lblSysMonitored = New System.Windows.Forms.Label()
        Me.grdMonitored = New System.Windows.Forms.DataGridView()
        Me.btnDisplayDefaultSettings = New System.Windows.Forms.Button()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.lblGrid = New System.Windows.Forms.Label()
        Me.lblProperty = New System.Windows.Forms.Label()
        Me.cboValue = New System.Windows.Forms.ComboBox()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.LevelBar1 = New NineRays.Win.Widgets.LevelBar()
        CType(Me.grdMonitored, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSysMonitored
        '
        Me.lblSysMonitored.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSysMonitored, "lblSysMonitored")
        Me.lblSysMonitored.Name = "lblSysMonitored"
        '
        'grdMonitored
        '
        Me.grdMonitored.AllowUserToAddRows = False
        Me.grdMonitored.AllowUserToDeleteRows = False
        Me.grdMonitored.AllowUserToResizeColumns = False
        Me.grdMonitored.AllowUserToResizeRows = False
        Me.grdMonitored.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMonitored.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.grdMonitored, "grdMonitored")
        Me.grdMonitored.Name = "grdMonitored"
        '
        'btnDisplayDefaultSettings
        '
        resources.ApplyResources(Me.btnDisplayDefaultSettings, "btnDisplayDefaultSettings")
        Me.btnDisplayDefaultSettings.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDisplayDefaultSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnDisplayDefaultSettings.Name = "btnDisplayDefaultSettings"
        '
        'lblSelect
        '
        Me.lblSelect.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelect, "lblSelect")
        Me.lblSelect.Name = "lblSelect"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPrint.Name = "btnPrint"
        '
        'lblGrid
        '
        Me.lblGrid.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblGrid, "lblGrid")
        Me.lblGrid.Name = "lblGrid"
        '
        'lblProperty
        '
        Me.lblProperty.BackColor = System.Drawing.Color.Transparent
        Me.lblProperty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblProperty, "lblProperty")
        Me.lblProperty.ForeColor = System.Drawing.Color.DarkRed
        Me.lblProperty.Name = "lblProperty"
        '
        'cboValue
        '
        Me.cboValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboValue, "cboValue")
        Me.cboValue.FormattingEnabled = True
        Me.cboValue.Name = "cboValue"
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.AllowUserToDeleteRows = False
        Me.grd.AllowUserToResizeColumns = False
        Me.grd.AllowUserToResizeRows = False
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.grd, "grd")
        Me.grd.Name = "grd"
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
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Name = "Label36"
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Name = "Label53"
        '
        'LevelBar1
        '
        Me.LevelBar1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        resources.ApplyResources(Me.LevelBar1, "LevelBar1")
        Me.LevelBar1.Name = "LevelBar1"
        '
        'SSPXSMB
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.background_machine_settings
        Me.Controls.Add(Me.LevelBar1)
        Me.Controls.Add(Me.lblSysMonitored)
        Me.Controls.Add(Me.grdMonitored)
        Me.Controls.Add(Me.btnDisplayDefaultSettings)
        Me.Controls.Add(Me.lblSelect)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.lblGrid)
        Me.Controls.Add(Me.lblProperty)
        Me.Controls.Add(Me.cboValue)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label53)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SSPXSMB"
        CType(Me.grdMonitored, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSysMonitored As System.Windows.Forms.Label
    Friend WithEvents grdMonitored As System.Windows.Forms.DataGridView
    Friend WithEvents btnDisplayDefaultSettings As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents lblGrid As System.Windows.Forms.Label
    Friend WithEvents lblProperty As System.Windows.Forms.Label
    Friend WithEvents cboValue As System.Windows.Forms.ComboBox
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents LevelBar1 As NineRays.Win.Widgets.LevelBar
End Class
