' Stands in for ComponentOne C1Report (C1.C1Report) and C1FlexReport (C1.Win.FlexReport): loads a
' report layout from a plain XML file, binds a DataTable and renders one page per record as images.
' Layout file: <Reports><Report Name="" Width="" Height=""><Field Name="" Left="" Top="" Width=""
' Height="" Text="" DataField="" FontSize="" Bold="" Align="Left|Center|Right" BackColor="" Border=""/>
' ...</Report></Reports> (pixels of a 96-dpi page). A field shows its Text, or the value of its
' DataField column (a Byte() value is shown as a picture), or the Picture set from code.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Text
Imports System.IO
Imports System.Xml.Linq

Namespace C1.C1Report

    Public Class C1Report
        Inherits Component
        Implements ISupportInitialize

        Private mDefinition As XElement
        Private mDefinitionText As String
        Private mName As String
        Private ReadOnly mFields As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)
        Private mLayout As XElement
        Public ReadOnly Property DataSource As New DataSource

        ''' <summary>The layout XML; Nothing or empty clears it.</summary>
        Public Property ReportDefinition As String
            Get
                Return mDefinitionText
            End Get
            Set(value As String)
                mDefinitionText = value
                mDefinition = If(String.IsNullOrWhiteSpace(value), Nothing, XElement.Parse(value))
                SelectLayout(False)
            End Set
        End Property

        ''' <summary>The report of the definition to use; an unknown name leaves no layout.</summary>
        Public Property ReportName As String
            Get
                Return mName
            End Get
            Set(value As String)
                mName = value
                SelectLayout(False)
            End Set
        End Property

        ''' <summary>Reads the layout file and selects the named report in it.</summary>
        Public Sub Load(fileName As String, reportName As String)
            mName = reportName
            ReportDefinition = File.ReadAllText(fileName)
            SelectLayout(True)
        End Sub

        Private Sub SelectLayout(mustExist As Boolean)
            mFields.Clear()
            mLayout = Nothing
            If mDefinition Is Nothing Then Return
            Dim reports = If(mDefinition.Name.LocalName = "Report", {mDefinition}, mDefinition.Elements("Report").ToArray())
            mLayout = reports.FirstOrDefault(Function(r) String.IsNullOrEmpty(mName) OrElse String.Equals(CStr(r.Attribute("Name")), mName, StringComparison.OrdinalIgnoreCase))
            If mLayout Is Nothing Then
                If mustExist Then Throw New ArgumentException("Report '" & mName & "' is not in the definition.")
                Return
            End If
            For Each f In mLayout.Elements("Field")
                Dim fld As New Field(f)
                mFields(fld.Name) = fld
            Next
        End Sub

        ''' <summary>A field of the layout by name; an unknown name throws.</summary>
        Public ReadOnly Property Fields(name As String) As Field
            Get
                Dim f As Field = Nothing
                If Not mFields.TryGetValue(name, f) Then Throw New ArgumentException("Field '" & name & "' is not in the report.")
                Return f
            End Get
        End Property

        ''' <summary>The report rendered from the current data: one page for each record.</summary>
        Public ReadOnly Property Document As ReportDocument
            Get
                If mLayout Is Nothing Then Throw New InvalidOperationException("No report layout is loaded.")
                Dim doc As New ReportDocument
                Dim w = If(CType(mLayout.Attribute("Width"), Integer?), 816), h = If(CType(mLayout.Attribute("Height"), Integer?), 1056)
                Dim rows = DataSource.Rows()
                For Each row In If(rows.Count = 0, New List(Of DataRow) From {Nothing}, rows)
                    Dim page As New Bitmap(w, h)
                    Using g = Graphics.FromImage(page)
                        g.Clear(Color.White)
                        g.TextRenderingHint = TextRenderingHint.AntiAlias
                        For Each f In mFields.Values
                            f.Render(g, row)
                        Next
                    End Using
                    doc.Pages.Add(page)
                Next
                Return doc
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The data bound to the report: a DataTable, DataView or DataSet (its first table).</summary>
    Public Class DataSource
        Public Property Recordset As Object

        Friend Function Rows() As List(Of DataRow)
            Dim t = TryCast(Recordset, DataTable)
            If TypeOf Recordset Is DataSet AndAlso DirectCast(Recordset, DataSet).Tables.Count > 0 Then t = DirectCast(Recordset, DataSet).Tables(0)
            If TypeOf Recordset Is DataView Then Return DirectCast(Recordset, DataView).Cast(Of DataRowView)().Select(Function(v) v.Row).ToList()
            Return If(t Is Nothing, New List(Of DataRow), t.Rows.Cast(Of DataRow)().ToList())
        End Function
    End Class

    ''' <summary>A text or picture box of the report layout.</summary>
    Public Class Field
        Private ReadOnly mBounds As Rectangle
        Private ReadOnly mText As String
        Private ReadOnly mDataField As String
        Private ReadOnly mFontSize As Single
        Private ReadOnly mBold As Boolean
        Private ReadOnly mAlign As StringAlignment
        Private ReadOnly mBorder As Boolean
        Public ReadOnly Property Name As String
        Public Property BackColor As Color = Color.Empty
        ''' <summary>An Image, or the path of an image file.</summary>
        Public Property Picture As Object

        Friend Sub New(e As XElement)
            Name = CStr(e.Attribute("Name"))
            mBounds = New Rectangle(If(CType(e.Attribute("Left"), Integer?), 0), If(CType(e.Attribute("Top"), Integer?), 0), If(CType(e.Attribute("Width"), Integer?), 100), If(CType(e.Attribute("Height"), Integer?), 20))
            mText = CStr(e.Attribute("Text"))
            mDataField = CStr(e.Attribute("DataField"))
            mFontSize = If(CType(e.Attribute("FontSize"), Single?), 9.0F)
            mBold = If(CType(e.Attribute("Bold"), Boolean?), False)
            mBorder = If(CType(e.Attribute("Border"), Boolean?), False)
            mAlign = If(CStr(e.Attribute("Align")) = "Center", StringAlignment.Center, If(CStr(e.Attribute("Align")) = "Right", StringAlignment.Far, StringAlignment.Near))
            If e.Attribute("BackColor") IsNot Nothing Then BackColor = ColorTranslator.FromHtml(CStr(e.Attribute("BackColor")))
        End Sub

        Friend Sub Render(g As Graphics, row As DataRow)
            If Not BackColor.IsEmpty Then
                Using br As New SolidBrush(BackColor)
                    g.FillRectangle(br, mBounds)
                End Using
            End If
            Dim value As Object = Picture
            If value Is Nothing AndAlso Not String.IsNullOrEmpty(mDataField) AndAlso row IsNot Nothing AndAlso row.Table.Columns.Contains(mDataField) Then value = row(mDataField)
            If TypeOf value Is Byte() OrElse TypeOf value Is Image OrElse (Picture IsNot Nothing AndAlso TypeOf value Is String) Then
                DrawPicture(g, value)
            Else
                Dim text = If(value Is Nothing OrElse IsDBNull(value), mText, value.ToString())
                If Not String.IsNullOrEmpty(text) Then
                    Using f As New Font(FontFamily.GenericSansSerif, mFontSize, If(mBold, FontStyle.Bold, FontStyle.Regular)),
                          sf As New StringFormat With {.Alignment = mAlign, .LineAlignment = StringAlignment.Center}
                        g.DrawString(text, f, Brushes.Black, mBounds, sf)
                    End Using
                End If
            End If
            If mBorder Then g.DrawRectangle(Pens.Gray, mBounds)
        End Sub

        ''' <summary>Draws the picture fitted into the box; one that cannot be read leaves the box empty.</summary>
        Private Sub DrawPicture(g As Graphics, value As Object)
            Dim img As Image = Nothing
            Try
                If TypeOf value Is Image Then
                    img = DirectCast(DirectCast(value, Image).Clone(), Image)
                ElseIf TypeOf value Is String Then
                    img = New Bitmap(CStr(value))
                Else
                    img = New Bitmap(New MemoryStream(DirectCast(value, Byte())))
                End If
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is OutOfMemoryException
                g.DrawRectangle(Pens.LightGray, mBounds)
                Return
            End Try
            Using img
                Dim scale = Math.Min(mBounds.Width / img.Width, mBounds.Height / img.Height)
                Dim w = CInt(img.Width * scale), h = CInt(img.Height * scale)
                g.DrawImage(img, mBounds.Left + (mBounds.Width - w) \ 2, mBounds.Top + (mBounds.Height - h) \ 2, w, h)
            End Using
        End Sub
    End Class

    ''' <summary>A rendered report: its page images, shown by the preview control.</summary>
    Public Class ReportDocument
        Public ReadOnly Property Pages As New List(Of Image)
    End Class

End Namespace

Namespace C1.Win.FlexReport

    ''' <summary>Stands in for C1FlexReport: the same layout loading and rendering as C1Report.</summary>
    Public Class C1FlexReport
        Inherits C1.C1Report.C1Report
    End Class

End Namespace
