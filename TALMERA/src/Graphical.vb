' Declares the controls, editing state and graph data of a form whose other members and layout
' live in other parts of this partial class. Dispose releases the designer's component container
' before handing off to the base form. The fields are declared only and never initialized here, so
' arrays, the stack, the thread reference and the ArrayList all start as Nothing, and numbers and
' flags start at zero or False.
Imports System.Threading
Imports TALMERA.CommonData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Graphical
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True) and only when it
        ' was created, so a form without container-held components skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form's own window handle and child controls are
        ' released even when no container exists.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of the class attach to these controls, and
    ''' assigning a new control to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label24 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lblCommentBody As Label
    Friend WithEvents lblCommentVal As Label
    Friend WithEvents lblFeetVal As Label
    Friend WithEvents lblBoardVal As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label30 As Label
    Friend WithEvents mnuMain As ToolStrip
    Friend WithEvents mnuFile As ToolStripDropDownButton
    Friend WithEvents mnuNewPattern As ToolStripMenuItem
    Friend WithEvents mnuOpenPattern As ToolStripMenuItem
    Friend WithEvents mnuSavePattern As ToolStripMenuItem
    Friend WithEvents mnuSavePatternAs As ToolStripMenuItem
    Friend WithEvents mnusep1 As ToolStripSeparator
    Friend WithEvents mnuGraph As ToolStripDropDownButton
    Friend WithEvents mnuOverheadGraph As ToolStripMenuItem
    Friend WithEvents muCompositeGraph As ToolStripMenuItem
    Friend WithEvents mnu3DGraph As ToolStripMenuItem
    Friend WithEvents mnuSep2 As ToolStripSeparator
    Friend WithEvents mnuSendtoMachine As ToolStripDropDownButton
    Friend WithEvents mnuSep3 As ToolStripSeparator
    Friend WithEvents lblHelper As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblMyProblem As Label
    Friend WithEvents cmdUndo As Button
    Friend WithEvents cmdDo As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label26 As Label
    Friend WithEvents drpAdjustments As ComboBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents PB As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents PBSide As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents mnuAdvancedDesigner As ToolStripButton
    Friend WithEvents Label15 As Label
    Friend WithEvents cboPreLoadedFolder As ComboBox
    ''' <summary>
    ''' The array stays Nothing until assigned, so reading its length or an element before that
    ''' raises a NullReferenceException.
    ''' </summary>
    Private Patterns() As String
    Private index As Integer
    Private mPreloadPattern As String
    Friend WithEvents Panel6 As Panel

#Region " Patterns Variables "
    ''' <summary>
    ''' The non-generic Stack stores Object items, so anything popped from it must be cast back to
    ''' its real type.
    ''' </summary>
    Private mStack As Stack
    Private mLength As Integer ' Necessary for drawing Pattern
    Private mTwoToTwo As Decimal ' Necessary for drawing Pattern
    Private mMoveLength As Boolean ' Tells whether I'm moving the length
    Private mMoveTwo As Boolean ' Tells whether I'm moving the Volume line
    Private mMovePoint As Integer ' Pixel index of mouse
    ''' <summary>
    ''' PointF holds Single coordinates, which keeps fractional positions until they are drawn or
    ''' rounded.
    ''' </summary>
    Private points() As Drawing.PointF
    Private AreaPoints() As Drawing.PointF
    Private BuffPoints() As Drawing.PointF
    Private mMoveTwoVolume As Boolean
    ''' <summary>
    ''' Rectangle is a value type, so this field starts as an empty rectangle rather than Nothing,
    ''' and copying it produces an independent copy.
    ''' </summary>
    Private mTwoVolume As Drawing.Rectangle
    Private mMoveVolumePoint As Integer
    Private mPath As String

    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private mMath As MathType
    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mClickCount() As Integer 'Array to make sure between two points it must be 1 print
    Private mSlots As Integer
    ''' <summary>
    ''' Only a reference is held here, and no thread is created or started by this declaration.
    ''' </summary>
    Private mWait As Thread ' to check if there in case of loading is still loading
    Private mMessage As String
    Private mThoughtware As String
    Private mPatternPath As String
    Private msg As String

    'Graph Variables
    Public Dist22 As Single
    ''' <summary>
    ''' These graph values are public fields rather than properties, so any code that holds the form
    ''' can write them directly without validation.
    ''' </summary>
    Public Height22 As Integer
    Public DistTrap As Single
    Public StartHeightTrap As Integer
    Public EndHeightTrap As Integer
    Public LeftStart As Integer
    Public LeftEnd As Integer
    Public RightStart As Integer
    Public RightEnd As Integer
    Public DistBuff As Single
    Public StartHeightBuff As Integer
    Public EndHeightBuff As Integer
    ''' <summary>
    ''' Each per-load array is separately Nothing until sized, so code that indexes several of them
    ''' together relies on all of them having been allocated.
    ''' </summary>
    Public SpeedPerLoad() As Integer
    Public LeftLoadScreenBoard() As Integer
    Public RightLoadScreenBoard() As Integer
    Public ScreenCount As Integer
    Public MaxScreenCount As Integer
    ''' <summary>
    ''' ArrayList is untyped, so items read from it come back as Object.
    ''' </summary>
    Public txtArray As ArrayList
    Public LeftLoad() As Integer
    Public RightLoad() As Integer
    Public NumLoads() As Integer
    Public Speed() As Integer
    Public Distance() As Single
    ''' <summary>
    ''' Dim at class level declares a Private field, so these totals and averages are visible only
    ''' inside this class.
    ''' </summary>
    Dim Num22Forward As Integer
    Dim Num22Reverse As Integer
    Dim ForwardLoadDist As Single
    Dim ReverseLoadDist As Single
    Dim NumForwardLoads As Integer
    Dim NumReverseLoads As Integer
    Dim LeftShapeChange As Integer
    Dim RightShapeChange As Integer
    Dim AvgForwardSpeed As Single
    Dim AvgReverseSpeed As Single
    Dim LeftLoadsPerBoard() As Integer
    Dim RightLoadsPerBoard() As Integer
    Dim LoadsPerBoard() As Integer
#End Region

End Class
