' Lets the user rotate the three-dimensional Lane3D chart and opens the report actions from the
' menus. Three text boxes mirror the chart's view: TextBox4, TextBox5 and TextBox6 hold the X, Y
' and Z rotation. A mouse drag on the chart copies its angles into those boxes. Each preset button
' sets the angles on the chart and writes the same numbers into the boxes.
Imports C1.Win.C1Chart3D

Imports System.Drawing.Image
'-------------------------------------------------------------------------------
' Includes code that handles the three-dimensional graphs.
'-------------------------------------------------------------------------------
Partial Public Class GraphsOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when a drag on the chart ends, so the boxes show the angles the user reached. The
    ''' numbers are turned into text by implicit conversion.
    ''' </summary>
    Private Sub Lane3D_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lane3D.MouseUp
        TextBox4.Text = Lane3D.ChartArea.View.RotationX
        TextBox5.Text = Lane3D.ChartArea.View.RotationY
        TextBox6.Text = Lane3D.ChartArea.View.RotationZ
    End Sub


    ''' <summary>
    ''' The preset buttons write literal numbers into the boxes and do not read them back from the
    ''' chart. When changing a preset, change both groups of three values together, or the boxes
    ''' will show a different view from the chart.
    ''' </summary>
    Private Sub BtnLeft90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeft90.Click
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = 90
        TextBox4.Text = 90
        TextBox5.Text = 0
        TextBox6.Text = 90
    End Sub

    ''' <summary>
    ''' Differs from BtnLeft45 only in the sign of the Z rotation: -45 here and 45 there.
    ''' </summary>
    Private Sub BtnRight45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRight45.Click
        Lane3D.ChartArea.View.RotationX = 75
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = -45
        TextBox4.Text = 75
        TextBox5.Text = 0
        TextBox6.Text = -45
    End Sub
    Private Sub BtnLeft45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeft45.Click
        Lane3D.ChartArea.View.RotationX = 75
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = 45
        TextBox4.Text = 75
        TextBox5.Text = 0
        TextBox6.Text = 45
    End Sub
    Private Sub BtnFront0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFront0.Click
        Lane3D.ChartArea.View.RotationX = 90
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = 0
        TextBox4.Text = 90
        TextBox5.Text = 0
        TextBox6.Text = 0
    End Sub

    Private Sub BtnFront45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFront45.Click
        Lane3D.ChartArea.View.RotationX = 80
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = -20
        TextBox4.Text = 80
        TextBox5.Text = 0
        TextBox6.Text = -20
    End Sub

    ''' <summary>
    ''' In the presets, the X tilt ranges from 15 here up to 90 for the front and side views, and Y
    ''' stays 0 in every one.
    ''' </summary>
    Private Sub BtnOverhead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOverhead.Click
        Lane3D.ChartArea.View.RotationX = 15
        Lane3D.ChartArea.View.RotationY = 0
        Lane3D.ChartArea.View.RotationZ = -75
        TextBox4.Text = 15
        TextBox5.Text = 0
        TextBox6.Text = -75
    End Sub

    Private Sub mnuNewPattern_Click( _
      ByVal sender As System.Object, _
      ByVal e As System.EventArgs _
      ) Handles mnuNewPattern.Click

        DoReport()

    End Sub

    Private Sub CreateArticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateArticleToolStripMenuItem.Click
        ' The file is opened through the shell, so it appears in whatever application is
        ' registered for RTF. The path is built by plain concatenation, so common.AppPath must end
        ' with a separator. If the file is missing, Process.Start throws.
        System.Diagnostics.Process.Start(common.AppPath & "Reports\" & "PressReport.rtf")
    End Sub

    Private Sub mnuStandard3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStandard3D.Click
        DoReport3D()
    End Sub


End Class
