Partial Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim ComplexBorder1 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder2 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder3 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder4 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder5 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder6 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder7 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder8 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder9 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder10 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder11 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder12 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder13 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder14 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder15 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder16 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder17 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder18 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder19 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder20 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder21 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder22 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder23 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder24 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder25 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder26 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder27 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder28 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder29 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder30 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder31 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder32 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder33 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder34 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder35 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder36 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder37 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder38 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder39 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder40 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder41 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder42 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder43 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))
        Dim ComplexBorder44 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(CType(11, FarPoint.Win.ComplexBorderSideStyle), System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red),
            New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Red))

        Me.FpLane_Sheet1.Cells.Get(4, 34).Border = ComplexBorder1
        Me.FpLane_Sheet1.Cells.Get(4, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 35).Border = ComplexBorder2
        Me.FpLane_Sheet1.Cells.Get(4, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 36).Border = ComplexBorder3
        Me.FpLane_Sheet1.Cells.Get(4, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 37).Border = ComplexBorder4
        Me.FpLane_Sheet1.Cells.Get(4, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(4, 38).Border = ComplexBorder5
        Me.FpLane_Sheet1.Cells.Get(4, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(5, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(6, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(7, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(8, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(9, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(10, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(11, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(12, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(13, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 0).Border = ComplexBorder6
        Me.FpLane_Sheet1.Cells.Get(14, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 1).Border = ComplexBorder7
        Me.FpLane_Sheet1.Cells.Get(14, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 2).Border = ComplexBorder8
        Me.FpLane_Sheet1.Cells.Get(14, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 3).Border = ComplexBorder9
        Me.FpLane_Sheet1.Cells.Get(14, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 4).Border = ComplexBorder10
        Me.FpLane_Sheet1.Cells.Get(14, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 5).Border = ComplexBorder11
        Me.FpLane_Sheet1.Cells.Get(14, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 6).Border = ComplexBorder12
        Me.FpLane_Sheet1.Cells.Get(14, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 7).Border = ComplexBorder13
        Me.FpLane_Sheet1.Cells.Get(14, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 8).Border = ComplexBorder14
        Me.FpLane_Sheet1.Cells.Get(14, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 9).Border = ComplexBorder15
        Me.FpLane_Sheet1.Cells.Get(14, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 10).Border = ComplexBorder16
        Me.FpLane_Sheet1.Cells.Get(14, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 11).Border = ComplexBorder17
        Me.FpLane_Sheet1.Cells.Get(14, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 12).Border = ComplexBorder18
        Me.FpLane_Sheet1.Cells.Get(14, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 13).Border = ComplexBorder19
        Me.FpLane_Sheet1.Cells.Get(14, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 14).Border = ComplexBorder20
        Me.FpLane_Sheet1.Cells.Get(14, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 15).Border = ComplexBorder21
        Me.FpLane_Sheet1.Cells.Get(14, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 16).Border = ComplexBorder22
        Me.FpLane_Sheet1.Cells.Get(14, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 17).Border = ComplexBorder23
        Me.FpLane_Sheet1.Cells.Get(14, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 18).Border = ComplexBorder24
        Me.FpLane_Sheet1.Cells.Get(14, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 19).Border = ComplexBorder25
        Me.FpLane_Sheet1.Cells.Get(14, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 20).Border = ComplexBorder26
        Me.FpLane_Sheet1.Cells.Get(14, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 21).Border = ComplexBorder27
        Me.FpLane_Sheet1.Cells.Get(14, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 22).Border = ComplexBorder28
        Me.FpLane_Sheet1.Cells.Get(14, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 23).Border = ComplexBorder29
        Me.FpLane_Sheet1.Cells.Get(14, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 24).Border = ComplexBorder30
        Me.FpLane_Sheet1.Cells.Get(14, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 25).Border = ComplexBorder31
        Me.FpLane_Sheet1.Cells.Get(14, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 26).Border = ComplexBorder32
        Me.FpLane_Sheet1.Cells.Get(14, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 27).Border = ComplexBorder33
        Me.FpLane_Sheet1.Cells.Get(14, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 28).Border = ComplexBorder34
        Me.FpLane_Sheet1.Cells.Get(14, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 29).Border = ComplexBorder35
        Me.FpLane_Sheet1.Cells.Get(14, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 30).Border = ComplexBorder36
        Me.FpLane_Sheet1.Cells.Get(14, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 31).Border = ComplexBorder37
        Me.FpLane_Sheet1.Cells.Get(14, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 32).Border = ComplexBorder38
        Me.FpLane_Sheet1.Cells.Get(14, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 33).Border = ComplexBorder39
        Me.FpLane_Sheet1.Cells.Get(14, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 34).Border = ComplexBorder40
        Me.FpLane_Sheet1.Cells.Get(14, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 35).Border = ComplexBorder41
        Me.FpLane_Sheet1.Cells.Get(14, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 36).Border = ComplexBorder42
        Me.FpLane_Sheet1.Cells.Get(14, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 37).Border = ComplexBorder43
        Me.FpLane_Sheet1.Cells.Get(14, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(14, 38).Border = ComplexBorder44
        Me.FpLane_Sheet1.Cells.Get(14, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(15, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 28).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 29).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 30).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 31).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 32).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 33).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 34).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 35).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 36).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 37).Locked = True
        Me.FpLane_Sheet1.Cells.Get(16, 38).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 0).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 1).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 2).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 3).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 4).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 5).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 6).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 7).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 8).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 9).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 10).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 11).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 12).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 13).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 14).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 15).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 16).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 17).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 18).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 19).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 20).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 21).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 22).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 23).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 24).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 25).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 26).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 27).Locked = True
        Me.FpLane_Sheet1.Cells.Get(17, 28).Locked = True

    End Sub

End Class
