' Computes load ratios for the current pattern and handles the browser's list, menu and closing
' events. Ratios adds FVPB times Loads over each forward and reverse load screen's Start-to-Stop
' positions, then divides the total at position 20 by the totals at eight other positions. Picking
' a list entry opens and repaints the pattern and records its path from Patterns, and the designer
' menu later passes that path to a new Designer form.
Partial Public Class frmPatternBrowser
    Inherits System.Windows.Forms.Form

    Private Sub Ratios()

        ' Each array covers positions 0 to 39, so every load screen's Start and Stop must fall in
        ' that range or the loop throws.
        Dim LF(39) As Single
        Dim RF(39) As Single
        Dim ls1 As Jalmeria.LoadScreen
        'Calculate full forward and reverse pattern lengths...
        For Each ls1 In mPattern.Forwards
            If ls1.Loads = 0 Then Continue For
            For i As Integer = ls1.Start To ls1.Stop
                LF(i) += mPattern.FVPB * ls1.Loads
            Next
        Next
        For Each ls1 In mPattern.Reverses
            If ls1.Loads = 0 Then Continue For
            For i As Integer = ls1.Start To ls1.Stop
                RF(i) += mPattern.FVPB * ls1.Loads
            Next
        Next
        ' Example: with FVPB 1.5, a forward screen over 0 to 39 with Loads 2 and a reverse screen
        ' over 10 to 30 with Loads 1 give 4.5 at position 20 and 3 at position 5, so lblL205 shows
        ' 1.50.
        Dim Total As Single = LF(20) + RF(20)
        lblL202.Text = FormatNumber(Total / (LF(2) + RF(2)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblL205.Text = FormatNumber(Total / (LF(5) + RF(5)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblL2010.Text = FormatNumber(Total / (LF(10) + RF(10)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblL2015.Text = FormatNumber(Total / (LF(15) + RF(15)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblR2015.Text = FormatNumber(Total / (LF(25) + RF(25)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblR2010.Text = FormatNumber(Total / (LF(30) + RF(30)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblR205.Text = FormatNumber(Total / (LF(35) + RF(35)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblR202.Text = FormatNumber(Total / (LF(38) + RF(38)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
    End Sub

    Private Sub mnuPatterns_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Build the list of favorite names...
        Dim i As Integer
        ' The list, index and all 100 Patterns slots are reset before the two listing calls, which
        ' run in this order.
        L.Items.Clear()
        index = 0
        For i = 0 To 99
            Patterns(i) = ""
        Next
        ListPatterns("Patterns")
        ListPatterns("PreLoaded")
    End Sub

    Private Sub frmPatternBrowser_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The PLC is closed only if the close was not cancelled, and any exception from Close
            ' is caught and ignored.
            If Not e.Cancel Then mSender.PLC.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub L_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles L.SelectedIndexChanged
        If Not L.Text = "" Then
            mnuAdvancedDesigner.Enabled = True
            mnuSendtoMachine.Enabled = True
            OpenPattern()
            DoPaint()
            ' Patterns is read at the list's selected index, so its slots must stay in the same
            ' order as the list items.
            mPatternPath = Patterns(L.SelectedIndex)
        End If
    End Sub

    Private Sub mnuAdvancedDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdvancedDesigner.Click
        If Not L.Text = "" Then
            Dim frm As System.Windows.Forms.Form = New Designer(mPatternPath)
            My.Forms.MdiMain.openfromIntance(frm)
        End If
    End Sub

End Class
