' Declares the designer-held controls of a Windows form (two spread grids with their sheets, two
' combo boxes, labels, a notes box and a save dialog) plus private fields for a pattern, machine,
' model and two threads; Dispose frees the components container, then the base form.
Imports TALMERA.Jalmeria
Imports System.Threading
Imports TALMERA.General
Imports TALMERA.SharedClass
Imports C1.C1Report
Imports FarPoint.Win.Spread


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GraphsOld
    Inherits System.Windows.Forms.Form
    'NOTE: transferred code from OLD GRAPH SCREEN and only use what we need

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnusep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblFormTitle As System.Windows.Forms.Label
    Friend WithEvents mnuStandard3D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Each FpSpread grid is paired with the SheetView field named after it.
    ''' </summary>
    Friend WithEvents grdArrowZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdArrowZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents grdTrackZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdTrackZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblConditioner As System.Windows.Forms.Label
    Friend WithEvents cboConditioner As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboTransferType As System.Windows.Forms.ComboBox
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents lblNotes As Label


    ''' <summary>
    ''' Unlike the WithEvents controls above, these private fields handle no events and are not
    ''' released by Dispose.
    ''' </summary>
    Private mPattern As Pattern
    Private mWait As Threading.Thread
    Private mDesignerWait As Threading.Thread
    Private mModel As MachineAndModel
    Private mMachine As Machine

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True) and only
        ' when it exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form's resources are released even when components is
        ' Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
