' Declares the controls and private state of a Windows Forms window, and handles its construction
' and disposal. The constructor runs InitializeComponent. In the usual designer pattern, that call
' creates the WithEvents controls listed below. Dispose releases the components container before
' handing off to the base form. The private fields hold two string arrays with their own indexes,
' plus a pattern object and a machine connection whose events can be handled through Handles
' clauses. The remaining fields hold loading, changed and message state.
Option Explicit On
Option Strict On


Imports System.Threading
Imports PelreLia
Imports KOSIComm
Imports Pantheon.Machine
Imports C1.Win.C1Command
Imports Pantheon.Software.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPatternBrowser
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents lblSelectPattern As Label

#Region "Declarations"


    ''' <summary>
    ''' In Visual Basic the declared bound is the highest index, so each array has 1500 slots, 0
    ''' through 1499. Using an index past 1499 throws an IndexOutOfRangeException.
    ''' </summary>
    Private Patterns(1499) As String
    Private PatternsP(1499) As String
    ''' <summary>
    ''' Both counters start at 0, the first valid slot of an array declared above.
    ''' </summary>
    Private index As Integer = 0
    Private indexP As Integer = 0

    ''' <summary>
    ''' WithEvents lets methods of this form attach to this object's events with Handles clauses.
    ''' Assigning a new object to the field moves those handlers to it.
    ''' </summary>
    Private WithEvents mPattern As Jalmeria.Pattern
    Private mMath As MathType
    Private mPatternPath As String = ""

    Private WithEvents mSender As CommonData.MachinePatternConnection

    Private mSlots As Integer
    ''' <summary>
    ''' Declared with bound 7, so it holds eight counters, indexes 0 through 7, each starting at 0.
    ''' </summary>
    Private mClickCount(7) As Integer
    Private mWait As System.Threading.Thread
    Private mMessage As String
    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private PatternPath As String = ""
    Private mThoughtware As String = ""

    Private msg As String = ""

#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything else, because the control fields stay Nothing
    ''' until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components field may be Nothing, so this check avoids a NullReferenceException. The
        ' container is disposed only on an explicit Dispose, when disposing is True, and not
        ' during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs last in every case, so the form's window and child controls are
        ' released after the container.
        MyBase.Dispose(disposing)
    End Sub

End Class
