' Designer half of a Windows Forms form. It declares the hosted controls as WithEvents fields so
' that Handles clauses can bind to their events, plus private fields for the form's working state.
' Dispose releases the designer's component container only on explicit disposal, then always hands
' off to the base Form.
Option Explicit On

Imports TALMERA.Jalmeria
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Reflection
Imports C1.Win.C1Chart
Imports C1.Win.C1Chart3D
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports System.Security.Cryptography
Imports System.Threading
Imports Microsoft.CSharp
Imports DynamicTreeView.MemberDefinitions.NTree
Imports DynamicTreeView
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the finalizer calls this, and managed objects must not be
        ' touched then. components stays Nothing if the designer created no non-visual components,
        ' so the null check is needed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs on both paths, so Form's own cleanup happens even when the container was
        ' skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one of them moves its
    ''' Handles-bound event handlers to that new object.
    ''' </summary>
    Friend WithEvents Label1 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents lblBCF As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents lblBCT As Label
    Friend WithEvents lblBCR As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents tbRatios As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents lblTrack As Label
    Friend WithEvents grdArrowZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdArrowZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblArrow As Label
    Friend WithEvents grdTrackZone As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grdTrackZone_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents tbCompositeGraph As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tbNotes As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents Level As NineRays.Win.Widgets.LevelSlider
    Friend WithEvents lblEasy As Label
    Friend WithEvents lblHard As Label
    Friend WithEvents SettingsTab As C1.Win.C1Command.C1DockingTab
    Friend WithEvents ctbSettings As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ctbOverhead As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblPatternArchive As Label
    Friend WithEvents cboPatternArchive As ComboBox
    Friend WithEvents mnuMovePattern As ToolStripMenuItem
    Friend WithEvents mnuDeletePattern As ToolStripMenuItem
    Friend WithEvents mnuEmailPattern As ToolStripButton

    Private tapePathandName As String

    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private mMath As MathType
    Private mChanged As Boolean
    Private mIsLoading As Boolean

    Private mSlots As Integer
    ''' <summary>
    ''' Dispose above only disposes the components container, so it does nothing to a thread held in
    ''' this field.
    ''' </summary>
    Private mWait As System.Threading.Thread
    Private mMessage As String

End Class
