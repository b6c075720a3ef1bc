' Form setup: each parameterized constructor first runs the parameterless one so designer controls
' exist, then stores the pattern, shows the notes text in txtNotes, and keeps an optional thread;
' only the first also stores the machine.
Option Strict Off

Imports System.Threading
Imports Pantheon.Software.Core
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Partial Public Class GraphsC

    Inherits System.Windows.Forms.Form

    Private mNotes As String = "Notes"
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 41 by 60 values.
    ''' </summary>
    Private Units(40, 59) As Single

  
    ' Constructors
    Public Sub New()

        MyBase.New()

        InitializeComponent()
    End Sub

    Public Sub New(ByVal pattern As Jalmeria.Pattern, ByVal Overhead As Boolean, ByVal wait As Thread, ByVal Notes As String, ByVal thisMachine As Machine)
        Me.New()
        mPattern = pattern
        ' In VB, Nothing also equals "", so a null Notes keeps the default "Notes" text.
        If Notes <> "" Then
            mNotes = Notes
        End If
        Me.txtNotes.Text = mNotes
        mMachine = thisMachine
        ' A null thread leaves mDesignerWait unchanged.
        If Not IsNothing(wait) Then
            mDesignerWait = wait
        End If

    End Sub
    Public Sub New(ByVal pattern As Jalmeria.Pattern, ByVal index As Integer, ByVal wait As Thread, ByVal Notes As String)
        Me.New()
        mPattern = pattern
        mPattern = pattern
        If Notes <> "" Then
            mNotes = Notes
        End If
        Me.txtNotes.Text = mNotes

        If Not IsNothing(wait) Then
            mDesignerWait = wait
        End If
    End Sub

End Class
'EOF
