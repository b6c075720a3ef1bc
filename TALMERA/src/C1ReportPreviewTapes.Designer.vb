<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C1ReportPreviewTapes
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C1ReportPreviewTapes))
		Me.C1R = New C1.Win.C1Preview.C1PrintPreviewControl
		CType(Me.C1R, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.C1R.SuspendLayout()
		Me.SuspendLayout()
		'
		'C1R
		'
		Me.C1R.AvailablePreviewActions = CType(58191987, C1.Win.C1Preview.C1PreviewActionFlags)
		resources.ApplyResources(Me.C1R, "C1R")
		Me.C1R.Name = "C1R"
		Me.C1R.NavigationPanelVisible = False
		resources.ApplyResources(Me.C1R.PreviewOutlineView, "C1R.OutlineView")
		Me.C1R.PreviewOutlineView.LineColor = System.Drawing.Color.Empty
		Me.C1R.PreviewOutlineView.Name = "OutlineView"
		Me.C1R.PreviewPane.ExportOptions.Content = New C1.Win.C1Preview.ExporterOptions() {New C1.Win.C1Preview.ExporterOptions("C1dExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False), New C1.Win.C1Preview.ExporterOptions("DocxExportProvider", "C1.C1Preview.Export.DocxOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("XlsExportProvider", "C1.C1Preview.Export.XlsOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("XlsxExportProvider", "C1.C1Preview.Export.XlsxOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("EmfExportProvider", "C1.C1Preview.Export.EmfOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("TiffExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("PngExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("JpegExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("GifExportProvider", "C1.C1Preview.Export.ImagesOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("HtmlExportProvider", "C1.C1Preview.Export.HtmlOptionsForm", False, True, True), New C1.Win.C1Preview.ExporterOptions("C1dxExportProvider", "C1.C1Preview.Export.C1dOptionsForm", False, True, False)}
		Me.C1R.PreviewPane.IntegrateExternalTools = True
		resources.ApplyResources(Me.C1R.PreviewPane, "C1R.PreviewPane")
		resources.ApplyResources(Me.C1R.PreviewTextSearchPanel, "C1R.PreviewTextSearchPanel")
		Me.C1R.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
		Me.C1R.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
		resources.ApplyResources(Me.C1R.PreviewThumbnailView, "C1R.ThumbnailView")
		Me.C1R.PreviewThumbnailView.Name = "ThumbnailView"
		Me.C1R.PreviewThumbnailView.UseImageAsThumbnail = False
		Me.C1R.ToolBars.File.Save.Image = CType(resources.GetObject("C1R.ToolBars.File.Save.Image"), System.Drawing.Image)
		Me.C1R.ToolBars.File.Save.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.File.Save.ImageTransparentColor"), System.Drawing.Color)
		Me.C1R.ToolBars.File.Save.Name = "btnFileSave"
		Me.C1R.ToolBars.File.Save.Size = CType(resources.GetObject("C1R.ToolBars.File.Save.Size"), System.Drawing.Size)
		Me.C1R.ToolBars.File.Save.Tag = "C1PreviewActionEnum.FileSave"
		Me.C1R.ToolBars.File.Save.Text = resources.GetString("C1R.ToolBars.File.Save.Text")
		Me.C1R.ToolBars.File.Save.ToolTipText = resources.GetString("C1R.ToolBars.File.Save.ToolTipText")
		Me.C1R.ToolBars.Page.Continuous.Checked = True
		Me.C1R.ToolBars.Page.Continuous.CheckState = System.Windows.Forms.CheckState.Checked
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
		Me.C1R.ToolBars.Text.Find.Image = CType(resources.GetObject("C1R.ToolBars.Text.Find.Image"), System.Drawing.Image)
		Me.C1R.ToolBars.Text.Find.ImageTransparentColor = CType(resources.GetObject("C1R.ToolBars.Text.Find.ImageTransparentColor"), System.Drawing.Color)
		Me.C1R.ToolBars.Text.Find.Name = "btnFind"
		Me.C1R.ToolBars.Text.Find.Size = CType(resources.GetObject("C1R.ToolBars.Text.Find.Size"), System.Drawing.Size)
		Me.C1R.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
		Me.C1R.ToolBars.Text.Find.ToolTipText = resources.GetString("C1R.ToolBars.Text.Find.ToolTipText")
		Me.C1R.ToolBars.Text.Find.Visible = CType(resources.GetObject("C1R.ToolBars.Text.Find.Visible"), Boolean)
		Me.C1R.ToolBars.Text.Hand.Checked = True
		Me.C1R.ToolBars.Text.Hand.CheckState = System.Windows.Forms.CheckState.Checked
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
		'C1ReportPreviewTapes
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.C1R)
		Me.MinimizeBox = False
		Me.Name = "C1ReportPreviewTapes"
		CType(Me.C1R, System.ComponentModel.ISupportInitialize).EndInit()
		Me.C1R.ResumeLayout(False)
		Me.C1R.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents C1R As C1.Win.C1Preview.C1PrintPreviewControl
#End Region
End Class
