' Stands in for ComponentOne C1PrintPreviewControl (C1.Win.C1Preview): shows the pages of a report
' (C1.C1Report.C1Report or its Document) one under the other in a scrolling pane. The toolbar items,
' outline, thumbnail, search and export settings the designer writes are kept, not shown.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports C1.C1Report

Namespace C1.Win.C1Preview

    <Flags>
    Public Enum C1PreviewActionFlags As Long
        ''' <summary>
        ''' This stub defines only None, unlike the library, whose flags name the preview's toolbar
        ''' actions; the value set on AvailablePreviewActions changes nothing that is shown.
        ''' </summary>
        None = 0
    End Enum

    Public Class C1PrintPreviewControl
        Inherits Control
        Implements ISupportInitialize

        Public Property AvailablePreviewActions As C1PreviewActionFlags
        ''' <summary>
        ''' This stub stores the value, but its preview never shows an outline or thumbnail panel,
        ''' whatever the value is; in the library this property shows or hides the navigation panel.
        ''' </summary>
        Public Property NavigationPanelVisible As Boolean
        Public ReadOnly Property PreviewPane As New C1PreviewPane
        Public ReadOnly Property PreviewOutlineView As New PreviewOutlineView
        Public ReadOnly Property PreviewTextSearchPanel As New PreviewTextSearchPanel
        Public ReadOnly Property PreviewThumbnailView As New PreviewThumbnailView
        Public ReadOnly Property ToolBars As New PreviewToolBars

        Public Sub New()
            PreviewPane.Dock = DockStyle.Fill
            Controls.Add(PreviewPane)
        End Sub

        ''' <summary>A C1Report (rendered now) or a rendered ReportDocument; Nothing clears the pane.</summary>
        Public Property Document As Object
            Get
                Return PreviewPane.Document
            End Get
            Set(value As Object)
                Dim report = TryCast(value, C1.C1Report.C1Report)
                PreviewPane.Document = If(report IsNot Nothing, report.Document, DirectCast(value, ReportDocument))
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Scrolling pane that draws the document's pages, fitted to its width.</summary>
    Public Class C1PreviewPane
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private mDocument As ReportDocument
        Public ReadOnly Property ExportOptions As New ExportOptionsHolder
        Public Property IntegrateExternalTools As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            AutoScroll = True
            BackColor = Color.DimGray
        End Sub

        Friend Property Document As ReportDocument
            Get
                Return mDocument
            End Get
            Set(value As ReportDocument)
                mDocument = value
                UpdateScroll()
                Invalidate()
            End Set
        End Property

        Private Function Zoom(page As Image) As Double
            Return Math.Min(1.0, Math.Max(50, ClientSize.Width - 40) / page.Width)
        End Function

        Private Sub UpdateScroll()
            If mDocument Is Nothing OrElse mDocument.Pages.Count = 0 Then
                AutoScrollMinSize = Size.Empty
                Return
            End If
            Dim h = mDocument.Pages.Sum(Function(p) CInt(p.Height * Zoom(p)) + 20) + 20
            AutoScrollMinSize = New Size(ClientSize.Width - SystemInformation.VerticalScrollBarWidth, h)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScroll()
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If mDocument Is Nothing Then Return
            Dim y = 20 + AutoScrollPosition.Y
            For Each page In mDocument.Pages
                Dim z = Zoom(page)
                Dim r As New Rectangle((ClientSize.Width - CInt(page.Width * z)) \ 2, y, CInt(page.Width * z), CInt(page.Height * z))
                e.Graphics.FillRectangle(Brushes.Black, r.X + 4, r.Y + 4, r.Width, r.Height)
                e.Graphics.DrawImage(page, r)
                y += r.Height + 20
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An export format offered by the preview (kept, not offered here).</summary>
    Public Class ExporterOptions
        Public ReadOnly Property FormatTypeName As String
        Public ReadOnly Property OptionsFormTypeName As String
        Public ReadOnly Property Enabled As Boolean
        Public ReadOnly Property ShowOptions As Boolean
        Public ReadOnly Property OpenDocument As Boolean

        Public Sub New(formatTypeName As String, optionsFormTypeName As String, enabled As Boolean, showOptions As Boolean, openDocument As Boolean)
            Me.FormatTypeName = formatTypeName
            Me.OptionsFormTypeName = optionsFormTypeName
            Me.Enabled = enabled
            Me.ShowOptions = showOptions
            Me.OpenDocument = openDocument
        End Sub
    End Class

    Public Class ExportOptionsHolder
        Public Property Content As ExporterOptions()
    End Class

    Public Class PreviewOutlineView
        Public Property Name As String
        Public Property LineColor As Color
    End Class

    Public Class PreviewTextSearchPanel
        Public Property Name As String
        Public Property MinimumSize As Size
    End Class

    Public Class PreviewThumbnailView
        Public Property Name As String
        Public Property UseImageAsThumbnail As Boolean
    End Class

    Public Class PreviewToolBars
        Public ReadOnly Property File As New FileToolBar
        Public ReadOnly Property Navigation As New NavigationToolBar
        Public ReadOnly Property Page As New PageToolBar
        Public ReadOnly Property Search As New SearchToolBar
        Public ReadOnly Property Text As New TextToolBar
    End Class

    Public Class FileToolBar
        Public ReadOnly Property Open As New ToolStripButton
        Public ReadOnly Property Parameters As New ToolStripButton
        Public ReadOnly Property PrintLayout As New ToolStripButton
        Public ReadOnly Property Save As New ToolStripButton
        Public ReadOnly Property [Stop] As New ToolStripButton
    End Class

    Public Class NavigationToolBar
        Public ReadOnly Property NavigationPane As New ToolStripButton
        Public Property ToolTipPageNo As String
    End Class

    Public Class PageToolBar
        Public ReadOnly Property Continuous As New ToolStripButton
        Public ReadOnly Property Facing As New ToolStripButton
        Public ReadOnly Property FacingContinuous As New ToolStripButton
        Public ReadOnly Property [Single] As New ToolStripButton
    End Class

    Public Class SearchToolBar
        Public ReadOnly Property CloseSearch As New ToolStripButton
        Public ReadOnly Property MatchCase As New ToolStripButton
        Public ReadOnly Property MatchWholeWord As New ToolStripButton
        Public ReadOnly Property SearchLabel As New ToolStripLabel
        Public ReadOnly Property SearchNext As New ToolStripButton
        Public ReadOnly Property SearchPrevious As New ToolStripButton
        Public ReadOnly Property SearchText As New ToolStripTextBox
    End Class

    Public Class TextToolBar
        Public ReadOnly Property Find As New ToolStripButton
        Public ReadOnly Property Hand As New ToolStripButton
        Public ReadOnly Property SelectText As New ToolStripButton
    End Class

End Namespace
