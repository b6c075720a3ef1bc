<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClothSettingsC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClothSettingsC))
        Me.Title = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNumberOfLanesToAdvanve = New System.Windows.Forms.Label()
        Me.lblResultUnwindTine = New System.Windows.Forms.Label()
        Me.btnead = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnSetK3 = New System.Windows.Forms.Button()
        Me.btnSetK2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblK2 = New System.Windows.Forms.Label()
        Me.lblinput10OverTravelTime = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDefaultNumberOfLanes = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Title.Font = New System.Drawing.Font("Segoe UI Semibold", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.ForeColor = System.Drawing.Color.Black
        Me.Title.Location = New System.Drawing.Point(0, 0)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(908, 41)
        Me.Title.TabIndex = 10
        Me.Title.Text = "Kloth Default Settings"
        Me.Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(170, 526)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(213, 29)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Advance Unwind Time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(170, 489)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 25)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Unwind Time"
        '
        'lblNumberOfLanesToAdvanve
        '
        Me.lblNumberOfLanesToAdvanve.BackColor = System.Drawing.Color.Transparent
        Me.lblNumberOfLanesToAdvanve.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberOfLanesToAdvanve.ForeColor = System.Drawing.Color.Black
        Me.lblNumberOfLanesToAdvanve.Location = New System.Drawing.Point(424, 530)
        Me.lblNumberOfLanesToAdvanve.Name = "lblNumberOfLanesToAdvanve"
        Me.lblNumberOfLanesToAdvanve.Size = New System.Drawing.Size(308, 33)
        Me.lblNumberOfLanesToAdvanve.TabIndex = 33
        '
        'lblResultUnwindTine
        '
        Me.lblResultUnwindTine.BackColor = System.Drawing.Color.Transparent
        Me.lblResultUnwindTine.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultUnwindTine.ForeColor = System.Drawing.Color.Black
        Me.lblResultUnwindTine.Location = New System.Drawing.Point(424, 489)
        Me.lblResultUnwindTine.Name = "lblResultUnwindTine"
        Me.lblResultUnwindTine.Size = New System.Drawing.Size(308, 33)
        Me.lblResultUnwindTine.TabIndex = 32
        '
        'btnead
        '
        Me.btnead.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnead.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnead.ForeColor = System.Drawing.Color.Black
        Me.btnead.Location = New System.Drawing.Point(302, 290)
        Me.btnead.Name = "btnead"
        Me.btnead.Size = New System.Drawing.Size(262, 38)
        Me.btnead.TabIndex = 31
        Me.btnead.Text = "Read Current Settings"
        Me.btnead.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Black
        Me.lblInfo.Location = New System.Drawing.Point(103, 41)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(703, 240)
        Me.lblInfo.TabIndex = 30
        '
        'btnSetK3
        '
        Me.btnSetK3.BackColor = System.Drawing.Color.LightGray
        Me.btnSetK3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetK3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetK3.ForeColor = System.Drawing.Color.Black
        Me.btnSetK3.Location = New System.Drawing.Point(526, 400)
        Me.btnSetK3.Name = "btnSetK3"
        Me.btnSetK3.Size = New System.Drawing.Size(208, 38)
        Me.btnSetK3.TabIndex = 29
        Me.btnSetK3.Text = "Set To K3 Kloth"
        Me.btnSetK3.UseVisualStyleBackColor = False
        '
        'btnSetK2
        '
        Me.btnSetK2.BackColor = System.Drawing.Color.LightGray
        Me.btnSetK2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetK2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetK2.ForeColor = System.Drawing.Color.Black
        Me.btnSetK2.Location = New System.Drawing.Point(195, 400)
        Me.btnSetK2.Name = "btnSetK2"
        Me.btnSetK2.Size = New System.Drawing.Size(208, 38)
        Me.btnSetK2.TabIndex = 28
        Me.btnSetK2.Text = "Set To K2 Kloth"
        Me.btnSetK2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(521, 348)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 25)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "K3 Kloth/Default: 30 Yards"
        '
        'lblK2
        '
        Me.lblK2.AutoSize = True
        Me.lblK2.BackColor = System.Drawing.Color.Transparent
        Me.lblK2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblK2.ForeColor = System.Drawing.Color.Black
        Me.lblK2.Location = New System.Drawing.Point(190, 348)
        Me.lblK2.Name = "lblK2"
        Me.lblK2.Size = New System.Drawing.Size(229, 25)
        Me.lblK2.TabIndex = 26
        Me.lblK2.Text = "K2 Kloth/Default: 20 Yards"
        '
        'lblinput10OverTravelTime
        '
        Me.lblinput10OverTravelTime.BackColor = System.Drawing.Color.Transparent
        Me.lblinput10OverTravelTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinput10OverTravelTime.ForeColor = System.Drawing.Color.Black
        Me.lblinput10OverTravelTime.Location = New System.Drawing.Point(424, 612)
        Me.lblinput10OverTravelTime.Name = "lblinput10OverTravelTime"
        Me.lblinput10OverTravelTime.Size = New System.Drawing.Size(308, 33)
        Me.lblinput10OverTravelTime.TabIndex = 39
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(170, 612)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(248, 33)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Input 10 over travel time"
        '
        'lblDefaultNumberOfLanes
        '
        Me.lblDefaultNumberOfLanes.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultNumberOfLanes.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultNumberOfLanes.ForeColor = System.Drawing.Color.Black
        Me.lblDefaultNumberOfLanes.Location = New System.Drawing.Point(424, 571)
        Me.lblDefaultNumberOfLanes.Name = "lblDefaultNumberOfLanes"
        Me.lblDefaultNumberOfLanes.Size = New System.Drawing.Size(308, 33)
        Me.lblDefaultNumberOfLanes.TabIndex = 37
        Me.lblDefaultNumberOfLanes.Text = "N/A"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(170, 567)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(248, 33)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "Default Number of lanes"
        '
        'lblMachine
        '
        Me.lblMachine.AutoSize = True
        Me.lblMachine.BackColor = System.Drawing.Color.Transparent
        Me.lblMachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachine.ForeColor = System.Drawing.Color.Black
        Me.lblMachine.Location = New System.Drawing.Point(52, 9)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(93, 25)
        Me.lblMachine.TabIndex = 40
        Me.lblMachine.Text = "machine"
        '
        'ClothSettingsC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(908, 684)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.lblinput10OverTravelTime)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDefaultNumberOfLanes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNumberOfLanesToAdvanve)
        Me.Controls.Add(Me.lblResultUnwindTine)
        Me.Controls.Add(Me.btnead)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnSetK3)
        Me.Controls.Add(Me.btnSetK2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblK2)
        Me.Controls.Add(Me.Title)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClothSettingsC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cloth Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Title As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblNumberOfLanesToAdvanve As Label
    Friend WithEvents lblResultUnwindTine As Label
    Friend WithEvents btnead As Button
    Friend WithEvents lblInfo As Label
    Friend WithEvents btnSetK3 As Button
    Friend WithEvents btnSetK2 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblK2 As Label
    Friend WithEvents lblinput10OverTravelTime As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblDefaultNumberOfLanes As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblMachine As Label
End Class
