' Computes load ratios for the current pattern and handles the browser's list and menu events.
' Selecting a list entry enables the menus, opens and paints the pattern, and takes its path from
' the Patterns array at the same index; the designer menu later opens that path. Refreshing clears
' the list and rebuilds it from two sources, and closing the form closes the sender's PLC.
Imports System.ComponentModel
Imports TALMERA.Jalmeria
Partial Public Class frmPatternBrowserTC
    Inherits System.Windows.Forms.Form

    Private Sub Ratios()
        Dim nf(0 To 39) As Single
        Dim nr(0 To 39) As Single
        Dim lp As TALMERA.Jalmeria.LoadScreen

        ' Each screen with nonzero Loads adds FVPB times Loads to every position from Start to
        ' Stop inclusive, so Start and Stop must lie within 0 to 39.
        For Each lp In Me.mPattern.Forwards
            If lp.Loads <> 0 Then
                For kk As Integer = lp.Start To lp.Stop
                    nf(kk) += Me.mPattern.FVPB * lp.Loads
                Next
            End If
        Next
        For Each lp In Me.mPattern.Reverses
            If lp.Loads <> 0 Then
                For kk As Integer = lp.Start To lp.Stop
                    nr(kk) += Me.mPattern.FVPB * lp.Loads
                Next
            End If
        Next
        Dim n20 As Single
        n20 = nf(20) + nr(20)

        ' Each label shows position 20's combined total over another position's total, e.g. 8 over
        ' 4 gives 2.00; the R labels use positions 25 to 38.
        lblL202.Text = FormatNumber(n20 / (nf(2) + nr(2)), 2)
        lblL205.Text = FormatNumber(n20 / (nf(5) + nr(5)), 2)
        lblL2010.Text = FormatNumber(n20 / (nf(10) + nr(10)), 2)
        lblL2015.Text = FormatNumber(n20 / (nf(15) + nr(15)), 2)

        lblR2015.Text = FormatNumber(n20 / (nf(25) + nr(25)), 2)
        lblR2010.Text = FormatNumber(n20 / (nf(30) + nr(30)), 2)
        lblR205.Text = FormatNumber(n20 / (nf(35) + nr(35)), 2)
        lblR202.Text = FormatNumber(n20 / (nf(38) + nr(38)), 2)
    End Sub

    Private Sub mnuPatterns_Click(sender As Object, e As EventArgs)
        L.Items.Clear()
        index = 0
        For i As Integer = 0 To 99
            Patterns(i) = ""
        Next
        Me.ListPatterns("Patterns")
        Me.ListPatterns("PreLoaded")
    End Sub

    Private Sub frmPatternBrowser_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' Any exception from closing is caught and discarded, so the form still closes.
            If Not e.Cancel Then
                mSender.PLC.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub L_SelectedIndexChanged(sender As Object, e As EventArgs) Handles L.SelectedIndexChanged
        If L.Text <> "" Then
            Me.mnuAdvancedDesigner.Enabled = True
            Me.mnuSendtoMachine.Enabled = True
            OpenPattern()
            DoPaint()
            mPatternPath = Patterns(L.SelectedIndex)
        End If
    End Sub

    Private Sub mnuAdvancedDesigner_Click(sender As Object, e As EventArgs) Handles mnuAdvancedDesigner.Click

        If L.Text <> "" Then
            MdiMain.openfromIntance(New DesignerTC(mPatternPath))
        End If

    End Sub

End Class
