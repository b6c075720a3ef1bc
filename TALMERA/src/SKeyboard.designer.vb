<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SKeyboard
    Inherits System.Windows.Forms.UserControl

    'UserControl은 디자인 도구의 디자인 타임을 오버라이드 합니다.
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

    'Windows 폼 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows 폼 디자이너에 필요합니다.
    '수정하려면 Windows 폼 디자이너를 사용하여 수정합니다.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SKeyboard))
        Me.n1 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n2 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n3 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n4 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n5 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n6 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n7 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n8 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n9 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.n0 = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.BCK = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.P = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.O = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.I = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.U = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.Y = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.T = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.R = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.E = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.W = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.Q = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.L = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.K = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.J = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.H = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.G = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.F = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.D = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.S = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.A = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.M = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.N = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.B = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.V = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.C = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.X = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.Z = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.SPACE = New NineRays.Windows.Forms.Magnetic.Shape3DButton()
        Me.SuspendLayout()
        '
        'n1
        '
        resources.ApplyResources(Me.n1, "n1")
        Me.n1.Name = "n1"
        Me.n1.PressedColor = System.Drawing.Color.Lime
        Me.n1.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n1.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n2
        '
        resources.ApplyResources(Me.n2, "n2")
        Me.n2.Name = "n2"
        Me.n2.PressedColor = System.Drawing.Color.Lime
        Me.n2.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n2.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n3
        '
        resources.ApplyResources(Me.n3, "n3")
        Me.n3.Name = "n3"
        Me.n3.PressedColor = System.Drawing.Color.Lime
        Me.n3.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n3.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n4
        '
        resources.ApplyResources(Me.n4, "n4")
        Me.n4.Name = "n4"
        Me.n4.PressedColor = System.Drawing.Color.Lime
        Me.n4.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n4.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n5
        '
        resources.ApplyResources(Me.n5, "n5")
        Me.n5.Name = "n5"
        Me.n5.PressedColor = System.Drawing.Color.Lime
        Me.n5.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n5.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n6
        '
        resources.ApplyResources(Me.n6, "n6")
        Me.n6.Name = "n6"
        Me.n6.PressedColor = System.Drawing.Color.Lime
        Me.n6.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n6.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n7
        '
        resources.ApplyResources(Me.n7, "n7")
        Me.n7.Name = "n7"
        Me.n7.PressedColor = System.Drawing.Color.Lime
        Me.n7.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n7.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n8
        '
        resources.ApplyResources(Me.n8, "n8")
        Me.n8.Name = "n8"
        Me.n8.PressedColor = System.Drawing.Color.Lime
        Me.n8.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n8.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n9
        '
        resources.ApplyResources(Me.n9, "n9")
        Me.n9.Name = "n9"
        Me.n9.PressedColor = System.Drawing.Color.Lime
        Me.n9.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n9.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'n0
        '
        resources.ApplyResources(Me.n0, "n0")
        Me.n0.Name = "n0"
        Me.n0.PressedColor = System.Drawing.Color.Lime
        Me.n0.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.n0.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'BCK
        '
        resources.ApplyResources(Me.BCK, "BCK")
        Me.BCK.Name = "BCK"
        Me.BCK.PressedColor = System.Drawing.Color.Lime
        Me.BCK.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.BCK.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'P
        '
        resources.ApplyResources(Me.P, "P")
        Me.P.Name = "P"
        Me.P.PressedColor = System.Drawing.Color.Lime
        Me.P.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.P.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'O
        '
        resources.ApplyResources(Me.O, "O")
        Me.O.Name = "O"
        Me.O.PressedColor = System.Drawing.Color.Lime
        Me.O.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.O.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'I
        '
        resources.ApplyResources(Me.I, "I")
        Me.I.Name = "I"
        Me.I.PressedColor = System.Drawing.Color.Lime
        Me.I.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.I.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'U
        '
        resources.ApplyResources(Me.U, "U")
        Me.U.Name = "U"
        Me.U.PressedColor = System.Drawing.Color.Lime
        Me.U.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.U.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'Y
        '
        resources.ApplyResources(Me.Y, "Y")
        Me.Y.Name = "Y"
        Me.Y.PressedColor = System.Drawing.Color.Lime
        Me.Y.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.Y.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'T
        '
        resources.ApplyResources(Me.T, "T")
        Me.T.Name = "T"
        Me.T.PressedColor = System.Drawing.Color.Lime
        Me.T.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.T.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'R
        '
        resources.ApplyResources(Me.R, "R")
        Me.R.Name = "R"
        Me.R.PressedColor = System.Drawing.Color.Lime
        Me.R.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.R.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'E
        '
        resources.ApplyResources(Me.E, "E")
        Me.E.Name = "E"
        Me.E.PressedColor = System.Drawing.Color.Lime
        Me.E.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.E.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'W
        '
        resources.ApplyResources(Me.W, "W")
        Me.W.Name = "W"
        Me.W.PressedColor = System.Drawing.Color.Lime
        Me.W.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.W.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'Q
        '
        resources.ApplyResources(Me.Q, "Q")
        Me.Q.Name = "Q"
        Me.Q.PressedColor = System.Drawing.Color.Lime
        Me.Q.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.Q.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'L
        '
        resources.ApplyResources(Me.L, "L")
        Me.L.Name = "L"
        Me.L.PressedColor = System.Drawing.Color.Lime
        Me.L.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.L.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'K
        '
        resources.ApplyResources(Me.K, "K")
        Me.K.Name = "K"
        Me.K.PressedColor = System.Drawing.Color.Lime
        Me.K.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.K.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'J
        '
        resources.ApplyResources(Me.J, "J")
        Me.J.Name = "J"
        Me.J.PressedColor = System.Drawing.Color.Lime
        Me.J.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.J.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'H
        '
        resources.ApplyResources(Me.H, "H")
        Me.H.Name = "H"
        Me.H.PressedColor = System.Drawing.Color.Lime
        Me.H.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.H.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'G
        '
        resources.ApplyResources(Me.G, "G")
        Me.G.Name = "G"
        Me.G.PressedColor = System.Drawing.Color.Lime
        Me.G.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.G.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'F
        '
        resources.ApplyResources(Me.F, "F")
        Me.F.Name = "F"
        Me.F.PressedColor = System.Drawing.Color.Lime
        Me.F.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.F.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'D
        '
        resources.ApplyResources(Me.D, "D")
        Me.D.Name = "D"
        Me.D.PressedColor = System.Drawing.Color.Lime
        Me.D.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.D.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'S
        '
        resources.ApplyResources(Me.S, "S")
        Me.S.Name = "S"
        Me.S.PressedColor = System.Drawing.Color.Lime
        Me.S.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.S.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'A
        '
        resources.ApplyResources(Me.A, "A")
        Me.A.Name = "A"
        Me.A.PressedColor = System.Drawing.Color.Lime
        Me.A.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.A.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'M
        '
        resources.ApplyResources(Me.M, "M")
        Me.M.Name = "M"
        Me.M.PressedColor = System.Drawing.Color.Lime
        Me.M.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.M.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'N
        '
        resources.ApplyResources(Me.N, "N")
        Me.N.Name = "N"
        Me.N.PressedColor = System.Drawing.Color.Lime
        Me.N.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.N.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'B
        '
        resources.ApplyResources(Me.B, "B")
        Me.B.Name = "B"
        Me.B.PressedColor = System.Drawing.Color.Lime
        Me.B.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.B.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'V
        '
        resources.ApplyResources(Me.V, "V")
        Me.V.Name = "V"
        Me.V.PressedColor = System.Drawing.Color.Lime
        Me.V.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.V.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'C
        '
        resources.ApplyResources(Me.C, "C")
        Me.C.Name = "C"
        Me.C.PressedColor = System.Drawing.Color.Lime
        Me.C.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.C.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'X
        '
        resources.ApplyResources(Me.X, "X")
        Me.X.Name = "X"
        Me.X.PressedColor = System.Drawing.Color.Lime
        Me.X.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.X.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'Z
        '
        resources.ApplyResources(Me.Z, "Z")
        Me.Z.Name = "Z"
        Me.Z.PressedColor = System.Drawing.Color.Lime
        Me.Z.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Circle
        Me.Z.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'SPACE
        '
        resources.ApplyResources(Me.SPACE, "SPACE")
        Me.SPACE.Name = "SPACE"
        Me.SPACE.PressedColor = System.Drawing.Color.Lime
        Me.SPACE.Shape = NineRays.Windows.Forms.Magnetic.ShapeKinds.Ellipse
        Me.SPACE.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        '
        'SKeyboard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.GrayGradient1
        Me.Controls.Add(Me.SPACE)
        Me.Controls.Add(Me.M)
        Me.Controls.Add(Me.N)
        Me.Controls.Add(Me.B)
        Me.Controls.Add(Me.V)
        Me.Controls.Add(Me.C)
        Me.Controls.Add(Me.X)
        Me.Controls.Add(Me.Z)
        Me.Controls.Add(Me.L)
        Me.Controls.Add(Me.K)
        Me.Controls.Add(Me.J)
        Me.Controls.Add(Me.H)
        Me.Controls.Add(Me.G)
        Me.Controls.Add(Me.F)
        Me.Controls.Add(Me.D)
        Me.Controls.Add(Me.S)
        Me.Controls.Add(Me.A)
        Me.Controls.Add(Me.P)
        Me.Controls.Add(Me.O)
        Me.Controls.Add(Me.I)
        Me.Controls.Add(Me.U)
        Me.Controls.Add(Me.Y)
        Me.Controls.Add(Me.T)
        Me.Controls.Add(Me.R)
        Me.Controls.Add(Me.E)
        Me.Controls.Add(Me.W)
        Me.Controls.Add(Me.Q)
        Me.Controls.Add(Me.BCK)
        Me.Controls.Add(Me.n0)
        Me.Controls.Add(Me.n9)
        Me.Controls.Add(Me.n8)
        Me.Controls.Add(Me.n7)
        Me.Controls.Add(Me.n6)
        Me.Controls.Add(Me.n5)
        Me.Controls.Add(Me.n4)
        Me.Controls.Add(Me.n3)
        Me.Controls.Add(Me.n2)
        Me.Controls.Add(Me.n1)
        Me.Name = "SKeyboard"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents n1 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n2 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n3 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n4 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n5 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n6 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n7 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n8 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n9 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents n0 As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents BCK As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents P As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents O As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents I As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents U As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Y As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents T As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents R As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents E As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents W As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Q As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents L As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents K As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents J As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents H As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents G As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents F As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents D As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents S As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents A As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents M As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents N As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents B As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents V As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents C As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents X As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents Z As NineRays.Windows.Forms.Magnetic.Shape3DButton
    Friend WithEvents SPACE As NineRays.Windows.Forms.Magnetic.Shape3DButton
End Class
