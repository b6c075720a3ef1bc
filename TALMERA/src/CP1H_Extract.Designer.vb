<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CP1H_Extract
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CP1H_Extract))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBlockCounter = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnExtractProgram = New System.Windows.Forms.Button()
        Me.btnExtractData = New System.Windows.Forms.Button()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblProgramInfo = New System.Windows.Forms.Label()
        Me.lblDataInfo = New System.Windows.Forms.Label()
        Me.btnSaveProgram = New System.Windows.Forms.Button()
        Me.btnSaveData = New System.Windows.Forms.Button()
        Me.lblLaneInspection = New System.Windows.Forms.Label()
        Me.lblProgramFilePath = New System.Windows.Forms.Label()
        Me.lblDataFilePath = New System.Windows.Forms.Label()
        Me.lblMapData = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 115200
        Me.SerialPort1.DataBits = 7
        Me.SerialPort1.Parity = System.IO.Ports.Parity.Even
        Me.SerialPort1.StopBits = System.IO.Ports.StopBits.Two
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'txtBlockCounter
        '
        Me.txtBlockCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.txtBlockCounter, "txtBlockCounter")
        Me.txtBlockCounter.Name = "txtBlockCounter"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnExtractProgram
        '
        resources.ApplyResources(Me.btnExtractProgram, "btnExtractProgram")
        Me.btnExtractProgram.Name = "btnExtractProgram"
        Me.btnExtractProgram.UseVisualStyleBackColor = True
        '
        'btnExtractData
        '
        resources.ApplyResources(Me.btnExtractData, "btnExtractData")
        Me.btnExtractData.Name = "btnExtractData"
        Me.btnExtractData.UseVisualStyleBackColor = True
        '
        'btnEmail
        '
        resources.ApplyResources(Me.btnEmail, "btnEmail")
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'lblProgramInfo
        '
        Me.lblProgramInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblProgramInfo, "lblProgramInfo")
        Me.lblProgramInfo.Name = "lblProgramInfo"
        '
        'lblDataInfo
        '
        Me.lblDataInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDataInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDataInfo, "lblDataInfo")
        Me.lblDataInfo.Name = "lblDataInfo"
        '
        'btnSaveProgram
        '
        resources.ApplyResources(Me.btnSaveProgram, "btnSaveProgram")
        Me.btnSaveProgram.Name = "btnSaveProgram"
        Me.btnSaveProgram.UseVisualStyleBackColor = True
        '
        'btnSaveData
        '
        resources.ApplyResources(Me.btnSaveData, "btnSaveData")
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.UseVisualStyleBackColor = True
        '
        'lblLaneInspection
        '
        resources.ApplyResources(Me.lblLaneInspection, "lblLaneInspection")
        Me.lblLaneInspection.BackColor = System.Drawing.Color.Transparent
        Me.lblLaneInspection.Name = "lblLaneInspection"
        '
        'lblProgramFilePath
        '
        Me.lblProgramFilePath.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblProgramFilePath, "lblProgramFilePath")
        Me.lblProgramFilePath.Name = "lblProgramFilePath"
        '
        'lblDataFilePath
        '
        Me.lblDataFilePath.BackColor = System.Drawing.Color.Transparent
        Me.lblDataFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDataFilePath, "lblDataFilePath")
        Me.lblDataFilePath.Name = "lblDataFilePath"
        '
        'lblMapData
        '
        resources.ApplyResources(Me.lblMapData, "lblMapData")
        Me.lblMapData.BackColor = System.Drawing.Color.Transparent
        Me.lblMapData.Name = "lblMapData"
        '
        'CP1H_Extract
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProgramInfo)
        Me.Controls.Add(Me.lblDataInfo)
        Me.Controls.Add(Me.btnSaveProgram)
        Me.Controls.Add(Me.btnSaveData)
        Me.Controls.Add(Me.lblLaneInspection)
        Me.Controls.Add(Me.lblProgramFilePath)
        Me.Controls.Add(Me.lblDataFilePath)
        Me.Controls.Add(Me.lblMapData)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.btnExtractProgram)
        Me.Controls.Add(Me.btnExtractData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBlockCounter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CP1H_Extract"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBlockCounter As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnExtractProgram As System.Windows.Forms.Button
    Friend WithEvents btnExtractData As System.Windows.Forms.Button
    Friend WithEvents btnEmail As Button
    Public Delegate Sub SetTextCallback(ByVal [text] As String)
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblProgramInfo As System.Windows.Forms.Label
    Friend WithEvents lblDataInfo As System.Windows.Forms.Label
    Friend WithEvents btnSaveProgram As System.Windows.Forms.Button
    Friend WithEvents btnSaveData As System.Windows.Forms.Button
    Friend WithEvents lblLaneInspection As Label
    Friend WithEvents lblProgramFilePath As Label
    Friend WithEvents lblDataFilePath As System.Windows.Forms.Label
    Friend WithEvents lblMapData As System.Windows.Forms.Label
End Class
