<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Videos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Videos))
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.L = New System.Windows.Forms.ListBox()
        Me.cboMachines = New System.Windows.Forms.ComboBox()
        Me.lblMachineType = New System.Windows.Forms.Label()
        Me.lblSelectVideo = New System.Windows.Forms.Label()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.lblMachineSettings = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture
        '
        Me.Picture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Picture, "Picture")
        Me.Picture.Name = "Picture"
        Me.Picture.TabStop = False
        '
        'PBar
        '
        resources.ApplyResources(Me.PBar, "PBar")
        Me.PBar.Name = "PBar"
        '
        'L
        '
        resources.ApplyResources(Me.L, "L")
        Me.L.ForeColor = System.Drawing.Color.Blue
        Me.L.FormattingEnabled = True
        Me.L.Name = "L"
        '
        'cboMachines
        '
        Me.cboMachines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMachines, "cboMachines")
        Me.cboMachines.FormattingEnabled = True
        Me.cboMachines.Items.AddRange(New Object() {resources.GetString("cboMachines.Items"), resources.GetString("cboMachines.Items1"), resources.GetString("cboMachines.Items2"), resources.GetString("cboMachines.Items3"), resources.GetString("cboMachines.Items4"), resources.GetString("cboMachines.Items5"), resources.GetString("cboMachines.Items6")})
        Me.cboMachines.Name = "cboMachines"
        '
        'lblMachineType
        '
        Me.lblMachineType.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMachineType, "lblMachineType")
        Me.lblMachineType.Name = "lblMachineType"
        '
        'lblSelectVideo
        '
        Me.lblSelectVideo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSelectVideo, "lblSelectVideo")
        Me.lblSelectVideo.Name = "lblSelectVideo"
        '
        'btnPlay
        '
        resources.ApplyResources(Me.btnPlay, "btnPlay")
        Me.btnPlay.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnPlay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.btnPlay.Name = "btnPlay"
        '
        'lblMachineSettings
        '
        resources.ApplyResources(Me.lblMachineSettings, "lblMachineSettings")
        Me.lblMachineSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblMachineSettings.Name = "lblMachineSettings"
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Name = "lblDescription"
        '
        'Videos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.machine_jpg
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblMachineSettings)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.lblSelectVideo)
        Me.Controls.Add(Me.lblMachineType)
        Me.Controls.Add(Me.cboMachines)
        Me.Controls.Add(Me.L)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.Picture)
        Me.Name = "Videos"
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents L As System.Windows.Forms.ListBox
    Friend WithEvents cboMachines As System.Windows.Forms.ComboBox
    Friend WithEvents lblMachineType As System.Windows.Forms.Label
    Friend WithEvents lblSelectVideo As System.Windows.Forms.Label
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents lblMachineSettings As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class
