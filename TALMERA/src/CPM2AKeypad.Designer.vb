<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CPM2AKeypad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CPM2AKeypad))
        Me.btnMenu = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnNext = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnUp = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnDown = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnEnter = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.btnReset = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.Display1 = New System.Windows.Forms.Label()
        Me.Display2 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnRescan = New NineRays.Windows.Forms.Magnetic.ShapeButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMenu
        '
        resources.ApplyResources(Me.btnMenu, "btnMenu")
        Me.btnMenu.HighlightColor = System.Drawing.Color.Yellow
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.PressedColor = System.Drawing.Color.Lime
        Me.btnMenu.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnMenu.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.HighlightColor = System.Drawing.Color.Yellow
        Me.btnNext.Name = "btnNext"
        Me.btnNext.PressedColor = System.Drawing.Color.Lime
        Me.btnNext.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnNext.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.HighlightColor = System.Drawing.Color.Yellow
        Me.btnUp.Name = "btnUp"
        Me.btnUp.PressedColor = System.Drawing.Color.Lime
        Me.btnUp.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.TriangleUp
        Me.btnUp.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.HighlightColor = System.Drawing.Color.Yellow
        Me.btnDown.Name = "btnDown"
        Me.btnDown.PressedColor = System.Drawing.Color.Lime
        Me.btnDown.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.TriangleDown
        Me.btnDown.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnEnter
        '
        resources.ApplyResources(Me.btnEnter, "btnEnter")
        Me.btnEnter.HighlightColor = System.Drawing.Color.Yellow
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.PressedColor = System.Drawing.Color.Lime
        Me.btnEnter.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnEnter.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.HighlightColor = System.Drawing.Color.Yellow
        Me.btnReset.Name = "btnReset"
        Me.btnReset.PressedColor = System.Drawing.Color.Lime
        Me.btnReset.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnReset.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'lblF1
        '
        resources.ApplyResources(Me.lblF1, "lblF1")
        Me.lblF1.ForeColor = System.Drawing.Color.Yellow
        Me.lblF1.Name = "lblF1"
        '
        'lblF2
        '
        resources.ApplyResources(Me.lblF2, "lblF2")
        Me.lblF2.ForeColor = System.Drawing.Color.Yellow
        Me.lblF2.Name = "lblF2"
        '
        'lblF3
        '
        resources.ApplyResources(Me.lblF3, "lblF3")
        Me.lblF3.ForeColor = System.Drawing.Color.Yellow
        Me.lblF3.Name = "lblF3"
        '
        'lblF6
        '
        resources.ApplyResources(Me.lblF6, "lblF6")
        Me.lblF6.ForeColor = System.Drawing.Color.Yellow
        Me.lblF6.Name = "lblF6"
        '
        'lblF5
        '
        resources.ApplyResources(Me.lblF5, "lblF5")
        Me.lblF5.ForeColor = System.Drawing.Color.Yellow
        Me.lblF5.Name = "lblF5"
        '
        'lblF4
        '
        resources.ApplyResources(Me.lblF4, "lblF4")
        Me.lblF4.ForeColor = System.Drawing.Color.Yellow
        Me.lblF4.Name = "lblF4"
        '
        'Display1
        '
        Me.Display1.BackColor = System.Drawing.Color.PaleGreen
        resources.ApplyResources(Me.Display1, "Display1")
        Me.Display1.Name = "Display1"
        '
        'Display2
        '
        Me.Display2.BackColor = System.Drawing.Color.PaleGreen
        resources.ApplyResources(Me.Display2, "Display2")
        Me.Display2.Name = "Display2"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnRescan
        '
        resources.ApplyResources(Me.btnRescan, "btnRescan")
        Me.btnRescan.HighlightColor = System.Drawing.Color.Yellow
        Me.btnRescan.Name = "btnRescan"
        Me.btnRescan.PressedColor = System.Drawing.Color.Lime
        Me.btnRescan.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Rectangle
        Me.btnRescan.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Display2)
        Me.Panel1.Controls.Add(Me.Display1)
        Me.Panel1.Controls.Add(Me.btnReset)
        Me.Panel1.Controls.Add(Me.lblF6)
        Me.Panel1.Controls.Add(Me.btnMenu)
        Me.Panel1.Controls.Add(Me.lblF5)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.lblF4)
        Me.Panel1.Controls.Add(Me.btnUp)
        Me.Panel1.Controls.Add(Me.lblF3)
        Me.Panel1.Controls.Add(Me.btnDown)
        Me.Panel1.Controls.Add(Me.lblF2)
        Me.Panel1.Controls.Add(Me.btnEnter)
        Me.Panel1.Controls.Add(Me.lblF1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'CPM2AKeypad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnRescan)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CPM2AKeypad"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnMenu As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnNext As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnUp As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnDown As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnEnter As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents btnReset As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents lblF2 As System.Windows.Forms.Label
    Friend WithEvents lblF3 As System.Windows.Forms.Label
    Friend WithEvents lblF6 As System.Windows.Forms.Label
    Friend WithEvents lblF5 As System.Windows.Forms.Label
    Friend WithEvents lblF4 As System.Windows.Forms.Label
    Friend WithEvents Display1 As System.Windows.Forms.Label
    Friend WithEvents Display2 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnRescan As NineRays.Windows.Forms.Magnetic.ShapeButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
