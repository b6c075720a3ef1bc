' Designer half of a Windows Forms form: it declares the form's controls (labels, FarPoint
' spreadsheets with their sheet views, C1 docking tab pages, a level slider and menu items) and
' the private state fields the rest of the class works with. Controls are Friend WithEvents, so
' handlers in the class can bind through Handles clauses. It also sets a public delegate field to
' the class's own FillIntialSettingsGrid method.
#Region "Imports"
Imports System.Data.OleDb
Imports C1.Win.C1Chart
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DesignerCP1L
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True) and only when a
        ' container exists; on the finalizer path managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even when
        ' components is Nothing.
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
    ''' Each FpSpread is paired with the SheetView field that follows it, which holds that grid's
    ''' sheet.
    ''' </summary>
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

#Region "Declarations"
    ''' <summary>
    ''' Declared Private, so only this class can raise it or add handlers to it.
    ''' </summary>
    Private Event LoadCompleted As LoadCompletedEventHandler
    Dim tapePathandName As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' As WithEvents fields, assigning a new object moves any Handles-bound handlers onto it.
    ''' </summary>
    Private WithEvents mSenderCP1L As CommonData.MachinePatternConnectionTC
    Private WithEvents mPattern As Jalmeria.Pattern

    Private mMachine As Machine

    Private mModel As MachineAndModel

    Private mMath As MathType

    Private mChanged As Boolean
    Private mIsLoading As Boolean
    Private mSlots As Integer
    Private mWait As Threading.Thread
    Private mMessage As String

    Private oExcel As New SkySof.Excel
    Dim WhatLoadScreen As Integer

#End Region

    ''' <summary>
    ''' This is a public delegate field, so any caller can replace or clear it.
    ''' </summary>
    Public FillDataGrid As New delFillIntialSettingsGrid(AddressOf FillIntialSettingsGrid)
End Class
