Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Threading
Imports C1.Win.C1Chart
Imports System.Data.SqlClient
Imports TouchControlsSuite
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control below is declared WithEvents, so a method of this class can attach to its
    ''' events with a Handles clause; every such field holds Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents lblBCT As System.Windows.Forms.Label
    Friend WithEvents lblBCR As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents tbRatios As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblTrack As System.Windows.Forms.Label
    ''' <summary>
    ''' The spread control and its sheet view sit in separate fields: the FpSpread is the control
    ''' placed on the form, while cell data is read and written through the SheetView.
    ''' </summary>
    Friend WithEvents grdArrowZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdArrowZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblArrow As System.Windows.Forms.Label
    ''' <summary>
    ''' This pair follows the same control-plus-sheet split as the grid above it.
    ''' </summary>
    Friend WithEvents grdTrackZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdTrackZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents tbCompositeGraph As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Chart As C1.Win.C1Chart.C1Chart
    Friend WithEvents tbNotes As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblHard As System.Windows.Forms.Label
    Friend WithEvents lblEasy As System.Windows.Forms.Label
    Friend WithEvents Level As NineRays.Win.Widgets.LevelSlider
    Friend WithEvents SettingsTab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents ctbSettings As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ctbOverhead As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents drpFMicsPerLoad As System.Windows.Forms.ComboBox
    Friend WithEvents lblFMicsPerLoad As System.Windows.Forms.Label
    Friend WithEvents drpRMicsPerLoad As System.Windows.Forms.ComboBox
    Friend WithEvents lblRMicsPerLoad As System.Windows.Forms.Label
    Friend WithEvents TabLoadScreens As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tbForward As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tbReverse As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents cboPatternArchive As System.Windows.Forms.ComboBox
    Friend WithEvents lblPatternArchive As System.Windows.Forms.Label
    ''' <summary>
    ''' As a WithEvents ToolStripMenuItem, this item can drive its action through a Click handler
    ''' declared in the class.
    ''' </summary>
    Friend WithEvents mnuMovePattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeletePattern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdOFF As System.Windows.Forms.RadioButton
    Friend WithEvents rdON As System.Windows.Forms.RadioButton
    Friend WithEvents lblMicsPerLoadInfo As System.Windows.Forms.Label

#Region "Attributes"
    ''' <summary>
    ''' This string holds Nothing until assigned, so code reading it must allow for a missing value.
    ''' </summary>
    Private tapePathandName As String

#End Region

    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private mMath As MathType
    ''' <summary>
    ''' The two flags start as False and the slot count as 0, since Visual Basic gives Boolean and
    ''' Integer fields their default values.
    ''' </summary>
    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mSlots As Integer
    ''' <summary>
    ''' Code running on this thread must not touch controls directly. Windows Forms allows that only
    ''' from the thread that created the control, so other threads must go through Invoke or
    ''' BeginInvoke.
    ''' </summary>
    Private mWait As Thread
    ''' <summary>
    ''' This message string holds Nothing until a method assigns it, like the path field above.
    ''' </summary>
    Private mMessage As String

End Class
