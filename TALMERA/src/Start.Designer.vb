<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Start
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Start))
        Me.lblUpdates = New System.Windows.Forms.Label()
        Me.lblApplicationVersion = New System.Windows.Forms.Label()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTechSupport = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblUpdates
        '
        Me.lblUpdates.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblUpdates, "lblUpdates")
        Me.lblUpdates.ForeColor = System.Drawing.Color.Black
        Me.lblUpdates.Name = "lblUpdates"
        '
        'lblApplicationVersion
        '
        Me.lblApplicationVersion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblApplicationVersion, "lblApplicationVersion")
        Me.lblApplicationVersion.ForeColor = System.Drawing.Color.Black
        Me.lblApplicationVersion.Name = "lblApplicationVersion"
        '
        'lblModel
        '
        Me.lblModel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblModel, "lblModel")
        Me.lblModel.ForeColor = System.Drawing.Color.Black
        Me.lblModel.Name = "lblModel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'lblTechSupport
        '
        Me.lblTechSupport.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTechSupport, "lblTechSupport")
        Me.lblTechSupport.ForeColor = System.Drawing.Color.Black
        Me.lblTechSupport.Name = "lblTechSupport"
        '
        'Start
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lblUpdates)
        Me.Controls.Add(Me.lblApplicationVersion)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTechSupport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Start"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUpdates As System.Windows.Forms.Label
    Friend WithEvents lblApplicationVersion As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTechSupport As System.Windows.Forms.Label
End Class
