' Designer half of a partial Windows Forms class that supplies the form's teardown and its
' WithEvents references to its controls. The controls include a tool strip with a drop-down
' button, menu items and separators; labels, combo boxes and text boxes; a group box; C1 docking
' tabs with three pages; FarPoint spreadsheets with their sheet views; a C1 2D chart and a C1 3D
' chart; and a row of buttons. Five private fields of domain and thread types sit alongside the
' controls for the class's other members to use.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' must not be touched. The Nothing check covers a form whose designer created no
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last in every case, so the base Form releases its window handle and child
            ' controls only after the container is gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's Handles clauses bind event handlers to these fields. Assigning a
    ''' new control to a field moves those handlers to the new instance and unhooks the old one.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.ToolStrip
    Friend WithEvents menuReport As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewPattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPattern As System.Windows.Forms.Label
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
    ''' One spreadsheet control with three sheet views declared for it. Each view is a separate
    ''' sheet inside fpData, not a separate control.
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
    Friend WithEvents Chart As C1.Win.C1Chart.C1Chart
    Friend WithEvents Lane3D As C1.Win.C1Chart3D.C1Chart3D
    Friend WithEvents mnuStandard3D As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtnLeft45 As System.Windows.Forms.Button
    Friend WithEvents BtnLeft90 As System.Windows.Forms.Button
    Friend WithEvents BtnFront45 As System.Windows.Forms.Button
    Friend WithEvents BtnFront0 As System.Windows.Forms.Button
    Friend WithEvents BtnRight90 As System.Windows.Forms.Button
    Friend WithEvents BtnRight45 As System.Windows.Forms.Button
    Friend WithEvents BtnOverhead As System.Windows.Forms.Button

    ''' <summary>
    ''' These fields start as Nothing until some member assigns them. Code that reads them before
    ''' that must allow for Nothing.
    ''' </summary>
    Private mPattern As PatternMicsPerLoad
    ''' <summary>
    ''' Two independent Thread references. Each is Nothing until a Thread object is stored in it.
    ''' </summary>
    Private mWait As System.Threading.Thread
    Private mDesignerWait As System.Threading.Thread
    Private mModel As MachineAndModel
    Private mMachine As Machine

End Class
