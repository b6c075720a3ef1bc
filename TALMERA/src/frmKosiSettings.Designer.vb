<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKosiSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKosiSettings))
        Me.MachineInfoBox = New System.Windows.Forms.GroupBox()
        Me.chkBrush = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.drpThoughtware = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.drpMachine = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImportFrom5xBox = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboPrevious = New System.Windows.Forms.ComboBox()
        Me.btnGetPatterns = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.FraComm = New System.Windows.Forms.GroupBox()
        Me.btnCableQuestions = New System.Windows.Forms.Button()
        Me.cmdDeviceManager = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.drpComm = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUpdate = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.PicCenterLogo = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.lblApplicationVersion = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDownloadFiullVersion = New System.Windows.Forms.Button()
        Me.btnUpdates = New System.Windows.Forms.Button()
        Me.chkWebContent = New System.Windows.Forms.CheckBox()
        Me.lblDefaultMicroliters = New System.Windows.Forms.Label()
        Me.lblApplyBlue = New System.Windows.Forms.Label()
        Me.UpdateController1 = New Kjs.AppLife.Update.Controller.UpdateController(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.C1SuperTooltip = New C1.Win.C1SuperTooltip.C1SuperTooltip(Me.components)
        Me.cboApplyBlue = New System.Windows.Forms.ComboBox()
        Me.cboDefaultMicroliters = New System.Windows.Forms.ComboBox()
        Me.MachineInfoBox.SuspendLayout
        Me.ImportFrom5xBox.SuspendLayout
        Me.FraComm.SuspendLayout
        CType(Me.PicCenterLogo,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'MachineInfoBox
        '
        Me.MachineInfoBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer))
        Me.MachineInfoBox.Controls.Add(Me.chkBrush)
        Me.MachineInfoBox.Controls.Add(Me.Label12)
        Me.MachineInfoBox.Controls.Add(Me.Label13)
        Me.MachineInfoBox.Controls.Add(Me.drpThoughtware)
        Me.MachineInfoBox.Controls.Add(Me.Label6)
        Me.MachineInfoBox.Controls.Add(Me.drpMachine)
        Me.MachineInfoBox.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.MachineInfoBox, "MachineInfoBox")
        Me.MachineInfoBox.Name = "MachineInfoBox"
        Me.MachineInfoBox.TabStop = false
        '
        'chkBrush
        '
        resources.ApplyResources(Me.chkBrush, "chkBrush")
        Me.chkBrush.Name = "chkBrush"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'drpThoughtware
        '
        Me.drpThoughtware.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpThoughtware, "drpThoughtware")
        Me.drpThoughtware.Name = "drpThoughtware"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'drpMachine
        '
        Me.drpMachine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpMachine, "drpMachine")
        Me.drpMachine.Items.AddRange(New Object() {resources.GetString("drpMachine.Items"), resources.GetString("drpMachine.Items1"), resources.GetString("drpMachine.Items2"), resources.GetString("drpMachine.Items3"), resources.GetString("drpMachine.Items4"), resources.GetString("drpMachine.Items5"), resources.GetString("drpMachine.Items6"), resources.GetString("drpMachine.Items7"), resources.GetString("drpMachine.Items8")})
        Me.drpMachine.Name = "drpMachine"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'ImportFrom5xBox
        '
        Me.ImportFrom5xBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer))
        Me.ImportFrom5xBox.Controls.Add(Me.Label19)
        Me.ImportFrom5xBox.Controls.Add(Me.cboPrevious)
        Me.ImportFrom5xBox.Controls.Add(Me.btnGetPatterns)
        Me.ImportFrom5xBox.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.ImportFrom5xBox, "ImportFrom5xBox")
        Me.ImportFrom5xBox.Name = "ImportFrom5xBox"
        Me.ImportFrom5xBox.TabStop = false
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'cboPrevious
        '
        Me.cboPrevious.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboPrevious, "cboPrevious")
        Me.cboPrevious.Items.AddRange(New Object() {resources.GetString("cboPrevious.Items"), resources.GetString("cboPrevious.Items1"), resources.GetString("cboPrevious.Items2"), resources.GetString("cboPrevious.Items3"), resources.GetString("cboPrevious.Items4")})
        Me.cboPrevious.Name = "cboPrevious"
        '
        'btnGetPatterns
        '
        resources.ApplyResources(Me.btnGetPatterns, "btnGetPatterns")
        Me.btnGetPatterns.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnGetPatterns.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.btnGetPatterns.Name = "btnGetPatterns"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'FraComm
        '
        Me.FraComm.BackColor = System.Drawing.Color.FromArgb(CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer), CType(CType(241,Byte),Integer))
        Me.FraComm.Controls.Add(Me.btnCableQuestions)
        Me.FraComm.Controls.Add(Me.cmdDeviceManager)
        Me.FraComm.Controls.Add(Me.Label18)
        Me.FraComm.Controls.Add(Me.drpComm)
        Me.FraComm.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.FraComm, "FraComm")
        Me.FraComm.Name = "FraComm"
        Me.FraComm.TabStop = false
        '
        'btnCableQuestions
        '
        Me.btnCableQuestions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.btnCableQuestions.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.btnCableQuestions, "btnCableQuestions")
        Me.btnCableQuestions.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.btnCableQuestions.Name = "btnCableQuestions"
        Me.btnCableQuestions.UseVisualStyleBackColor = false
        '
        'cmdDeviceManager
        '
        resources.ApplyResources(Me.cmdDeviceManager, "cmdDeviceManager")
        Me.cmdDeviceManager.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdDeviceManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.cmdDeviceManager.Name = "cmdDeviceManager"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'drpComm
        '
        Me.drpComm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpComm, "drpComm")
        Me.drpComm.Name = "drpComm"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Name = "Label4"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'chkUpdate
        '
        resources.ApplyResources(Me.chkUpdate, "chkUpdate")
        Me.chkUpdate.BackColor = System.Drawing.Color.White
        Me.chkUpdate.Name = "chkUpdate"
        Me.ToolTip1.SetToolTip(Me.chkUpdate, resources.GetString("chkUpdate.ToolTip"))
        Me.chkUpdate.UseVisualStyleBackColor = false
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Name = "Label3"
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.cmdOK.Name = "cmdOK"
        '
        'PicCenterLogo
        '
        resources.ApplyResources(Me.PicCenterLogo, "PicCenterLogo")
        Me.PicCenterLogo.Name = "PicCenterLogo"
        Me.PicCenterLogo.TabStop = false
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.cmdCancel.Name = "cmdCancel"
        '
        'lblModel
        '
        Me.lblModel.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblModel, "lblModel")
        Me.lblModel.ForeColor = System.Drawing.Color.DimGray
        Me.lblModel.Name = "lblModel"
        '
        'cmdApply
        '
        resources.ApplyResources(Me.cmdApply, "cmdApply")
        Me.cmdApply.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdApply.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.cmdApply.Name = "cmdApply"
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblApplicationVersion, "lblApplicationVersion")
        Me.lblApplicationVersion.ForeColor = System.Drawing.Color.DimGray
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnDownloadFiullVersion)
        Me.Panel1.Controls.Add(Me.btnUpdates)
        Me.Panel1.Controls.Add(Me.chkWebContent)
        Me.Panel1.Controls.Add(Me.lblApplicationVersion)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.lblModel)
        Me.Panel1.Controls.Add(Me.chkUpdate)
        Me.Panel1.Controls.Add(Me.PicCenterLogo)
        Me.Panel1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnDownloadFiullVersion
        '
        resources.ApplyResources(Me.btnDownloadFiullVersion, "btnDownloadFiullVersion")
        Me.btnDownloadFiullVersion.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnDownloadFiullVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.btnDownloadFiullVersion.Name = "btnDownloadFiullVersion"
        '
        'btnUpdates
        '
        resources.ApplyResources(Me.btnUpdates, "btnUpdates")
        Me.btnUpdates.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.btnUpdates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(29,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(112,Byte),Integer))
        Me.btnUpdates.Name = "btnUpdates"
        '
        'chkWebContent
        '
        resources.ApplyResources(Me.chkWebContent, "chkWebContent")
        Me.chkWebContent.BackColor = System.Drawing.Color.White
        Me.chkWebContent.Name = "chkWebContent"
        Me.chkWebContent.UseVisualStyleBackColor = false
        '
        'lblDefaultMicroliters
        '
        Me.lblDefaultMicroliters.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblDefaultMicroliters, "lblDefaultMicroliters")
        Me.lblDefaultMicroliters.Name = "lblDefaultMicroliters"
        '
        'lblApplyBlue
        '
        Me.lblApplyBlue.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblApplyBlue, "lblApplyBlue")
        Me.lblApplyBlue.Name = "lblApplyBlue"
        '
        'UpdateController1
        '
        Me.UpdateController1.ApplicationId = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.UpdateController1.BypassProxyOnLocal = true
        Me.UpdateController1.PublicKeyToken = resources.GetString("UpdateController1.PublicKeyToken")
        Me.UpdateController1.UpdateLocation = "ftp://ftp.lanemachines.example/talmera2010/"
        Me.UpdateController1.UseHostAssemblyVersion = true
        '
        'C1SuperTooltip
        '
        Me.C1SuperTooltip.Font = New System.Drawing.Font("Tahoma", 8!)
        Me.C1SuperTooltip.Images.Add(New C1.Win.C1SuperTooltip.ImageEntry("Jalmeria_ICON_32.gif", CType(resources.GetObject("C1SuperTooltip.Images"),System.Drawing.Image)))
        Me.C1SuperTooltip.RightToLeft = System.Windows.Forms.RightToLeft.Inherit
        '
        'cboApplyBlue
        '
        Me.cboApplyBlue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboApplyBlue.FormattingEnabled = true
        Me.cboApplyBlue.Items.AddRange(New Object() {resources.GetString("cboApplyBlue.Items"), resources.GetString("cboApplyBlue.Items1")})
        resources.ApplyResources(Me.cboApplyBlue, "cboApplyBlue")
        Me.cboApplyBlue.Name = "cboApplyBlue"
        '
        'cboDefaultMicroliters
        '
        Me.cboDefaultMicroliters.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.TALMERA.My.MySettings.Default, "DefaultMicroliters", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cboDefaultMicroliters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultMicroliters.FormattingEnabled = true
        resources.ApplyResources(Me.cboDefaultMicroliters, "cboDefaultMicroliters")
        Me.cboDefaultMicroliters.Name = "cboDefaultMicroliters"
        Me.cboDefaultMicroliters.Text = Global.TALMERA.My.MySettings.Default.DefaultMicroliters
        '
        'frmKosiSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.TALMERA.My.Resources.Resources.machine_jpg
        Me.ControlBox = false
        Me.Controls.Add(Me.cboApplyBlue)
        Me.Controls.Add(Me.lblApplyBlue)
        Me.Controls.Add(Me.lblDefaultMicroliters)
        Me.Controls.Add(Me.cboDefaultMicroliters)
        Me.Controls.Add(Me.MachineInfoBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ImportFrom5xBox)
        Me.Controls.Add(Me.FraComm)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmKosiSettings"
        Me.Opacity = 0R
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.MachineInfoBox.ResumeLayout(false)
        Me.ImportFrom5xBox.ResumeLayout(false)
        Me.FraComm.ResumeLayout(false)
        CType(Me.PicCenterLogo,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents MachineInfoBox As System.Windows.Forms.GroupBox
    Friend WithEvents chkBrush As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents drpThoughtware As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents drpMachine As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImportFrom5xBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboPrevious As System.Windows.Forms.ComboBox
    Friend WithEvents btnGetPatterns As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents FraComm As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeviceManager As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents drpComm As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PicCenterLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents lblApplicationVersion As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkWebContent As System.Windows.Forms.CheckBox
    Friend WithEvents cboDefaultMicroliters As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultMicroliters As System.Windows.Forms.Label
    Friend WithEvents lblApplyBlue As System.Windows.Forms.Label
    Friend WithEvents UpdateController1 As Kjs.AppLife.Update.Controller.UpdateController
    Friend WithEvents btnUpdates As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDownloadFiullVersion As System.Windows.Forms.Button
    Friend WithEvents C1SuperTooltip As C1.Win.C1SuperTooltip.C1SuperTooltip
    Friend WithEvents btnCableQuestions As System.Windows.Forms.Button
    Friend WithEvents cboApplyBlue As System.Windows.Forms.ComboBox
End Class
