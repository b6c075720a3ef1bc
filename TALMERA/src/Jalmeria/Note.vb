' Holds one note's text, date, author and deleted flag, giving notes made without an id a negative
' id from a counter shared by all notes.
Namespace Jalmeria

  Public Class Note
    ''' <summary>
    ''' Shared by every Note and starting at 0, so the first note built without an id gets -1, the
    ''' next -2, and so on.
    ''' </summary>
    Private Shared IdCounter As Long
    Private mId As Long
    Private mNotes As String
    Private mDate As Date
    Private mNotesBy As String
    Private mDeleted As Boolean

    Public Sub New(notes As String, currentDate As DateTime, notesBy As String)
      ' Decrementing before assigning means a generated id is never 0.
      IdCounter -= 1
      mId = IdCounter
      mNotes = notes
      mDate = currentDate
      mNotesBy = notesBy
      mDeleted = False
    End Sub

    ''' <summary>
    ''' Uses the given id as is and leaves the shared counter untouched.
    ''' </summary>
    Public Sub New(id As Long, notes As String, currentDate As DateTime, notesBy As String)
      mId = id
      mNotes = notes
      mDate = currentDate
      mNotesBy = notesBy
      mDeleted = False
    End Sub

    Public Property Id() As Long
      Get
        Return mId
      End Get
      Set(ByVal value As Long)
        mId = value
      End Set
    End Property

    Public Property Notes() As String
      Get
        Return mNotes
      End Get
      Set(ByVal value As String)
        mNotes = value
      End Set
    End Property

    Public Property currentDate() As DateTime
      Get
        Return mDate
      End Get
      Set(ByVal value As DateTime)
        mDate = value
      End Set
    End Property

    Public Property NotesBy() As String
      Get
        Return mNotesBy
      End Get
      Set(value As String)
        mNotesBy = value
      End Set
    End Property

    ''' <summary>
    ''' Only marks the note; nothing in this class removes or clears its data.
    ''' </summary>
    Public Property Deleted() As Boolean
      Get
        Return mDeleted
      End Get
      Set(value As Boolean)
        mDeleted = value
      End Set
    End Property

  End Class

End Namespace
