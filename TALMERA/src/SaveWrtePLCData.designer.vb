<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveWrtePLCData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveWrtePLCData))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnSavePLCData = New System.Windows.Forms.Button()
        Me.lblAfterSetp = New System.Windows.Forms.Label()
        Me.lblFileExists = New System.Windows.Forms.Label()
        Me.lblWriteData = New System.Windows.Forms.Label()
        Me.btnWriteData = New System.Windows.Forms.Button()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.lblAlert = New System.Windows.Forms.Label()
        Me.C1Report1 = New C1.C1Report.C1Report()
        CType(Me.C1Report1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Orange
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnSavePLCData
        '
        resources.ApplyResources(Me.btnSavePLCData, "btnSavePLCData")
        Me.btnSavePLCData.Name = "btnSavePLCData"
        Me.btnSavePLCData.UseVisualStyleBackColor = True
        '
        'lblAfterSetp
        '
        Me.lblAfterSetp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAfterSetp, "lblAfterSetp")
        Me.lblAfterSetp.Name = "lblAfterSetp"
        '
        'lblFileExists
        '
        Me.lblFileExists.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFileExists, "lblFileExists")
        Me.lblFileExists.Name = "lblFileExists"
        '
        'lblWriteData
        '
        Me.lblWriteData.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblWriteData, "lblWriteData")
        Me.lblWriteData.Name = "lblWriteData"
        '
        'btnWriteData
        '
        resources.ApplyResources(Me.btnWriteData, "btnWriteData")
        Me.btnWriteData.Name = "btnWriteData"
        Me.btnWriteData.UseVisualStyleBackColor = True
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 115200
        Me.SerialPort1.DataBits = 7
        Me.SerialPort1.Parity = System.IO.Ports.Parity.Even
        Me.SerialPort1.StopBits = System.IO.Ports.StopBits.Two
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Maximum = 255
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'lblMachine
        '
        Me.lblMachine.BackColor = System.Drawing.Color.Yellow
        resources.ApplyResources(Me.lblMachine, "lblMachine")
        Me.lblMachine.ForeColor = System.Drawing.Color.Red
        Me.lblMachine.Name = "lblMachine"
        '
        'lblAlert
        '
        Me.lblAlert.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAlert, "lblAlert")
        Me.lblAlert.Name = "lblAlert"
        '
        'C1Report1
        '
        Me.C1Report1.ReportDefinition = resources.GetString("C1Report1.ReportDefinition")
        Me.C1Report1.ReportName = "C1Report1"
        '
        'SaveWrtePLCData
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAlert)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblWriteData)
        Me.Controls.Add(Me.btnWriteData)
        Me.Controls.Add(Me.lblFileExists)
        Me.Controls.Add(Me.lblAfterSetp)
        Me.Controls.Add(Me.btnSavePLCData)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SaveWrtePLCData"
        CType(Me.C1Report1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSavePLCData As System.Windows.Forms.Button
    Friend WithEvents lblAfterSetp As System.Windows.Forms.Label
    Friend WithEvents lblFileExists As System.Windows.Forms.Label
    Friend WithEvents lblWriteData As System.Windows.Forms.Label
    Friend WithEvents btnWriteData As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents lblAlert As System.Windows.Forms.Label
    Friend WithEvents C1Report1 As C1.C1Report.C1Report
End Class
