' Declares the designer-side half of a Windows form that lays out a main tool strip with a
' drop-down menu, a docking tab with three pages, two C1 charts (one 2D and one 3D), several
' FarPoint spreadsheets, and assorted labels, combo boxes, text boxes and buttons. Dispose
' releases the designer component container and then the base form. The controls are Friend
' WithEvents fields, so handlers elsewhere in the class attach through Handles clauses. Four
' private fields at the end hold a pattern, a thread, a machine-and-model object and a machine,
' which other code in the class sets and reads.
Option Explicit On
Imports OmronDriver131.Omron
Imports Pantheon.IO
Imports C1.Win.C1Chart
Imports C1.Win.C1Chart3D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GraphsC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone. components stays Nothing when the designer created no component that
            ' needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here, after the
            ' container has been handled.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents makes each assignment to one of these fields detach the handlers from the old
    ''' object and attach them to the new one.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.ToolStrip
    Friend WithEvents menuReport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewPattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPattern As System.Windows.Forms.Label
    ''' <summary>
    ''' The docking tab holds the three pages declared next: tbOverhead, tbComposite and tb3D.
    ''' </summary>
    Friend WithEvents C1DockingTab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tbOverhead As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tbComposite As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tb3D As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblConditioner As System.Windows.Forms.Label
    Friend WithEvents lblTransferType As System.Windows.Forms.Label
    Friend WithEvents cboConditioner As System.Windows.Forms.ComboBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents cboTransferType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' fpData has three sheet views, declared as separate fields so that code can address each
    ''' sheet directly.
    ''' </summary>
    Friend WithEvents fpData As FarPoint.Win.Spread.FpSpread
    Friend WithEvents fpData_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents fpData_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents fpData_Sheet3 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents R As System.Windows.Forms.RichTextBox
    Friend WithEvents lblBuff As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCombined As System.Windows.Forms.Label
    Friend WithEvents lblReverse As System.Windows.Forms.Label
    Friend WithEvents lblForward As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FpLane As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpLane_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grdTrackZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdTrackZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents grdArrowZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdArrowZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblVTO As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lblRTO As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblFTO As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblDistance As System.Windows.Forms.Label
    Friend WithEvents lblOXB As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    ''' <summary>
    ''' Lane3D is a C1Chart3D, separate from the 2D C1Chart field Chart declared below.
    ''' </summary>
    Friend WithEvents Lane3D As C1.Win.C1Chart3D.C1Chart3D
    Friend WithEvents mnuStandard3D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnLeft45 As System.Windows.Forms.Button
    Friend WithEvents BtnLeft90 As System.Windows.Forms.Button
    Friend WithEvents BtnFront45 As System.Windows.Forms.Button
    Friend WithEvents BtnFront0 As System.Windows.Forms.Button
    Friend WithEvents BtnRight90 As System.Windows.Forms.Button
    Friend WithEvents BtnRight45 As System.Windows.Forms.Button
    Friend WithEvents BtnOverhead As System.Windows.Forms.Button
    Friend WithEvents Chart As C1.Win.C1Chart.C1Chart
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' These four fields are not created by the designer, so they hold Nothing until other code in
    ''' the class assigns them. The Dispose above releases only the component container and the base
    ''' form, not these fields.
    ''' </summary>
    Private mPattern As Jalmeria.Pattern
    ''' <summary>
    ''' Declared as a Threading.Thread, so reading it from another thread gets no synchronization
    ''' from this declaration.
    ''' </summary>
    Private mDesignerWait As Threading.Thread
    Private mModel As MachineAndModel
    Private mMachine As Machine

End Class
