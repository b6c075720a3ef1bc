Partial Class DesignerTC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesignerTC))
        Me.grdTrackZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdTrackZone_Sheet1})
        Me.grdTrackZone.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'grdTrackZone_Sheet1
        '
        Me.grdTrackZone_Sheet1.Reset()
        Me.grdTrackZone_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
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
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Item"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "3L-7L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "8L-12L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "13L-17L:18L-18R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "18L-18R:17R-13R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "18L-18R:12R-8R"
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "18L-18R:7R-3R"
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdTrackZone_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdTrackZone_Sheet1.Columns.Get(0).Label = "Item"
        Me.grdTrackZone_Sheet1.Columns.Get(0).Width = 79.0!
        Me.grdTrackZone_Sheet1.Columns.Get(1).Label = "3L-7L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(1).Width = 96.0!
        Me.grdTrackZone_Sheet1.Columns.Get(2).Label = "8L-12L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(2).Width = 88.0!
        Me.grdTrackZone_Sheet1.Columns.Get(3).Label = "13L-17L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(3).Width = 94.0!
        Me.grdTrackZone_Sheet1.Columns.Get(4).Label = "18L-18R:17R-13R"
        Me.grdTrackZone_Sheet1.Columns.Get(4).Width = 93.0!
        Me.grdTrackZone_Sheet1.Columns.Get(5).Label = "18L-18R:12R-8R"
        Me.grdTrackZone_Sheet1.Columns.Get(5).Width = 90.0!
        Me.grdTrackZone_Sheet1.Columns.Get(6).Label = "18L-18R:7R-3R"
        Me.grdTrackZone_Sheet1.Columns.Get(6).Width = 96.0!
        Me.grdTrackZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 7.0!)
        Me.grdTrackZone_Sheet1.DefaultStyle.Locked = False
        Me.grdTrackZone_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdTrackZone_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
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
        Me.tbCompositeGraph.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbCompositeGraph.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'Chart
        '
        Me.Chart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Chart, "Chart")
        Me.Chart.Name = "Chart"
        Me.Chart.PropBag = resources.GetString("Chart.PropBag")
        '
        'tbNotes
        '
        Me.tbNotes.CaptionVisible = True
        Me.tbNotes.Controls.Add(Me.txtNotes)
        resources.ApplyResources(Me.tbNotes, "tbNotes")
        Me.tbNotes.Name = "tbNotes"
        Me.tbNotes.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbNotes.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'txtNotes
        '
        Me.txtNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        '
        'lblHard
        '
        resources.ApplyResources(Me.lblHard, "lblHard")
        Me.lblHard.BackColor = System.Drawing.Color.Red
        Me.lblHard.Name = "lblHard"
        '
        'lblEasy
        '
        resources.ApplyResources(Me.lblEasy, "lblEasy")
        Me.lblEasy.BackColor = System.Drawing.Color.Lime
        Me.lblEasy.Name = "lblEasy"
        '
        'Level
        '
        Me.Level.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        resources.ApplyResources(Me.Level, "Level")
        Me.Level.EndColor = System.Drawing.Color.Lime
        Me.Level.Increment = 1
        Me.Level.Maximum = 10
        Me.Level.MiddleColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Level.Name = "Level"
        Me.Level.Smooth = True
        Me.Level.StartColor = System.Drawing.Color.Red
        '
        'SettingsTab
        '
        Me.SettingsTab.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.SettingsTab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SettingsTab.Controls.Add(Me.ctbSettings)
        Me.SettingsTab.Controls.Add(Me.ctbOverhead)
        resources.ApplyResources(Me.SettingsTab, "SettingsTab")
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.TabAreaSpacing = 0
        Me.SettingsTab.TabLook = C1.Win.C1Command.ButtonLookFlags.Text
        Me.SettingsTab.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FillFixedTabAreaHeight
        Me.SettingsTab.TabsSpacing = -11
        Me.SettingsTab.TabStyle = C1.Win.C1Command.TabStyleEnum.Office
        '
        'ctbSettings
        '
        Me.ctbSettings.Controls.Add(Me.PushInitialSettings)
        Me.ctbSettings.Controls.Add(Me.grdTCSettings)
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
        'cboPatternArchive
        '
        Me.cboPatternArchive.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cboPatternArchive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboPatternArchive, "cboPatternArchive")
        Me.cboPatternArchive.FormattingEnabled = True
        Me.cboPatternArchive.Name = "cboPatternArchive"
        Me.cboPatternArchive.TabStop = False
        '
        'lblPatternArchive
        '
        Me.lblPatternArchive.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblPatternArchive, "lblPatternArchive")
        Me.lblPatternArchive.ForeColor = System.Drawing.Color.Black
        Me.lblPatternArchive.Name = "lblPatternArchive"
        '
        'DesignerTC
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.C1CommandDock1)
        Me.Controls.Add(Me.cboPatternArchive)
        Me.Controls.Add(Me.SettingsTab)
        Me.Controls.Add(Me.lblPatternArchive)
        Me.Controls.Add(Me.lblHard)
        Me.Controls.Add(Me.lblEasy)
        Me.Controls.Add(Me.Level)
        Me.Controls.Add(Me.gbReverse)
        Me.Controls.Add(Me.PushPatternName)
        Me.Controls.Add(Me.cboPatternsFolder)
        Me.Controls.Add(Me.gbForward)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.PushPatternDropDown)
        Me.Controls.Add(Me.lblPatternsFolder)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.pnReverseReadOnly)
        Me.Controls.Add(Me.lblPatternName)
        Me.Controls.Add(Me.pnForward)
        Me.DoubleBuffered = True
        Me.MinimizeBox = False
        Me.Name = "DesignerTC"
        Me.Opacity = 0R
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.grdTCSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.C1CommandDock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1CommandDock1.ResumeLayout(False)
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
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbNotes.ResumeLayout(False)
        Me.tbNotes.PerformLayout()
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
