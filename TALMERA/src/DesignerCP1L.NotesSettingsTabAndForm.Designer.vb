Imports OpenNETCF.IO.Serial
Imports OpenNETCF.Desktop.Communication
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports NineRays.Win.Widgets
Imports C1.Win.C1Sizer
Imports C1.Win.C1Command
Imports C1.Win.C1SuperTooltip
Imports C1.Win.C1Chart

Partial Class DesignerCP1L
    Inherits System.Windows.Forms.Form

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesignerCP1L))
        Me.grdArrowZone_Sheet1.Columns.Get(7).Width = 88.0!
        Me.grdArrowZone_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(8).Label = "20-16R:5-2R"
        Me.grdArrowZone_Sheet1.Columns.Get(8).Width = 78.0!
        Me.grdArrowZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdArrowZone_Sheet1.DefaultStyle.Locked = False
        Me.grdArrowZone_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdArrowZone_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdArrowZone_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.[ReadOnly]
        CType(Me.grdArrowZone_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        Me.grdArrowZone_Sheet1.RowHeader.Visible = False
        Me.grdArrowZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        resources.ApplyResources(Me.lblArrow, "lblArrow")
        Me.lblArrow.Name = "lblArrow"
        Help.SetShowHelp(Me.lblArrow, CType(resources.GetObject("lblArrow.ShowHelp"), Boolean))
        '
        'grdTrackZone
        '
        resources.ApplyResources(Me.grdTrackZone, "grdTrackZone")
        Me.grdTrackZone.BackColor = System.Drawing.Color.White
        Me.grdTrackZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdTrackZone.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdTrackZone.Name = "grdTrackZone"
        Me.grdTrackZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdTrackZone_Sheet1})
        Help.SetShowHelp(Me.grdTrackZone, CType(resources.GetObject("grdTrackZone.ShowHelp"), Boolean))
        Me.grdTrackZone.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'grdTrackZone_Sheet1
        '
        Me.grdTrackZone_Sheet1.Reset()
        Me.grdTrackZone_Sheet1.SheetName = "Sheet1"
        Me.grdTrackZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdTrackZone_Sheet1.ColumnCount = 7
        Me.grdTrackZone_Sheet1.RowCount = 2
        Me.grdTrackZone_Sheet1.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdTrackZone_Sheet1.Cells.Get(0, 0).Value = "Description"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 1).Value = "Outside Track:Middle"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 2).Value = "Middle Track:Middle"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 3).Value = "Inside Track:Middle"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 4).Value = "MIddle: Inside Track"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 5).Value = "Middle:Middle Track"
        Me.grdTrackZone_Sheet1.Cells.Get(0, 6).Value = "Middle:Outside Track"
        Me.grdTrackZone_Sheet1.Cells.Get(1, 0).Value = "Track Zone Ratio"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Item"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "3L-7L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "8L-12L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "13L-17L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "18L-18R:17R-13R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "18L-18R:12R-8R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "18L-18R:7R-3R"
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdTrackZone_Sheet1.Columns.Get(0).Label = "Item"
        Me.grdTrackZone_Sheet1.Columns.Get(0).Width = 101.0!
        Me.grdTrackZone_Sheet1.Columns.Get(1).Label = "3L-7L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(1).Width = 122.0!
        Me.grdTrackZone_Sheet1.Columns.Get(2).Label = "8L-12L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(2).Width = 112.0!
        Me.grdTrackZone_Sheet1.Columns.Get(3).Label = "13L-17L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(3).Width = 110.0!
        Me.grdTrackZone_Sheet1.Columns.Get(4).Label = "18L-18R:17R-13R"
        Me.grdTrackZone_Sheet1.Columns.Get(4).Width = 114.0!
        Me.grdTrackZone_Sheet1.Columns.Get(5).Label = "18L-18R:12R-8R"
        Me.grdTrackZone_Sheet1.Columns.Get(5).Width = 113.0!
        Me.grdTrackZone_Sheet1.Columns.Get(6).Label = "18L-18R:7R-3R"
        Me.grdTrackZone_Sheet1.Columns.Get(6).Width = 120.0!
        Me.grdTrackZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdTrackZone_Sheet1.DefaultStyle.Locked = False
        Me.grdTrackZone_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdTrackZone_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdTrackZone_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.[ReadOnly]
        CType(Me.grdTrackZone_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        Me.grdTrackZone_Sheet1.RowHeader.Visible = False
        Me.grdTrackZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'tbCompositeGraph
        '
        Me.tbCompositeGraph.CaptionVisible = True
        Me.tbCompositeGraph.Controls.Add(Me.Chart)
        resources.ApplyResources(Me.tbCompositeGraph, "tbCompositeGraph")
        Me.tbCompositeGraph.Name = "tbCompositeGraph"
        Help.SetShowHelp(Me.tbCompositeGraph, CType(resources.GetObject("tbCompositeGraph.ShowHelp"), Boolean))
        Me.tbCompositeGraph.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbCompositeGraph.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'tbNotes
        '
        Me.tbNotes.CaptionVisible = True
        Me.tbNotes.Controls.Add(Me.txtNotes)
        resources.ApplyResources(Me.tbNotes, "tbNotes")
        Me.tbNotes.Name = "tbNotes"
        Help.SetShowHelp(Me.tbNotes, CType(resources.GetObject("tbNotes.ShowHelp"), Boolean))
        Me.tbNotes.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbNotes.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'txtNotes
        '
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Help.SetShowHelp(Me.txtNotes, CType(resources.GetObject("txtNotes.ShowHelp"), Boolean))
        '
        'lblHard
        '
        resources.ApplyResources(Me.lblHard, "lblHard")
        Me.lblHard.BackColor = System.Drawing.Color.Red
        Me.lblHard.Name = "lblHard"
        Help.SetShowHelp(Me.lblHard, CType(resources.GetObject("lblHard.ShowHelp"), Boolean))
        '
        'lblPatternArchive
        '
        Me.lblPatternArchive.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPatternArchive, "lblPatternArchive")
        Me.lblPatternArchive.ForeColor = System.Drawing.Color.Black
        Me.lblPatternArchive.Name = "lblPatternArchive"
        Help.SetShowHelp(Me.lblPatternArchive, CType(resources.GetObject("lblPatternArchive.ShowHelp"), Boolean))
        '
        'cboPatternArchive
        '
        Me.cboPatternArchive.BackColor = System.Drawing.Color.Yellow
        Me.cboPatternArchive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboPatternArchive, "cboPatternArchive")
        Me.cboPatternArchive.FormattingEnabled = True
        Me.cboPatternArchive.Name = "cboPatternArchive"
        Help.SetShowHelp(Me.cboPatternArchive, CType(resources.GetObject("cboPatternArchive.ShowHelp"), Boolean))
        Me.cboPatternArchive.TabStop = False
        '
        'C1SuperTooltip
        '
        Me.C1SuperTooltip.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.C1SuperTooltip.Images.Add(New C1.Win.C1SuperTooltip.ImageEntry("jalmeria_ICON_32.gif", CType(resources.GetObject("C1SuperTooltip.Images"), System.Drawing.Image)))
        Me.C1SuperTooltip.RightToLeft = System.Windows.Forms.RightToLeft.Inherit
        '
        'C1CommandDock1
        '
        resources.ApplyResources(Me.C1CommandDock1, "C1CommandDock1")
        Me.C1CommandDock1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.C1CommandDock1.Controls.Add(Me.C1DockingTab)
        Me.C1CommandDock1.Id = 1
        Me.C1CommandDock1.Name = "C1CommandDock1"
        '
        'Level
        '
        Me.Level.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        resources.ApplyResources(Me.Level, "Level")
        Me.Level.EndColor = System.Drawing.Color.Lime
        Me.Level.Increment = 1
        Me.Level.Maximum = 10
        Me.Level.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Level.Name = "Level"
        Me.Level.Smooth = True
        Me.Level.StartColor = System.Drawing.Color.Red
        '
        'lblEasy
        '
        resources.ApplyResources(Me.lblEasy, "lblEasy")
        Me.lblEasy.BackColor = System.Drawing.Color.Lime
        Me.lblEasy.Name = "lblEasy"
        '
        'SettingsTab
        '
        Me.SettingsTab.BackColor = System.Drawing.SystemColors.Control
        Me.SettingsTab.BackgroundImage = My.Resources.BackOrange2
        Me.SettingsTab.Controls.Add(Me.ctbSettings)
        Me.SettingsTab.Controls.Add(Me.ctbOverhead)
        resources.ApplyResources(Me.SettingsTab, "SettingsTab")
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.Fixed
        Me.SettingsTab.TabsSpacing = -11
        Me.SettingsTab.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2003
        '
        'ctbSettings
        '
        Me.ctbSettings.Controls.Add(Me.PushInitialSettings)
        Me.ctbSettings.Controls.Add(Me.grdInitialSettings)
        Me.ctbSettings.Controls.Add(Me.lblClickItem)
        resources.ApplyResources(Me.ctbSettings, "ctbSettings")
        Me.ctbSettings.Name = "ctbSettings"
        Me.ctbSettings.TabBackColor = System.Drawing.Color.SkyBlue
        Me.ctbSettings.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'ctbOverhead
        '
        Me.ctbOverhead.Controls.Add(Me.lbl25)
        Me.ctbOverhead.Controls.Add(Me.lbl15)
        Me.ctbOverhead.Controls.Add(Me.lbl35)
        Me.ctbOverhead.Controls.Add(Me.lbl5)
        Me.ctbOverhead.Controls.Add(Me.lbl45)
        Me.ctbOverhead.Controls.Add(Me.lbl55)
        Me.ctbOverhead.Controls.Add(Me.FpLane)
        resources.ApplyResources(Me.ctbOverhead, "ctbOverhead")
        Me.ctbOverhead.Name = "ctbOverhead"
        Me.ctbOverhead.TabBackColor = System.Drawing.Color.SkyBlue
        Me.ctbOverhead.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'DesignerCP1L
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.C1CommandDock1)
        Me.Controls.Add(Me.SettingsTab)
        Me.Controls.Add(Me.pnReverseReadOnly)
        Me.Controls.Add(Me.cboPatternArchive)
        Me.Controls.Add(Me.pnForward)
        Me.Controls.Add(Me.PushPatternName)
        Me.Controls.Add(Me.lblPatternArchive)
        Me.Controls.Add(Me.gbForward)
        Me.Controls.Add(Me.PushPatternDropDown)
        Me.Controls.Add(Me.lblPatternName)
        Me.Controls.Add(Me.lblPatternsFolder)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.lblHard)
        Me.Controls.Add(Me.cboPatternsFolder)
        Me.Controls.Add(Me.lblEasy)
        Me.Controls.Add(Me.gbReverse)
        Me.Controls.Add(Me.Level)
        Me.HelpButton = True
        Me.MinimizeBox = False
        Me.Name = "DesignerCP1L"
        Me.Opacity = 0.0R
        Help.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.grdInitialSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnReverseReadOnly.ResumeLayout(False)
        CType(Me.grdReverseReadOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdReverseReadOnly_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnForward.ResumeLayout(False)
        CType(Me.grdForwardReadOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdForwardReadOnly_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbForward.ResumeLayout(False)
        Me.gbForward.PerformLayout()
        CType(Me.FpForward, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuGridForward.ResumeLayout(False)
        CType(Me.FpForward_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbReverse.ResumeLayout(False)
        Me.gbReverse.PerformLayout()
        CType(Me.FpReverse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuGridReverse.ResumeLayout(False)
        CType(Me.FpReverse_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1DockingTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab.ResumeLayout(False)
        Me.tbOilTotals.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.tbRatios.ResumeLayout(False)
        CType(Me.grdArrowZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdArrowZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrackZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrackZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbCompositeGraph.ResumeLayout(False)
        Me.tbNotes.ResumeLayout(False)
        Me.tbNotes.PerformLayout()
        CType(Me.C1CommandDock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1CommandDock1.ResumeLayout(False)
        CType(Me.SettingsTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsTab.ResumeLayout(False)
        Me.ctbSettings.ResumeLayout(False)
        Me.ctbOverhead.ResumeLayout(False)
        Me.ctbOverhead.PerformLayout()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
