<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C1ReportPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C1ReportPreview))
        Me.C1R = New C1.Win.C1Preview.C1PrintPreviewControl()
        CType(Me.C1R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1R.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1R.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1R
        '
        Me.C1R.AvailablePreviewActions = CType(58191986L, C1.Win.C1Preview.C1PreviewActionFlags)
        resources.ApplyResources(Me.C1R, "C1R")
        Me.C1R.Name = "C1R"
        Me.C1R.NavigationPanelVisible = False
        '
        'C1R.PreviewPane
        '
        Me.C1R.PreviewPane.ExportOptions.Content = New C1.Win.C1Preview.ExporterOptions() {New C1.Win.C1Preview.ExporterOptions("C1dExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("PdfExportProvider", "C1.C1Preview.Export.PdfOptionsForm", True, False, True), New C1.Win.C1Preview.ExporterOptions("RtfExportProvider", "C1.C1Preview.Export.RtfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("DocxExportProvider", "C1.C1Preview.Export.DocxOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("XlsExportProvider", "C1.C1Preview.Export.XlsOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("XlsxExportProvider", "C1.C1Preview.Export.XlsxOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("EmfExportProvider", "C1.C1Preview.Export.EmfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("TiffExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("PngExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("JpegExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("GifExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("BmpExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("HtmlExportProvider", "C1.C1Preview.Export.HtmlOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("XpsExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("C1dxExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("C1dbExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("C1mdxExportProvider", "C1.C1Preview.Export.C1mdxOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("ReportHTMLExportProvider", "C1.C1Preview.Export.ReportHtmlOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportRTFExportProvider", "C1.C1Preview.Export.ReportRtfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportTextExportProvider", "C1.C1Preview.Export.ReportTextOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportMetafileExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportExcelExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("ReportOpenXmlExportProvider", "C1.C1Preview.Export.DefaultExportOptionsForm", False, True, True)}
        Me.C1R.PreviewPane.IntegrateExternalTools = True
        resources.ApplyResources(Me.C1R.PreviewPane, "C1R.PreviewPane")
        Me.C1R.ToolBars.File.Open.Image = CType(resources.GetObject("C1R.ToolBars.File.Open.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.File.Open.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.Open.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.File.Open.Name = "btnFileOpen"
        Me.C1R.ToolBars.File.Open.Size = CType(resources.GetObject("C1R.ToolBars.File.Open.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.File.Open.Tag = "C1PreviewActionEnum.FileOpen"
        Me.C1R.ToolBars.File.Open.ToolTipText = resources.GetString("C1R.ToolBars.File.Open.ToolTipText")
        Me.C1R.ToolBars.File.Open.Visible = CType(resources.GetObject("C1R.ToolBars.File.Open.Visible"), Boolean)
        Me.C1R.ToolBars.File.Parameters.Image = CType(resources.GetObject("C1R.ToolBars.File.Parameters.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.File.Parameters.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.Parameters.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.File.Parameters.Name = "btnParameters"
        Me.C1R.ToolBars.File.Parameters.Size = CType(resources.GetObject("C1R.ToolBars.File.Parameters.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.File.Parameters.Tag = "C1PreviewActionEnum.Parameters"
        Me.C1R.ToolBars.File.Parameters.ToolTipText = resources.GetString("C1R.ToolBars.File.Parameters.ToolTipText")
        Me.C1R.ToolBars.File.Parameters.Visible = CType(resources.GetObject("C1R.ToolBars.File.Parameters.Visible"), Boolean)
        Me.C1R.ToolBars.File.PrintLayout.Image = CType(resources.GetObject("C1R.ToolBars.File.PrintLayout.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.File.PrintLayout.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.PrintLayout.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.File.PrintLayout.Name = "btnPrintLayout"
        Me.C1R.ToolBars.File.PrintLayout.Size = CType(resources.GetObject("C1R.ToolBars.File.PrintLayout.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.File.PrintLayout.Tag = "C1PreviewActionEnum.PrintLayout"
        Me.C1R.ToolBars.File.PrintLayout.ToolTipText = resources.GetString("C1R.ToolBars.File.PrintLayout.ToolTipText")
        Me.C1R.ToolBars.File.PrintLayout.Visible = CType(resources.GetObject("C1R.ToolBars.File.PrintLayout.Visible"), Boolean)
        Me.C1R.ToolBars.File.Save.Image = CType(resources.GetObject("C1R.ToolBars.File.Save.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.File.Save.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.Save.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.File.Save.Name = "btnFileSave"
        Me.C1R.ToolBars.File.Save.Size = CType(resources.GetObject("C1R.ToolBars.File.Save.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.File.Save.Tag = "C1PreviewActionEnum.FileSave"
        Me.C1R.ToolBars.File.Save.Text = resources.GetString("C1R.ToolBars.File.Save.Text")
        Me.C1R.ToolBars.File.Save.ToolTipText = resources.GetString("C1R.ToolBars.File.Save.ToolTipText")
        Me.C1R.ToolBars.File.Stop.Image = CType(resources.GetObject("C1R.ToolBars.File.Stop.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.File.Stop.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.Stop.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.File.Stop.Name = "btnStop"
        Me.C1R.ToolBars.File.Stop.Size = CType(resources.GetObject("C1R.ToolBars.File.Stop.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.File.Stop.Tag = "C1PreviewActionEnum.Stop"
        Me.C1R.ToolBars.File.Stop.ToolTipText = resources.GetString("C1R.ToolBars.File.Stop.ToolTipText")
        Me.C1R.ToolBars.File.Stop.Visible = CType(resources.GetObject("C1R.ToolBars.File.Stop.Visible"), Boolean)
        Me.C1R.ToolBars.Navigation.NavigationPane.Image = CType(resources.GetObject("C1R.ToolBars.Navigation.NavigationPane.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Navigation.NavigationPane.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Navigation.NavigationPane.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Navigation.NavigationPane.Name = "btnNavigationPane"
        Me.C1R.ToolBars.Navigation.NavigationPane.Size = CType(resources.GetObject("C1R.ToolBars.Navigation.NavigationPane.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Navigation.NavigationPane.Tag = "C1PreviewActionEnum.NavigationPane"
        Me.C1R.ToolBars.Navigation.NavigationPane.ToolTipText = resources.GetString("C1R.ToolBars.Navigation.NavigationPane.ToolTipText")
        Me.C1R.ToolBars.Navigation.NavigationPane.Visible = CType(resources.GetObject("C1R.ToolBars.Navigation.NavigationPane.Visible"), Boolean)
        Me.C1R.ToolBars.Navigation.ToolTipPageNo = Nothing
        Me.C1R.ToolBars.Page.Continuous.Image = CType(resources.GetObject("C1R.ToolBars.Page.Continuous.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Page.Continuous.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Page.Continuous.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.C1R.ToolBars.Page.Continuous.Size = CType(resources.GetObject("C1R.ToolBars.Page.Continuous.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Page.Continuous.Tag = "C1PreviewActionEnum.PageContinuous"
        Me.C1R.ToolBars.Page.Continuous.ToolTipText = resources.GetString("C1R.ToolBars.Page.Continuous.ToolTipText")
        Me.C1R.ToolBars.Page.Continuous.Visible = CType(resources.GetObject("C1R.ToolBars.Page.Continuous.Visible"), Boolean)
        Me.C1R.ToolBars.Page.Facing.Image = CType(resources.GetObject("C1R.ToolBars.Page.Facing.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Page.Facing.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Page.Facing.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.C1R.ToolBars.Page.Facing.Size = CType(resources.GetObject("C1R.ToolBars.Page.Facing.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Page.Facing.Tag = "C1PreviewActionEnum.PageFacing"
        Me.C1R.ToolBars.Page.Facing.ToolTipText = resources.GetString("C1R.ToolBars.Page.Facing.ToolTipText")
        Me.C1R.ToolBars.Page.Facing.Visible = CType(resources.GetObject("C1R.ToolBars.Page.Facing.Visible"), Boolean)
        Me.C1R.ToolBars.Page.FacingContinuous.Image = CType(resources.GetObject("C1R.ToolBars.Page.FacingContinuous.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Page.FacingContinuous.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Page.FacingContinuous.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.C1R.ToolBars.Page.FacingContinuous.Size = CType(resources.GetObject("C1R.ToolBars.Page.FacingContinuous.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Page.FacingContinuous.Tag = "C1PreviewActionEnum.PageFacingContinuous"
        Me.C1R.ToolBars.Page.FacingContinuous.ToolTipText = resources.GetString("C1R.ToolBars.Page.FacingContinuous.ToolTipText")
        Me.C1R.ToolBars.Page.FacingContinuous.Visible = CType(resources.GetObject("C1R.ToolBars.Page.FacingContinuous.Visible"), Boolean)
        Me.C1R.ToolBars.Page.Single.Image = CType(resources.GetObject("C1R.ToolBars.Page.Single.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Page.Single.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Page.Single.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.C1R.ToolBars.Page.Single.Size = CType(resources.GetObject("C1R.ToolBars.Page.Single.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Page.Single.Tag = "C1PreviewActionEnum.PageSingle"
        Me.C1R.ToolBars.Page.Single.ToolTipText = resources.GetString("C1R.ToolBars.Page.Single.ToolTipText")
        Me.C1R.ToolBars.Page.Single.Visible = CType(resources.GetObject("C1R.ToolBars.Page.Single.Visible"), Boolean)
        Me.C1R.ToolBars.Search.CloseSearch.Image = CType(resources.GetObject("C1R.ToolBars.Search.CloseSearch.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Search.CloseSearch.Name = "btnCloseSearch"
        Me.C1R.ToolBars.Search.CloseSearch.Size = CType(resources.GetObject("C1R.ToolBars.Search.CloseSearch.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.CloseSearch.Tag = "C1PreviewActionEnum.CloseSearch"
        Me.C1R.ToolBars.Search.CloseSearch.ToolTipText = resources.GetString("C1R.ToolBars.Search.CloseSearch.ToolTipText")
        Me.C1R.ToolBars.Search.CloseSearch.Visible = CType(resources.GetObject("C1R.ToolBars.Search.CloseSearch.Visible"), Boolean)
        Me.C1R.ToolBars.Search.MatchCase.Name = "btnMatchCase"
        Me.C1R.ToolBars.Search.MatchCase.Size = CType(resources.GetObject("C1R.ToolBars.Search.MatchCase.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.MatchCase.Tag = "C1PreviewActionEnum.MatchCase"
        Me.C1R.ToolBars.Search.MatchCase.Text = resources.GetString("C1R.ToolBars.Search.MatchCase.Text")
        Me.C1R.ToolBars.Search.MatchCase.ToolTipText = resources.GetString("C1R.ToolBars.Search.MatchCase.ToolTipText")
        Me.C1R.ToolBars.Search.MatchCase.Visible = CType(resources.GetObject("C1R.ToolBars.Search.MatchCase.Visible"), Boolean)
        Me.C1R.ToolBars.Search.MatchWholeWord.Name = "btnMatchWholeWord"
        Me.C1R.ToolBars.Search.MatchWholeWord.Size = CType(resources.GetObject("C1R.ToolBars.Search.MatchWholeWord.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.MatchWholeWord.Tag = "C1PreviewActionEnum.MatchWholeWord"
        Me.C1R.ToolBars.Search.MatchWholeWord.Text = resources.GetString("C1R.ToolBars.Search.MatchWholeWord.Text")
        Me.C1R.ToolBars.Search.MatchWholeWord.ToolTipText = resources.GetString("C1R.ToolBars.Search.MatchWholeWord.ToolTipText")
        Me.C1R.ToolBars.Search.MatchWholeWord.Visible = CType(resources.GetObject("C1R.ToolBars.Search.MatchWholeWord.Visible"), Boolean)
        Me.C1R.ToolBars.Search.SearchLabel.Name = "lblSearch"
        Me.C1R.ToolBars.Search.SearchLabel.Size = CType(resources.GetObject("C1R.ToolBars.Search.SearchLabel.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.SearchLabel.Tag = "C1PreviewActionEnum.SearchLabel"
        Me.C1R.ToolBars.Search.SearchLabel.Text = resources.GetString("C1R.ToolBars.Search.SearchLabel.Text")
        Me.C1R.ToolBars.Search.SearchLabel.Visible = CType(resources.GetObject("C1R.ToolBars.Search.SearchLabel.Visible"), Boolean)
        Me.C1R.ToolBars.Search.SearchNext.Image = CType(resources.GetObject("C1R.ToolBars.Search.SearchNext.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Search.SearchNext.Name = "btnSearchNext"
        Me.C1R.ToolBars.Search.SearchNext.Size = CType(resources.GetObject("C1R.ToolBars.Search.SearchNext.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.SearchNext.Tag = "C1PreviewActionEnum.SearchNext"
        Me.C1R.ToolBars.Search.SearchNext.ToolTipText = resources.GetString("C1R.ToolBars.Search.SearchNext.ToolTipText")
        Me.C1R.ToolBars.Search.SearchNext.Visible = CType(resources.GetObject("C1R.ToolBars.Search.SearchNext.Visible"), Boolean)
        Me.C1R.ToolBars.Search.SearchPrevious.Image = CType(resources.GetObject("C1R.ToolBars.Search.SearchPrevious.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Search.SearchPrevious.Name = "btnSearchPrevious"
        Me.C1R.ToolBars.Search.SearchPrevious.Size = CType(resources.GetObject("C1R.ToolBars.Search.SearchPrevious.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.SearchPrevious.Tag = "C1PreviewActionEnum.SearchPrevious"
        Me.C1R.ToolBars.Search.SearchPrevious.ToolTipText = resources.GetString("C1R.ToolBars.Search.SearchPrevious.ToolTipText")
        Me.C1R.ToolBars.Search.SearchPrevious.Visible = CType(resources.GetObject("C1R.ToolBars.Search.SearchPrevious.Visible"), Boolean)
        Me.C1R.ToolBars.Search.SearchText.Name = "txtSearchText"
        Me.C1R.ToolBars.Search.SearchText.Size = CType(resources.GetObject("C1R.ToolBars.Search.SearchText.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Search.SearchText.Tag = "C1PreviewActionEnum.SearchText"
        Me.C1R.ToolBars.Search.SearchText.Visible = CType(resources.GetObject("C1R.ToolBars.Search.SearchText.Visible"), Boolean)
        Me.C1R.ToolBars.Text.Find.Image = CType(resources.GetObject("C1R.ToolBars.Text.Find.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Text.Find.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Text.Find.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Text.Find.Name = "btnFind"
        Me.C1R.ToolBars.Text.Find.Size = CType(resources.GetObject("C1R.ToolBars.Text.Find.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
        Me.C1R.ToolBars.Text.Find.ToolTipText = resources.GetString("C1R.ToolBars.Text.Find.ToolTipText")
        Me.C1R.ToolBars.Text.Find.Visible = CType(resources.GetObject("C1R.ToolBars.Text.Find.Visible"), Boolean)
        Me.C1R.ToolBars.Text.Hand.Image = CType(resources.GetObject("C1R.ToolBars.Text.Hand.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Text.Hand.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Text.Hand.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.C1R.ToolBars.Text.Hand.Size = CType(resources.GetObject("C1R.ToolBars.Text.Hand.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Text.Hand.Tag = "C1PreviewActionEnum.HandTool"
        Me.C1R.ToolBars.Text.Hand.ToolTipText = resources.GetString("C1R.ToolBars.Text.Hand.ToolTipText")
        Me.C1R.ToolBars.Text.Hand.Visible = CType(resources.GetObject("C1R.ToolBars.Text.Hand.Visible"), Boolean)
        Me.C1R.ToolBars.Text.SelectText.Image = CType(resources.GetObject("C1R.ToolBars.Text.SelectText.Image"), System.Drawing.Image)
        Me.C1R.ToolBars.Text.SelectText.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Text.SelectText.ImageTransparentColor"), System.Drawing.Color)
        Me.C1R.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.C1R.ToolBars.Text.SelectText.Size = CType(resources.GetObject("C1R.ToolBars.Text.SelectText.Size"), System.Drawing.Size)
        Me.C1R.ToolBars.Text.SelectText.Tag = "C1PreviewActionEnum.SelectTextTool"
        Me.C1R.ToolBars.Text.SelectText.ToolTipText = resources.GetString("C1R.ToolBars.Text.SelectText.ToolTipText")
        Me.C1R.ToolBars.Text.SelectText.Visible = CType(resources.GetObject("C1R.ToolBars.Text.SelectText.Visible"), Boolean)
        '
        'C1ReportPreview
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.C1R)
        Me.Name = "C1ReportPreview"
        CType(Me.C1R.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1R, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1R.ResumeLayout(False)
        Me.C1R.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1R As C1.Win.C1Preview.C1PrintPreviewControl
End Class
