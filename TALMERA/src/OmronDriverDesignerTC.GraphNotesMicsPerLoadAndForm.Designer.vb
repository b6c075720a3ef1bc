Partial Class OmronDriverDesignerTC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OmronDriverDesignerTC))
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
        Me.Level.Bevel.Style = NineRays.Win.Widgets.BevelStyle.FixedFocusRectangle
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
        Me.SettingsTab.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.Fixed
        Me.SettingsTab.TabsSpacing = -11
        Me.SettingsTab.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.SettingsTab.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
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
        'drpFMicsPerLoad
        '
        Me.drpFMicsPerLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFMicsPerLoad, "drpFMicsPerLoad")
        Me.drpFMicsPerLoad.Name = "drpFMicsPerLoad"
        '
        'lblFMicsPerLoad
        '
        Me.lblFMicsPerLoad.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFMicsPerLoad, "lblFMicsPerLoad")
        Me.lblFMicsPerLoad.Name = "lblFMicsPerLoad"
        '
        'drpRMicsPerLoad
        '
        Me.drpRMicsPerLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpRMicsPerLoad, "drpRMicsPerLoad")
        Me.drpRMicsPerLoad.Name = "drpRMicsPerLoad"
        '
        'lblRMicsPerLoad
        '
        Me.lblRMicsPerLoad.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRMicsPerLoad, "lblRMicsPerLoad")
        Me.lblRMicsPerLoad.Name = "lblRMicsPerLoad"
        '
        'TabLoadScreens
        '
        Me.TabLoadScreens.Controls.Add(Me.tbForward)
        Me.TabLoadScreens.Controls.Add(Me.tbReverse)
        resources.ApplyResources(Me.TabLoadScreens, "TabLoadScreens")
        Me.TabLoadScreens.Name = "TabLoadScreens"
        Me.TabLoadScreens.SelectedIndex = 1
        Me.TabLoadScreens.SelectedTabBold = True
        Me.TabLoadScreens.TabsSpacing = 10
        Me.TabLoadScreens.TabStyle = C1.Win.C1Command.TabStyleEnum.ExcelOneNote2010
        Me.TabLoadScreens.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Silver
        Me.TabLoadScreens.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Silver
        '
        'tbForward
        '
        Me.tbForward.Controls.Add(Me.drpFMicsPerLoad)
        Me.tbForward.Controls.Add(Me.lblFMicsPerLoad)
        Me.tbForward.Controls.Add(Me.drpFStart)
        Me.tbForward.Controls.Add(Me.PushCmdFAdd)
        Me.tbForward.Controls.Add(Me.lblFStart)
        Me.tbForward.Controls.Add(Me.lblGridtext)
        Me.tbForward.Controls.Add(Me.lblFStop)
        Me.tbForward.Controls.Add(Me.FpForward)
        Me.tbForward.Controls.Add(Me.lblFLoads)
        Me.tbForward.Controls.Add(Me.cmdFCancel)
        Me.tbForward.Controls.Add(Me.lblFSpeed)
        Me.tbForward.Controls.Add(Me.cmdFAdd)
        Me.tbForward.Controls.Add(Me.lblFEnd)
        Me.tbForward.Controls.Add(Me.drpFEnd)
        Me.tbForward.Controls.Add(Me.drpFStop)
        Me.tbForward.Controls.Add(Me.drpFSpeed)
        Me.tbForward.Controls.Add(Me.drpFLoads)
        resources.ApplyResources(Me.tbForward, "tbForward")
        Me.tbForward.Name = "tbForward"
        Me.tbForward.TabBackColorSelected = System.Drawing.Color.Lime
        '
        'tbReverse
        '
        Me.tbReverse.Controls.Add(Me.drpRMicsPerLoad)
        Me.tbReverse.Controls.Add(Me.lblRMicsPerLoad)
        Me.tbReverse.Controls.Add(Me.FpReverse)
        Me.tbReverse.Controls.Add(Me.lblGridtextR)
        Me.tbReverse.Controls.Add(Me.lblRStart)
        Me.tbReverse.Controls.Add(Me.lblRStop)
        Me.tbReverse.Controls.Add(Me.cmdRCancel)
        Me.tbReverse.Controls.Add(Me.lblRLoads)
        Me.tbReverse.Controls.Add(Me.cmdRAdd)
        Me.tbReverse.Controls.Add(Me.lblRSpeed)
        Me.tbReverse.Controls.Add(Me.drpREnd)
        Me.tbReverse.Controls.Add(Me.lblREnd)
        Me.tbReverse.Controls.Add(Me.drpRSpeed)
        Me.tbReverse.Controls.Add(Me.drpRStart)
        Me.tbReverse.Controls.Add(Me.drpRLoads)
        Me.tbReverse.Controls.Add(Me.drpRStop)
        resources.ApplyResources(Me.tbReverse, "tbReverse")
        Me.tbReverse.Name = "tbReverse"
        Me.tbReverse.TabBackColorSelected = System.Drawing.Color.Lime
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdOFF)
        Me.GroupBox1.Controls.Add(Me.rdON)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rdOFF
        '
        resources.ApplyResources(Me.rdOFF, "rdOFF")
        Me.rdOFF.Name = "rdOFF"
        Me.rdOFF.TabStop = True
        Me.rdOFF.UseVisualStyleBackColor = True
        '
        'rdON
        '
        resources.ApplyResources(Me.rdON, "rdON")
        Me.rdON.Name = "rdON"
        Me.rdON.TabStop = True
        Me.rdON.UseVisualStyleBackColor = True
        '
        'lblMicsPerLoadInfo
        '
        Me.lblMicsPerLoadInfo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMicsPerLoadInfo, "lblMicsPerLoadInfo")
        Me.lblMicsPerLoadInfo.ForeColor = System.Drawing.Color.Black
        Me.lblMicsPerLoadInfo.Name = "lblMicsPerLoadInfo"
        '
        'C1SizerLight1
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        '
        'OmronDriverDesignerTC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblMicsPerLoadInfo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboPatternArchive)
        Me.Controls.Add(Me.lblPatternArchive)
        Me.Controls.Add(Me.TabLoadScreens)
        Me.Controls.Add(Me.C1CommandDock1)
        Me.Controls.Add(Me.SettingsTab)
        Me.Controls.Add(Me.PushPatternDropDown)
        Me.Controls.Add(Me.cboPatternsFolder)
        Me.Controls.Add(Me.lblHard)
        Me.Controls.Add(Me.lblEasy)
        Me.Controls.Add(Me.Level)
        Me.Controls.Add(Me.PushPatternName)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.pnReverseReadOnly)
        Me.Controls.Add(Me.pnForward)
        Me.MinimizeBox = False
        Me.Name = "OmronDriverDesignerTC"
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
        CType(Me.FpForward, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuGridForward.ResumeLayout(False)
        CType(Me.FpForward_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.TabLoadScreens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabLoadScreens.ResumeLayout(False)
        Me.tbForward.ResumeLayout(False)
        Me.tbForward.PerformLayout()
        Me.tbReverse.ResumeLayout(False)
        Me.tbReverse.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
