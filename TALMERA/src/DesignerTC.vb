' Designer-generated half of a Windows Forms form that declares the form's controls and the
' private state its other half works with. The controls include labels, FarPoint spread grids each
' paired with a sheet view, C1 docking tab pages, a chart, a notes text box, a level slider and a
' pattern archive combo box. Dispose releases the designer's component container before handing
' off to the base form.
Option Explicit On

Imports System
Imports TALMERA.Jalmeria
Imports SkySof
Imports C1.Win.C1Chart
Imports System.ComponentModel
Imports Microsoft.Win32
Imports FarPoint.Win.Spread
Imports TALMERA.CommonData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DesignerTC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, since during finalization
        ' other managed objects may already be gone; the Nothing check covers a form whose
        ' designer never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the form's own resources are
        ' always released after its components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents lblBCF As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents lblBCT As Label
    Friend WithEvents lblBCR As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents tbRatios As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblTrack As Label
    ''' <summary>
    ''' Each FpSpread is declared with its own SheetView field, which holds the sheet shown in that
    ''' grid.
    ''' </summary>
    Friend WithEvents grdArrowZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdArrowZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblArrow As Label
    Friend WithEvents grdTrackZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdTrackZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents tbCompositeGraph As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Chart As C1.Win.C1Chart.C1Chart
    Friend WithEvents tbNotes As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents lblHard As Label
    Friend WithEvents lblEasy As Label
    Friend WithEvents Level As NineRays.Win.Widgets.LevelSlider
    Friend WithEvents SettingsTab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents ctbSettings As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ctbOverhead As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents cboPatternArchive As ComboBox
    Friend WithEvents lblPatternArchive As Label
    Friend WithEvents mnuDeletePattern As ToolStripMenuItem
    Friend WithEvents mnuMovePattern As ToolStripMenuItem
    Friend WithEvents mnuEmailPattern As ToolStripButton

#Region " Private Members "
    Private tapePathandName As String
    ''' <summary>
    ''' WithEvents lets methods in this class handle events raised by the connection and pattern
    ''' objects through Handles clauses.
    ''' </summary>
    Private WithEvents mSender As MachinePatternConnectionTC
    Private WithEvents mPattern As Jalmeria.Pattern
    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private mMath As MathType
    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mSlots As Integer
    Private mWait As System.Threading.Thread
    Private mMessage As String
    ''' <summary>
    ''' Being Private, this event can only be raised and handled inside this class.
    ''' </summary>
    Private Event LoadCompleted As LoadCompletedEventHandler
#End Region
End Class
