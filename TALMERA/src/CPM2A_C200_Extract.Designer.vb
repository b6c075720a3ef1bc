<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPM2A_C200_Extract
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPM2A_C200_Extract))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBlockCounter = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnExtractData = New System.Windows.Forms.Button()
        Me.btnExtractProgram = New System.Windows.Forms.Button()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.lblLaneInspection = New System.Windows.Forms.Label()
        Me.lblProgramFilePath = New System.Windows.Forms.Label()
        Me.lblDataFilePath = New System.Windows.Forms.Label()
        Me.lblMapData = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnSaveData = New System.Windows.Forms.Button()
        Me.btnSaveProgram = New System.Windows.Forms.Button()
        Me.lblDataInfo = New System.Windows.Forms.Label()
        Me.lblProgramInfo = New System.Windows.Forms.Label()
        Me.btnWriteData = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'btnExtractData
        '
        resources.ApplyResources(Me.btnExtractData, "btnExtractData")
        Me.btnExtractData.Name = "btnExtractData"
        Me.btnExtractData.UseVisualStyleBackColor = True
        '
        'btnExtractProgram
        '
        resources.ApplyResources(Me.btnExtractProgram, "btnExtractProgram")
        Me.btnExtractProgram.Name = "btnExtractProgram"
        Me.btnExtractProgram.UseVisualStyleBackColor = True
        '
        'btnEmail
        '
        resources.ApplyResources(Me.btnEmail, "btnEmail")
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.UseVisualStyleBackColor = True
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
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnSaveData
        '
        resources.ApplyResources(Me.btnSaveData, "btnSaveData")
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.UseVisualStyleBackColor = True
        '
        'btnSaveProgram
        '
        resources.ApplyResources(Me.btnSaveProgram, "btnSaveProgram")
        Me.btnSaveProgram.Name = "btnSaveProgram"
        Me.btnSaveProgram.UseVisualStyleBackColor = True
        '
        'lblDataInfo
        '
        Me.lblDataInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDataInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblDataInfo, "lblDataInfo")
        Me.lblDataInfo.Name = "lblDataInfo"
        '
        'lblProgramInfo
        '
        Me.lblProgramInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblProgramInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblProgramInfo, "lblProgramInfo")
        Me.lblProgramInfo.Name = "lblProgramInfo"
        '
        'btnWriteData
        '
        resources.ApplyResources(Me.btnWriteData, "btnWriteData")
        Me.btnWriteData.Name = "btnWriteData"
        Me.btnWriteData.UseVisualStyleBackColor = True
        '
        'CPM2A_C200_Extract
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnWriteData)
        Me.Controls.Add(Me.lblProgramInfo)
        Me.Controls.Add(Me.lblDataInfo)
        Me.Controls.Add(Me.btnSaveProgram)
        Me.Controls.Add(Me.btnSaveData)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblLaneInspection)
        Me.Controls.Add(Me.lblProgramFilePath)
        Me.Controls.Add(Me.lblDataFilePath)
        Me.Controls.Add(Me.lblMapData)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.btnExtractProgram)
        Me.Controls.Add(Me.btnExtractData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBlockCounter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CPM2A_C200_Extract"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBlockCounter As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnExtractData As System.Windows.Forms.Button
    Friend WithEvents btnExtractProgram As System.Windows.Forms.Button
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents lblLaneInspection As System.Windows.Forms.Label
    Friend WithEvents lblProgramFilePath As System.Windows.Forms.Label
    Friend WithEvents lblDataFilePath As System.Windows.Forms.Label
    Friend WithEvents lblMapData As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSaveData As System.Windows.Forms.Button
    Friend WithEvents btnSaveProgram As System.Windows.Forms.Button
    Friend WithEvents lblDataInfo As System.Windows.Forms.Label
    Friend WithEvents lblProgramInfo As System.Windows.Forms.Label
    Friend WithEvents btnWriteData As System.Windows.Forms.Button
End Class
