Partial Class GraphsCMicsPerLoad
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphsCMicsPerLoad))
        Me.FpLane_Sheet1.Rows.Get(5).Height = 8.0!
        Me.FpLane_Sheet1.Rows.Get(6).Height = 8.0!
        Me.FpLane_Sheet1.Rows.Get(7).Height = 8.0!
        Me.FpLane_Sheet1.Rows.Get(8).Height = 8.0!
        Me.FpLane_Sheet1.Rows.Get(9).Height = 8.0!
        Me.FpLane_Sheet1.Rows.Get(10).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(11).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(12).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(13).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(14).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(15).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(16).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(17).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(18).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(19).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(20).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(21).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(22).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(23).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(24).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(25).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(26).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(27).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(28).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(29).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(30).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(31).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(32).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(33).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(34).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(35).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(36).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(37).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(38).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(39).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(40).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(41).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(42).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(43).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(44).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(45).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(46).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(47).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(48).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(49).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(50).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(51).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(52).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(53).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(54).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(55).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(56).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(57).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(58).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(59).Height = 9.0!
        Me.FpLane_Sheet1.Rows.Get(60).Height = 5.0!
        Me.FpLane_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpLane_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.FpLane_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.FpLane_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.tbComposite.Controls.Add(Me.Label10)
        Me.tbComposite.Controls.Add(Me.Label9)
        Me.tbComposite.Controls.Add(Me.grdTrackZone)
        Me.tbComposite.Controls.Add(Me.grdArrowZone)
        Me.tbComposite.Controls.Add(Me.lblVTO)
        Me.tbComposite.Controls.Add(Me.Label28)
        Me.tbComposite.Controls.Add(Me.lblRTO)
        Me.tbComposite.Controls.Add(Me.Label29)
        Me.tbComposite.Controls.Add(Me.lblFTO)
        Me.tbComposite.Controls.Add(Me.Label30)
        Me.tbComposite.Controls.Add(Me.lblDistance)
        Me.tbComposite.Controls.Add(Me.lblOXB)
        Me.tbComposite.Controls.Add(Me.Label31)
        Me.tbComposite.Controls.Add(Me.Label32)
        Me.tbComposite.Controls.Add(Me.Chart)
        resources.ApplyResources(Me.tbComposite, "tbComposite")
        Me.tbComposite.Name = "tbComposite"
        Me.tbComposite.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbComposite.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'grdTrackZone
        '
        resources.ApplyResources(Me.grdTrackZone, "grdTrackZone")
        Me.grdTrackZone.BackColor = System.Drawing.Color.White
        Me.grdTrackZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdTrackZone.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdTrackZone.Name = "grdTrackZone"
        Me.grdTrackZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdTrackZone_Sheet1})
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
        Me.grdTrackZone_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!)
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
        '
        'grdArrowZone_Sheet1
        '
        Me.grdArrowZone_Sheet1.Reset()
        Me.grdArrowZone_Sheet1.SheetName = "Sheet1"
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
        Me.lblVTO.BackColor = System.Drawing.Color.White
        Me.lblVTO.ForeColor = System.Drawing.Color.Black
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
        Me.lblDistance.BackColor = System.Drawing.Color.White
        Me.lblDistance.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblDistance, "lblDistance")
        Me.lblDistance.Name = "lblDistance"
        '
        'lblOXB
        '
        Me.lblOXB.BackColor = System.Drawing.Color.White
        Me.lblOXB.ForeColor = System.Drawing.Color.Black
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
        'tb3D
        '
        Me.tb3D.Controls.Add(Me.BtnFront45)
        Me.tb3D.Controls.Add(Me.BtnFront0)
        Me.tb3D.Controls.Add(Me.BtnRight90)
        Me.tb3D.Controls.Add(Me.BtnRight45)
        Me.tb3D.Controls.Add(Me.BtnOverhead)
        Me.tb3D.Controls.Add(Me.BtnLeft45)
        Me.tb3D.Controls.Add(Me.BtnLeft90)
        Me.tb3D.Controls.Add(Me.Lane3D)
        resources.ApplyResources(Me.tb3D, "tb3D")
        Me.tb3D.Name = "tb3D"
        Me.tb3D.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tb3D.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        '
        'BtnFront45
        '
        resources.ApplyResources(Me.BtnFront45, "BtnFront45")
        Me.BtnFront45.Name = "BtnFront45"
        '
        'BtnFront0
        '
        resources.ApplyResources(Me.BtnFront0, "BtnFront0")
        Me.BtnFront0.Name = "BtnFront0"
        '
        'BtnRight90
        '
        resources.ApplyResources(Me.BtnRight90, "BtnRight90")
        Me.BtnRight90.Name = "BtnRight90"
        '
        'BtnRight45
        '
        resources.ApplyResources(Me.BtnRight45, "BtnRight45")
        Me.BtnRight45.Name = "BtnRight45"
        '
        'BtnOverhead
        '
        resources.ApplyResources(Me.BtnOverhead, "BtnOverhead")
        Me.BtnOverhead.Name = "BtnOverhead"
        '
        'BtnLeft45
        '
        resources.ApplyResources(Me.BtnLeft45, "BtnLeft45")
        Me.BtnLeft45.Name = "BtnLeft45"
        '
        'BtnLeft90
        '
        resources.ApplyResources(Me.BtnLeft90, "BtnLeft90")
        Me.BtnLeft90.Name = "BtnLeft90"
        '
        'Lane3D
        '
        Me.Lane3D.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Lane3D, "Lane3D")
        Me.Lane3D.Name = "Lane3D"
        Me.Lane3D.PropBag = resources.GetString("Lane3D.PropBag")
        '
        'GraphsCMicsPerLoad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.TALMERA.My.Resources.Resources.bck_patterns_white
        Me.Controls.Add(Me.C1DockingTab)
        Me.Controls.Add(Me.lblPattern)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mnuMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GraphsCMicsPerLoad"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        CType(Me.C1DockingTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab.ResumeLayout(False)
        Me.tbOverhead.ResumeLayout(False)
        Me.tbOverhead.PerformLayout()
        CType(Me.fpData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fpData_Sheet3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.FpLane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FpLane_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbComposite.ResumeLayout(False)
        CType(Me.grdTrackZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTrackZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdArrowZone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdArrowZone_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb3D.ResumeLayout(False)
        CType(Me.Lane3D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
