<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HRC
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
        Me.Title = New System.Windows.Forms.Label()
        Me.lblHR = New System.Windows.Forms.Label()
        Me.btnHR = New System.Windows.Forms.Button()
        Me.lblINfo = New System.Windows.Forms.Label()
        Me.txtHR = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HostLinkCom1 = New OmronDriver131.Omron.FINSHostLinkCom(Me.components)
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Title
        '
        Me.Title.BackColor = System.Drawing.Color.Transparent
        Me.Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.Title.Font = New System.Drawing.Font("Arial Unicode MS", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title.Location = New System.Drawing.Point(0, 0)
        Me.Title.Name = "Title"
        Me.Title.Size = New System.Drawing.Size(1014, 35)
        Me.Title.TabIndex = 0
        Me.Title.Text = "HR Management"
        Me.Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHR
        '
        Me.lblHR.BackColor = System.Drawing.Color.Transparent
        Me.lblHR.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHR.Location = New System.Drawing.Point(295, 201)
        Me.lblHR.Name = "lblHR"
        Me.lblHR.Size = New System.Drawing.Size(141, 35)
        Me.lblHR.TabIndex = 3
        Me.lblHR.Text = "HR To Edit"
        Me.lblHR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnHR
        '
        Me.btnHR.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHR.Location = New System.Drawing.Point(442, 265)
        Me.btnHR.Name = "btnHR"
        Me.btnHR.Size = New System.Drawing.Size(111, 50)
        Me.btnHR.TabIndex = 4
        Me.btnHR.TabStop = False
        Me.btnHR.Text = "Edit HR"
        Me.btnHR.UseVisualStyleBackColor = True
        '
        'lblINfo
        '
        Me.lblINfo.BackColor = System.Drawing.Color.Transparent
        Me.lblINfo.Font = New System.Drawing.Font("Arial Unicode MS", 16.0!)
        Me.lblINfo.Location = New System.Drawing.Point(61, 370)
        Me.lblINfo.Name = "lblINfo"
        Me.lblINfo.Size = New System.Drawing.Size(882, 231)
        Me.lblINfo.TabIndex = 5
        Me.lblINfo.Text = "HR To Edit"
        Me.lblINfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHR
        '
        Me.txtHR.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHR.Location = New System.Drawing.Point(442, 207)
        Me.txtHR.Name = "txtHR"
        Me.txtHR.Size = New System.Drawing.Size(111, 29)
        Me.txtHR.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(574, 163)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 35)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Format of HR to EDIT"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(585, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 35)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Example 4.08 or 12.15"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HostLinkCom1
        '
        Me.HostLinkCom1.AsyncMode = True
        Me.HostLinkCom1.BaudRate = 9600
        Me.HostLinkCom1.DataBits = 7
        Me.HostLinkCom1.DisableSubscriptions = False
        Me.HostLinkCom1.Parity = System.IO.Ports.Parity.Even
        Me.HostLinkCom1.PollRateOverride = 0
        Me.HostLinkCom1.PortName = "COM1"
        Me.HostLinkCom1.StopBits = System.IO.Ports.StopBits.Two
        Me.HostLinkCom1.SynchronizingObject = Me
        Me.HostLinkCom1.Tag = Nothing
        Me.HostLinkCom1.TargetNetworkAddress = CType(0, Byte)
        Me.HostLinkCom1.TargetUnitAddress = CType(0, Byte)
        Me.HostLinkCom1.TreatDataAsHex = False
        '
        'lblMachine
        '
        Me.lblMachine.BackColor = System.Drawing.Color.Transparent
        Me.lblMachine.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachine.Location = New System.Drawing.Point(350, 72)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(320, 35)
        Me.lblMachine.TabIndex = 10
        Me.lblMachine.Text = "Machine"
        Me.lblMachine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HRC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1014, 658)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHR)
        Me.Controls.Add(Me.lblINfo)
        Me.Controls.Add(Me.btnHR)
        Me.Controls.Add(Me.lblHR)
        Me.Controls.Add(Me.Title)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "HRC"
        Me.Text = "HRC"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Title As System.Windows.Forms.Label
    Friend WithEvents lblHR As System.Windows.Forms.Label
    Friend WithEvents btnHR As System.Windows.Forms.Button
    Friend WithEvents lblINfo As System.Windows.Forms.Label
    Friend WithEvents txtHR As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HostLinkCom1 As OmronDriver131.Omron.FINSHostLinkCom
    Friend WithEvents lblMachine As System.Windows.Forms.Label
End Class
