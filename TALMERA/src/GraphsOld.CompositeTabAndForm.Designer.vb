Partial Class GraphsOld
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphsOld))
        Me.TabPage2.Controls.Add(Me.lblDistance)
        Me.TabPage2.Controls.Add(Me.lblOXB)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label32)
        Me.TabPage2.Controls.Add(Me.Chart)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.grdTrackZone, "grdTrackZone")
        Me.grdTrackZone.BackColor = System.Drawing.Color.White
        Me.grdTrackZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdTrackZone.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdTrackZone.Name = "grdTrackZone"
        Me.grdTrackZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdTrackZone_Sheet1})
        Me.grdTrackZone.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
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
        Me.grdTrackZone_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(1).Label = "3L-7L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(1).Width = 122.0!
        Me.grdTrackZone_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(2).Label = "8L-12L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(2).Width = 112.0!
        Me.grdTrackZone_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(3).Label = "13L-17L:18L-18R"
        Me.grdTrackZone_Sheet1.Columns.Get(3).Width = 110.0!
        Me.grdTrackZone_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(4).Label = "18L-18R:17R-13R"
        Me.grdTrackZone_Sheet1.Columns.Get(4).Width = 114.0!
        Me.grdTrackZone_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(5).Label = "18L-18R:12R-8R"
        Me.grdTrackZone_Sheet1.Columns.Get(5).Width = 113.0!
        Me.grdTrackZone_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdTrackZone_Sheet1.Columns.Get(6).Label = "18L-18R:7R-3R"
        Me.grdTrackZone_Sheet1.Columns.Get(6).Width = 120.0!
        Me.grdTrackZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdTrackZone_Sheet1.DefaultStyle.Locked = False
        Me.grdTrackZone_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdTrackZone_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdTrackZone_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.grdTrackZone_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grdTrackZone_Sheet1.RowHeader.Visible = False
        Me.grdTrackZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'grdArrowZone
        '
        resources.ApplyResources(Me.grdArrowZone, "grdArrowZone")
        Me.grdArrowZone.BackColor = System.Drawing.Color.White
        Me.grdArrowZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdArrowZone.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdArrowZone.Name = "grdArrowZone"
        Me.grdArrowZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdArrowZone_Sheet1})
        Me.grdArrowZone.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdArrowZone_Sheet1.Reset()
        Me.grdArrowZone_Sheet1.SheetName = "Sheet1"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.grdArrowZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdArrowZone_Sheet1.ColumnCount = 9
        Me.grdArrowZone_Sheet1.RowCount = 2
        Me.grdArrowZone_Sheet1.Cells.Get(0, 0).Value = "ul Arrow"
        Me.grdArrowZone_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 0).Value = "Zone Ratio"
        Me.grdArrowZone_Sheet1.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Item"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "2-5L:16L-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "6-10L:16:-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "11-15L:16L-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "20-16R:15-11R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "20-16R:10-6R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "20-16R:5-2R"
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdArrowZone_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(0).Label = "Item"
        Me.grdArrowZone_Sheet1.Columns.Get(0).Width = 77.0!
        Me.grdArrowZone_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(1).Label = "2-5L:16L-20"
        Me.grdArrowZone_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(1).Width = 76.0!
        Me.grdArrowZone_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(2).Label = "6-10L:16:-20"
        Me.grdArrowZone_Sheet1.Columns.Get(2).Width = 77.0!
        Me.grdArrowZone_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(3).Label = "11-15L:16L-20"
        Me.grdArrowZone_Sheet1.Columns.Get(3).Width = 89.0!
        Me.grdArrowZone_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(4).Label = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.Columns.Get(4).Width = 89.0!
        Me.grdArrowZone_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(5).Label = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.Columns.Get(5).Width = 86.0!
        Me.grdArrowZone_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(6).Label = "20-16R:15-11R"
        Me.grdArrowZone_Sheet1.Columns.Get(6).Width = 95.0!
        Me.grdArrowZone_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(7).Label = "20-16R:10-6R"
        Me.grdArrowZone_Sheet1.Columns.Get(7).Width = 88.0!
        Me.grdArrowZone_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.grdArrowZone_Sheet1.Columns.Get(8).Label = "20-16R:5-2R"
        Me.grdArrowZone_Sheet1.Columns.Get(8).Width = 78.0!
        Me.grdArrowZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.DefaultStyle.Locked = False
        Me.grdArrowZone_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdArrowZone_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grdArrowZone_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.grdArrowZone_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grdArrowZone_Sheet1.RowHeader.Visible = False
        Me.grdArrowZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblVTO
        '
        Me.lblVTO.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblVTO.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblVTO, "lblVTO")
        Me.lblVTO.Name = "lblVTO"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'lblRTO
        '
        Me.lblRTO.BackColor = System.Drawing.Color.Lime
        Me.lblRTO.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblRTO, "lblRTO")
        Me.lblRTO.Name = "lblRTO"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'lblFTO
        '
        Me.lblFTO.BackColor = System.Drawing.Color.Red
        Me.lblFTO.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblFTO, "lblFTO")
        Me.lblFTO.Name = "lblFTO"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'lblDistance
        '
        Me.lblDistance.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDistance.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblDistance, "lblDistance")
        Me.lblDistance.Name = "lblDistance"
        '
        'lblOXB
        '
        Me.lblOXB.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOXB.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.lblOXB, "lblOXB")
        Me.lblOXB.Name = "lblOXB"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        '
        'Chart
        '
        Me.Chart.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Chart, "Chart")
        Me.Chart.Name = "Chart"
        Me.Chart.PropBag = resources.GetString("Chart.PropBag")
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'lblL202
        '
        Me.lblL202.BackColor = System.Drawing.Color.White
        Me.lblL202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblL202.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblL202, "lblL202")
        Me.lblL202.Name = "lblL202"
        '
        'lblL205
        '
        Me.lblL205.BackColor = System.Drawing.Color.White
        Me.lblL205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblL205.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblL205, "lblL205")
        Me.lblL205.Name = "lblL205"
        '
        'lblL2010
        '
        Me.lblL2010.BackColor = System.Drawing.Color.White
        Me.lblL2010.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblL2010.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblL2010, "lblL2010")
        Me.lblL2010.Name = "lblL2010"
        '
        'lblR202
        '
        Me.lblR202.BackColor = System.Drawing.Color.White
        Me.lblR202.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblR202.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblR202, "lblR202")
        Me.lblR202.Name = "lblR202"
        '
        'lblL2015
        '
        Me.lblL2015.BackColor = System.Drawing.Color.White
        Me.lblL2015.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblL2015.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblL2015, "lblL2015")
        Me.lblL2015.Name = "lblL2015"
        '
        'lblR205
        '
        Me.lblR205.BackColor = System.Drawing.Color.White
        Me.lblR205.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblR205.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblR205, "lblR205")
        Me.lblR205.Name = "lblR205"
        '
        'lblR2015
        '
        Me.lblR2015.BackColor = System.Drawing.Color.White
        Me.lblR2015.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblR2015.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblR2015, "lblR2015")
        Me.lblR2015.Name = "lblR2015"
        '
        'lblR2010
        '
        Me.lblR2010.BackColor = System.Drawing.Color.White
        Me.lblR2010.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblR2010.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblR2010, "lblR2010")
        Me.lblR2010.Name = "lblR2010"
        '
        'lblPattern
        '
        Me.lblPattern.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblPattern, "lblPattern")
        Me.lblPattern.ForeColor = System.Drawing.Color.Firebrick
        Me.lblPattern.Name = "lblPattern"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'mnuMain
        '
        resources.ApplyResources(Me.mnuMain, "mnuMain")
        Me.mnuMain.BackColor = System.Drawing.Color.Transparent
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuReport, Me.mnusep1, Me.mnuSep2})
        Me.mnuMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'menuReport
        '
        Me.menuReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.menuReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewPattern})
        resources.ApplyResources(Me.menuReport, "menuReport")
        Me.menuReport.Name = "menuReport"
        '
        'mnuNewPattern
        '
        Me.mnuNewPattern.Name = "mnuNewPattern"
        resources.ApplyResources(Me.mnuNewPattern, "mnuNewPattern")
        '
        'mnusep1
        '
        Me.mnusep1.Name = "mnusep1"
        resources.ApplyResources(Me.mnusep1, "mnusep1")
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        resources.ApplyResources(Me.mnuSep2, "mnuSep2")
        '
        'lblFormTitle
        '
        Me.lblFormTitle.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFormTitle, "lblFormTitle")
        Me.lblFormTitle.ForeColor = System.Drawing.Color.Black
        Me.lblFormTitle.Name = "lblFormTitle"
        '
        'SaveFile
        '
        resources.ApplyResources(Me.SaveFile, "SaveFile")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblR2010)
        Me.Panel2.Controls.Add(Me.lblR2015)
        Me.Panel2.Controls.Add(Me.lblR205)
        Me.Panel2.Controls.Add(Me.lblL2015)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.lblR202)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.lblL2010)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.lblL205)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.lblL202)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Graphs
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.bck_patterns_white
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblFormTitle)
        Me.Controls.Add(Me.lblPattern)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.mnuMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Graphs"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.fpData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.grdTrackZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrackZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdArrowZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdArrowZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
