<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VideoOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VideoOptions))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gbVideo = New System.Windows.Forms.GroupBox()
        Me.rdInternet = New System.Windows.Forms.RadioButton()
        Me.rdDownload = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbVideo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'gbVideo
        '
        Me.gbVideo.Controls.Add(Me.rdInternet)
        Me.gbVideo.Controls.Add(Me.rdDownload)
        resources.ApplyResources(Me.gbVideo, "gbVideo")
        Me.gbVideo.ForeColor = System.Drawing.Color.Blue
        Me.gbVideo.Name = "gbVideo"
        Me.gbVideo.TabStop = False
        '
        'rdInternet
        '
        resources.ApplyResources(Me.rdInternet, "rdInternet")
        Me.rdInternet.ForeColor = System.Drawing.Color.Black
        Me.rdInternet.Name = "rdInternet"
        Me.rdInternet.TabStop = True
        Me.rdInternet.UseVisualStyleBackColor = True
        '
        'rdDownload
        '
        resources.ApplyResources(Me.rdDownload, "rdDownload")
        Me.rdDownload.ForeColor = System.Drawing.Color.Black
        Me.rdDownload.Name = "rdDownload"
        Me.rdDownload.TabStop = True
        Me.rdDownload.UseVisualStyleBackColor = True
        '
        'VideoOptions
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Orange
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.gbVideo)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VideoOptions"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbVideo.ResumeLayout(False)
        Me.gbVideo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gbVideo As System.Windows.Forms.GroupBox
    Friend WithEvents rdInternet As System.Windows.Forms.RadioButton
    Friend WithEvents rdDownload As System.Windows.Forms.RadioButton
End Class
