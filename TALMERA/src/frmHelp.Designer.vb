<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHelp))
        Me.lblMachineType = New System.Windows.Forms.Label()
        Me.cboMachines = New System.Windows.Forms.ComboBox()
        Me.lblSelectVideo = New System.Windows.Forms.Label()
        Me.L = New System.Windows.Forms.ListBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMachineType
        '
        Me.lblMachineType.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMachineType, "lblMachineType")
        Me.lblMachineType.Name = "lblMachineType"
        '
        'cboMachines
        '
        Me.cboMachines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMachines, "cboMachines")
        Me.cboMachines.FormattingEnabled = True
        Me.cboMachines.Items.AddRange(New Object() {resources.GetString("cboMachines.Items"), resources.GetString("cboMachines.Items1"), resources.GetString("cboMachines.Items2"), resources.GetString("cboMachines.Items3"), resources.GetString("cboMachines.Items4"), resources.GetString("cboMachines.Items5"), resources.GetString("cboMachines.Items6"), resources.GetString("cboMachines.Items7")})
        Me.cboMachines.Name = "cboMachines"
        '
        'lblSelectVideo
        '
        Me.lblSelectVideo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelectVideo, "lblSelectVideo")
        Me.lblSelectVideo.Name = "lblSelectVideo"
        '
        'L
        '
        resources.ApplyResources(Me.L, "L")
        Me.L.ForeColor = System.Drawing.Color.Blue
        Me.L.FormattingEnabled = True
        Me.L.Name = "L"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Name = "lblDescription"
        '
        'btnPlay
        '
        resources.ApplyResources(Me.btnPlay, "btnPlay")
        Me.btnPlay.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPlay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPlay.Name = "btnPlay"
        '
        'PBar
        '
        resources.ApplyResources(Me.PBar, "PBar")
        Me.PBar.Name = "PBar"
        '
        'Picture
        '
        Me.Picture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Picture, "Picture")
        Me.Picture.Name = "Picture"
        Me.Picture.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'frmHelp
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.Picture)
        Me.Controls.Add(Me.lblSelectVideo)
        Me.Controls.Add(Me.L)
        Me.Controls.Add(Me.lblMachineType)
        Me.Controls.Add(Me.cboMachines)
        Me.Name = "frmHelp"
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMachineType As System.Windows.Forms.Label
    Friend WithEvents cboMachines As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectVideo As System.Windows.Forms.Label
    Friend WithEvents L As System.Windows.Forms.ListBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
