' Declares the design-time part of a Windows Forms pattern browser window: its constructor, its
' disposal, the labels, list box, spreadsheet and tool strip it shows, and the state the form
' keeps. The state includes two 1500-entry string arrays with their own counters, a pattern object
' and a machine connection whose events the form can handle, click counters, a worker thread field
' and loading and change flags.
Imports Pantheon.Software.Core
Imports Pantheon.Software.UI.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPatternBrowserTC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls InitializeComponent once during construction, so any setup that uses the control
    ''' fields belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check skips the container when it was never created, and disposing is False when
        ' called from a finalizer, where other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form always gets to release its own resources whichever
        ' branch was taken.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblformTitle As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblR202 As System.Windows.Forms.Label
    Friend WithEvents lblR205 As System.Windows.Forms.Label
    Friend WithEvents lblR2010 As System.Windows.Forms.Label
    Friend WithEvents lblR2015 As System.Windows.Forms.Label
    Friend WithEvents L As System.Windows.Forms.ListBox
    Friend WithEvents lblL2015 As System.Windows.Forms.Label
    Friend WithEvents lblL2010 As System.Windows.Forms.Label
    Friend WithEvents lblL205 As System.Windows.Forms.Label
    Friend WithEvents lblL202 As System.Windows.Forms.Label
    Friend WithEvents lblTotalOil As System.Windows.Forms.Label
    Friend WithEvents lblPatternDistance As System.Windows.Forms.Label
    Friend WithEvents lblReverseOil As System.Windows.Forms.Label
    Friend WithEvents lblSelectedPattern As System.Windows.Forms.Label
    Friend WithEvents lblForwardOil As System.Windows.Forms.Label
    Friend WithEvents FpLane As FarPoint.Win.Spread.FpSpread
    Friend WithEvents FpLane_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents mnuMain As System.Windows.Forms.ToolStrip
    Friend WithEvents mnusep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSendtoMachine As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdvancedDesigner As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSelectPattern As System.Windows.Forms.Label

    ''' <summary>
    ''' An upper bound of 1499 gives 1500 slots, indices 0 to 1499, so storing at index 1500 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Dim Patterns(1499) As String
    Dim PatternsP(1499) As String
    Dim index As Integer = 0
    Dim indexP As Integer = 0

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this object's events, and assigning a
    ''' new object moves those handlers onto it.
    ''' </summary>
    Dim WithEvents mPattern As Jalmeria.Pattern
    Dim mMath As MathType
    Private mPatternPath As String = ""
    Private WithEvents mSender As CommonData.MachinePatternConnectionTC
    Dim mSlots As Integer
    ''' <summary>
    ''' An upper bound of 7 gives eight counters, indices 0 to 7, all starting at zero.
    ''' </summary>
    Dim mClickCount(7) As Integer
    Dim mWait As System.Threading.Thread
    Dim mMessage As String

    ''' <summary>
    ''' Both flags start False until code sets them.
    ''' </summary>
    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mMachine As Machine
    Private mModel As MachineAndModel
    ''' <summary>
    ''' A separate field from mPatternPath, so assigning one leaves the other unchanged.
    ''' </summary>
    Private PatternPath As String = ""


    Private mThoughtware As String = ""
    Private msg As String = ""

End Class
