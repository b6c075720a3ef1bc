' Constructors for this form; each overload taking a pattern first runs designer setup through
' Me.New(), then stores the pattern, notes and wait thread.
Imports C1.C1Report
Imports KOSI.Functions
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports KOSI
Imports C1.Win.C1Chart
Imports C1.Chart
Imports System.Threading
Partial Public Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default notes text, kept when the caller passes empty notes.
    ''' </summary>
    Dim mNotes As String = "Notes"
    ''' <summary>
    ''' Indexes run 0 to 40 and 0 to 59, giving 41 by 60 values.
    ''' </summary>
    Dim Units(40, 59) As Single

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 

    End Sub
    Public Sub New(ByVal pattern As PatternMicsPerLoad, ByVal Overhead As Boolean, ByVal wait As Thread, ByVal Notes As String, ByVal thisMachine As Machine)
        ' Runs first so txtNotes exists before its text is set.
        Me.New()
        mPattern = pattern
        ' VB treats Nothing as equal to "", so Nothing also keeps the default.
        If Notes <> "" Then mNotes = Notes
        txtNotes.Text = mNotes
        mMachine = thisMachine


        If Not IsNothing(wait) Then mDesignerWait = wait
    End Sub
    Public Sub New(ByVal pattern As PatternMicsPerLoad, ByVal index As Integer, ByVal wait As Threading.Thread, ByVal Notes As String)
        Me.New()
        mPattern = pattern

        mPattern = pattern

        If Notes <> "" Then mNotes = Notes
        txtNotes.Text = mNotes

        If Not IsNothing(wait) Then mDesignerWait = wait

    End Sub


End Class
