' Stands in for ComponentOne C1SuperTooltip (C1.Win.C1SuperTooltip), C1SizerLight (C1.Win.C1Sizer)
' and C1Zip (C1.C1Zip): a hover tooltip showing the plain text of the (HTML) tip, a form sizer that
' scales the designed layout with the form, and zip extraction through System.IO.Compression.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace C1.Win.C1SuperTooltip

    ''' <summary>An image that a tip's HTML may name.</summary>
    Public Class ImageEntry
        Public ReadOnly Property Name As String
        Public ReadOnly Property Image As Image

        Public Sub New(name As String, image As Image)
            Me.Name = name
            Me.Image = image
        End Sub
    End Class

    Public Class C1SuperTooltip
        Inherits Component

        Private ReadOnly mTip As New ToolTip With {.ShowAlways = True}
        ''' <summary>
        ''' Font and RightToLeft are stored but never applied to the shown tip in this stub, unlike
        ''' the library, where they set the default font and reading direction of the tips.
        ''' </summary>
        Public Property Font As Font
        Public Property RightToLeft As RightToLeft
        ''' <summary>
        ''' The images are kept but never drawn in this stub, because tips show plain text only; in
        ''' the library a tip's HTML can display these images by name.
        ''' </summary>
        Public ReadOnly Property Images As New List(Of ImageEntry)

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        ''' <summary>Shows the tip's text when the pointer rests on a control or toolbar item.</summary>
        Public Sub SetToolTip(target As Object, tip As String)
            Dim text = PlainText(tip)
            If TypeOf target Is ToolStripItem Then
                DirectCast(target, ToolStripItem).ToolTipText = text
            ElseIf TypeOf target Is Control Then
                mTip.SetToolTip(DirectCast(target, Control), text)
            End If
        End Sub

        ''' <summary>HTML line breaks become new lines, other tags are dropped, entities decoded.</summary>
        Private Shared Function PlainText(tip As String) As String
            If String.IsNullOrEmpty(tip) Then Return tip
            Dim s = Regex.Replace(tip, "<\s*(br|/p|/div|/tr|/li)\s*/?>", vbLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            Return System.Net.WebUtility.HtmlDecode(s).Trim()
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then mTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1Sizer

    ''' <summary>Scales the controls and fonts of a form in proportion to its size against the
    ''' designed size (taken when the designer's initialisation ends).</summary>
    Public Class C1SizerLight
        Inherits Component
        Implements ISupportInitialize

        Private Class Layout
            Public BaseSize As Size
            Public ReadOnly Items As New List(Of Tuple(Of Control, Rectangle, Single))
        End Class

        Private ReadOnly mForms As New Dictionary(Of Form, Layout)
        Private mInit As Boolean

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public Sub SetAutoResize(form As Form, value As Boolean)
            If value AndAlso Not mForms.ContainsKey(form) Then
                mForms(form) = Nothing
                AddHandler form.Resize, AddressOf FormResize
                If Not mInit Then Capture(form)
            ElseIf Not value AndAlso mForms.ContainsKey(form) Then
                mForms.Remove(form)
                RemoveHandler form.Resize, AddressOf FormResize
            End If
        End Sub

        Private Sub Capture(form As Form)
            Dim l As New Layout With {.BaseSize = form.ClientSize}
            AddItems(form, l)
            mForms(form) = l
        End Sub

        Private Shared Sub AddItems(parent As Control, l As Layout)
            For Each c As Control In parent.Controls
                l.Items.Add(Tuple.Create(c, c.Bounds, c.Font.Size))
                AddItems(c, l)
            Next
        End Sub

        Private Sub FormResize(sender As Object, e As EventArgs)
            Dim form = DirectCast(sender, Form)
            Dim l = mForms(form)
            If l Is Nothing OrElse l.BaseSize.Width <= 0 OrElse l.BaseSize.Height <= 0 OrElse form.WindowState = FormWindowState.Minimized Then Return
            Dim sx = form.ClientSize.Width / l.BaseSize.Width, sy = form.ClientSize.Height / l.BaseSize.Height
            form.SuspendLayout()
            For Each item In l.Items
                Dim c = item.Item1, r = item.Item2
                If c.Dock = DockStyle.None AndAlso Not TypeOf c.Parent Is C1.Win.C1Command.C1DockingTab Then
                    c.Bounds = New Rectangle(CInt(r.X * sx), CInt(r.Y * sy), CInt(r.Width * sx), CInt(r.Height * sy))
                End If
                Dim size = CSng(item.Item3 * Math.Min(sx, sy))
                If size > 1 AndAlso Math.Abs(c.Font.Size - size) > 0.1 Then c.Font = New Font(c.Font.FontFamily, size, c.Font.Style)
            Next
            form.ResumeLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInit = False
            For Each f In mForms.Keys.ToList()
                Capture(f)
            Next
        End Sub
    End Class

End Namespace

Namespace C1.C1Zip

    Public Class C1ZipEntry
        Public ReadOnly Property FileName As String

        Friend Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    ''' <summary>The entries of an opened zip file.</summary>
    Public Class C1ZipEntryCollection
        Inherits List(Of C1ZipEntry)

        Friend ZipPath As String

        ''' <summary>Writes the named entry to the destination file, replacing it.</summary>
        Public Sub Extract(entryName As String, destFileName As String)
            Using zip = ZipFile.OpenRead(ZipPath)
                Dim entry = zip.GetEntry(entryName)
                If entry Is Nothing Then Throw New ArgumentException("No entry '" & entryName & "' in " & ZipPath)
                Dim dir = Path.GetDirectoryName(destFileName)
                If Not String.IsNullOrEmpty(dir) Then Directory.CreateDirectory(dir)
                entry.ExtractToFile(destFileName, True)
            End Using
        End Sub
    End Class

    Public Class C1ZipFile
        Public ReadOnly Property Entries As New C1ZipEntryCollection

        ''' <summary>Reads the list of entries; the file is not kept open.</summary>
        Public Sub Open(fileName As String)
            Entries.Clear()
            Entries.ZipPath = fileName
            Using zip = ZipFile.OpenRead(fileName)
                For Each e In zip.Entries
                    Entries.Add(New C1ZipEntry(e.FullName))
                Next
            End Using
        End Sub
    End Class

End Namespace
