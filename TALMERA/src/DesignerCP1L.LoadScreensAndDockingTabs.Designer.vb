Partial Class DesignerCP1L
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesignerCP1L))
        Me.grdForwardReadOnly_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdForwardReadOnly_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.grdForwardReadOnly_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Start"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stop"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Loads"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Speed"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Crossed"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Start"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "End"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Feet"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "T.Oil"
        CType(Me.grdForwardReadOnly_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdForwardReadOnly_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdForwardReadOnly_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(0).Label = "Start"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(0).Width = 38.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(1).Label = "Stop"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(1).Width = 38.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(2).Label = "Loads"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(2).Width = 40.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(3).Label = "Speed"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(3).Width = 40.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(4).Label = "Crossed"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(4).Width = 52.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(5).Label = "Start"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(5).Width = 32.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(6).Label = "End"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(6).Width = 32.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(7).Label = "Feet"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(7).Width = 32.0!
        Me.grdForwardReadOnly_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial Unicode MS", 9.0!)
        Me.grdForwardReadOnly_Sheet1.Columns.Get(8).Label = "T.Oil"
        Me.grdForwardReadOnly_Sheet1.Columns.Get(8).Width = 40.0!
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.Locked = False
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdForwardReadOnly_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        CType(Me.grdForwardReadOnly_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.grdForwardReadOnly_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.RowHeader.Columns.Get(0).Width = 22.0!
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.Black
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.White
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdForwardReadOnly_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        CType(Me.grdForwardReadOnly_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.Black
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.White
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.Locked = False
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.grdForwardReadOnly_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.grdForwardReadOnly_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        Me.gbForward.BackColor = System.Drawing.Color.Transparent
        Me.gbForward.Controls.Add(Me.PushCmdFAdd)
        Me.gbForward.Controls.Add(Me.lblGridtext)
        Me.gbForward.Controls.Add(Me.FpForward)
        Me.gbForward.Controls.Add(Me.cmdFCancel)
        Me.gbForward.Controls.Add(Me.cmdFAdd)
        Me.gbForward.Controls.Add(Me.drpFEnd)
        Me.gbForward.Controls.Add(Me.drpFSpeed)
        Me.gbForward.Controls.Add(Me.drpFLoads)
        Me.gbForward.Controls.Add(Me.drpFStop)
        Me.gbForward.Controls.Add(Me.drpFStart)
        Me.gbForward.Controls.Add(Me.lblFEnd)
        Me.gbForward.Controls.Add(Me.lblFSpeed)
        Me.gbForward.Controls.Add(Me.lblFLoads)
        Me.gbForward.Controls.Add(Me.lblFStop)
        Me.gbForward.Controls.Add(Me.lblFStart)
        resources.ApplyResources(Me.gbForward, "gbForward")
        Me.gbForward.Name = "gbForward"
        Me.gbForward.TabStop = False
        Me.PushCmdFAdd.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.PushCmdFAdd, "PushCmdFAdd")
        Me.PushCmdFAdd.Name = "PushCmdFAdd"
        Me.PushCmdFAdd.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        resources.ApplyResources(Me.FpForward, "FpForward")
        Me.FpForward.BackColor = System.Drawing.Color.White
        Me.FpForward.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FpForward.ContextMenuStrip = Me.mnuGridForward
        Me.FpForward.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpForward.Name = "FpForward"
        Me.FpForward.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpForward_Sheet1})
        Me.FpForward.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpForward.SetActiveViewport(0, -1, -1)
        Me.mnuGridForward.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditRowToolStripMenuItem, Me.InsertRowToolStripMenuItem, Me.DeleteRowToolStripMenuItem, Me.DeleteRowsToTheEndToolStripMenuItem})
        Me.mnuGridForward.Name = "mnuGridForward"
        resources.ApplyResources(Me.mnuGridForward, "mnuGridForward")
        Me.EditRowToolStripMenuItem.Name = "EditRowToolStripMenuItem"
        resources.ApplyResources(Me.EditRowToolStripMenuItem, "EditRowToolStripMenuItem")
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        resources.ApplyResources(Me.InsertRowToolStripMenuItem, "InsertRowToolStripMenuItem")
        Me.DeleteRowToolStripMenuItem.Name = "DeleteRowToolStripMenuItem"
        resources.ApplyResources(Me.DeleteRowToolStripMenuItem, "DeleteRowToolStripMenuItem")
        Me.DeleteRowsToTheEndToolStripMenuItem.Name = "DeleteRowsToTheEndToolStripMenuItem"
        resources.ApplyResources(Me.DeleteRowsToTheEndToolStripMenuItem, "DeleteRowsToTheEndToolStripMenuItem")
        Me.FpForward_Sheet1.Reset()
        Me.FpForward_Sheet1.SheetName = "Sheet1"
        Me.FpForward_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpForward_Sheet1.ColumnCount = 9
        Me.FpForward_Sheet1.RowCount = 0
        Me.FpForward_Sheet1.ActiveColumnIndex = -1
        Me.FpForward_Sheet1.ActiveRowIndex = -1
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Start"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stop"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Loads"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Speed"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Crossed"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Start"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "End"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Feet"
        Me.FpForward_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "T.Oil"
        Me.FpForward_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FpForward_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.FpForward_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpForward_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpForward_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(0).Label = "Start"
        Me.FpForward_Sheet1.Columns.Get(0).Width = 38.0!
        Me.FpForward_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(1).Label = "Stop"
        Me.FpForward_Sheet1.Columns.Get(1).Width = 38.0!
        Me.FpForward_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(2).Label = "Loads"
        Me.FpForward_Sheet1.Columns.Get(2).Width = 40.0!
        Me.FpForward_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(3).Label = "Speed"
        Me.FpForward_Sheet1.Columns.Get(3).Width = 40.0!
        Me.FpForward_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(4).Label = "Crossed"
        Me.FpForward_Sheet1.Columns.Get(4).Width = 52.0!
        Me.FpForward_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(5).Label = "Start"
        Me.FpForward_Sheet1.Columns.Get(5).Width = 32.0!
        Me.FpForward_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(6).Label = "End"
        Me.FpForward_Sheet1.Columns.Get(6).Width = 32.0!
        Me.FpForward_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(7).Label = "Feet"
        Me.FpForward_Sheet1.Columns.Get(7).Width = 32.0!
        Me.FpForward_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpForward_Sheet1.Columns.Get(8).Label = "T.Oil"
        Me.FpForward_Sheet1.Columns.Get(8).Width = 40.0!
        Me.FpForward_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpForward_Sheet1.DefaultStyle.Locked = False
        Me.FpForward_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpForward_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        CType(Me.FpForward_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        Me.FpForward_Sheet1.RowHeader.Columns.Get(0).Width = 22.0!
        Me.FpForward_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpForward_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.FpForward_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpForward_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpForward_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        resources.ApplyResources(Me.cmdFCancel, "cmdFCancel")
        Me.cmdFCancel.Name = "cmdFCancel"
        resources.ApplyResources(Me.cmdFAdd, "cmdFAdd")
        Me.cmdFAdd.Name = "cmdFAdd"
        Me.drpFEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFEnd, "drpFEnd")
        Me.drpFEnd.Items.AddRange(New Object() {resources.GetString("drpFEnd.Items"), resources.GetString("drpFEnd.Items1"), resources.GetString("drpFEnd.Items2"), resources.GetString("drpFEnd.Items3"), resources.GetString("drpFEnd.Items4"), resources.GetString("drpFEnd.Items5"), resources.GetString("drpFEnd.Items6"), resources.GetString("drpFEnd.Items7"), resources.GetString("drpFEnd.Items8"), resources.GetString("drpFEnd.Items9"), resources.GetString("drpFEnd.Items10"), resources.GetString("drpFEnd.Items11"), resources.GetString("drpFEnd.Items12"), resources.GetString("drpFEnd.Items13"), resources.GetString("drpFEnd.Items14"), resources.GetString("drpFEnd.Items15"), resources.GetString("drpFEnd.Items16"), resources.GetString("drpFEnd.Items17"), resources.GetString("drpFEnd.Items18"), resources.GetString("drpFEnd.Items19"), resources.GetString("drpFEnd.Items20"), resources.GetString("drpFEnd.Items21"), resources.GetString("drpFEnd.Items22"), resources.GetString("drpFEnd.Items23"), resources.GetString("drpFEnd.Items24"), resources.GetString("drpFEnd.Items25"), resources.GetString("drpFEnd.Items26"), resources.GetString("drpFEnd.Items27"), resources.GetString("drpFEnd.Items28"), resources.GetString("drpFEnd.Items29"), resources.GetString("drpFEnd.Items30"), resources.GetString("drpFEnd.Items31"), resources.GetString("drpFEnd.Items32"), resources.GetString("drpFEnd.Items33"), resources.GetString("drpFEnd.Items34"), resources.GetString("drpFEnd.Items35"), resources.GetString("drpFEnd.Items36"), resources.GetString("drpFEnd.Items37"), resources.GetString("drpFEnd.Items38"), resources.GetString("drpFEnd.Items39"), resources.GetString("drpFEnd.Items40"), resources.GetString("drpFEnd.Items41"), resources.GetString("drpFEnd.Items42"), resources.GetString("drpFEnd.Items43"), resources.GetString("drpFEnd.Items44"), resources.GetString("drpFEnd.Items45"), resources.GetString("drpFEnd.Items46"), resources.GetString("drpFEnd.Items47"), resources.GetString("drpFEnd.Items48"), resources.GetString("drpFEnd.Items49"), resources.GetString("drpFEnd.Items50"), resources.GetString("drpFEnd.Items51"), resources.GetString("drpFEnd.Items52"), resources.GetString("drpFEnd.Items53"), resources.GetString("drpFEnd.Items54"), resources.GetString("drpFEnd.Items55"), resources.GetString("drpFEnd.Items56"), resources.GetString("drpFEnd.Items57"), resources.GetString("drpFEnd.Items58"), resources.GetString("drpFEnd.Items59")})
        Me.drpFEnd.Name = "drpFEnd"
        Me.drpFSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFSpeed, "drpFSpeed")
        Me.drpFSpeed.Items.AddRange(New Object() {resources.GetString("drpFSpeed.Items"), resources.GetString("drpFSpeed.Items1"), resources.GetString("drpFSpeed.Items2"), resources.GetString("drpFSpeed.Items3"), resources.GetString("drpFSpeed.Items4"), resources.GetString("drpFSpeed.Items5")})
        Me.drpFSpeed.Name = "drpFSpeed"
        Me.drpFLoads.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFLoads, "drpFLoads")
        Me.drpFLoads.Items.AddRange(New Object() {resources.GetString("drpFLoads.Items"), resources.GetString("drpFLoads.Items1"), resources.GetString("drpFLoads.Items2"), resources.GetString("drpFLoads.Items3"), resources.GetString("drpFLoads.Items4"), resources.GetString("drpFLoads.Items5"), resources.GetString("drpFLoads.Items6"), resources.GetString("drpFLoads.Items7"), resources.GetString("drpFLoads.Items8"), resources.GetString("drpFLoads.Items9"), resources.GetString("drpFLoads.Items10")})
        Me.drpFLoads.Name = "drpFLoads"
        Me.drpFStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFStart, "drpFStart")
        Me.drpFStart.Items.AddRange(New Object() {resources.GetString("drpFStart.Items"), resources.GetString("drpFStart.Items1"), resources.GetString("drpFStart.Items2"), resources.GetString("drpFStart.Items3"), resources.GetString("drpFStart.Items4"), resources.GetString("drpFStart.Items5"), resources.GetString("drpFStart.Items6"), resources.GetString("drpFStart.Items7"), resources.GetString("drpFStart.Items8"), resources.GetString("drpFStart.Items9"), resources.GetString("drpFStart.Items10"), resources.GetString("drpFStart.Items11"), resources.GetString("drpFStart.Items12"), resources.GetString("drpFStart.Items13"), resources.GetString("drpFStart.Items14"), resources.GetString("drpFStart.Items15"), resources.GetString("drpFStart.Items16"), resources.GetString("drpFStart.Items17"), resources.GetString("drpFStart.Items18"), resources.GetString("drpFStart.Items19"), resources.GetString("drpFStart.Items20"), resources.GetString("drpFStart.Items21"), resources.GetString("drpFStart.Items22"), resources.GetString("drpFStart.Items23"), resources.GetString("drpFStart.Items24"), resources.GetString("drpFStart.Items25"), resources.GetString("drpFStart.Items26"), resources.GetString("drpFStart.Items27"), resources.GetString("drpFStart.Items28"), resources.GetString("drpFStart.Items29"), resources.GetString("drpFStart.Items30"), resources.GetString("drpFStart.Items31"), resources.GetString("drpFStart.Items32"), resources.GetString("drpFStart.Items33")})
        Me.drpFStart.Name = "drpFStart"
        Me.lblFEnd.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFEnd, "lblFEnd")
        Me.lblFEnd.Name = "lblFEnd"
        Me.lblFSpeed.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFSpeed, "lblFSpeed")
        Me.lblFSpeed.Name = "lblFSpeed"
        Me.lblFLoads.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFLoads, "lblFLoads")
        Me.lblFLoads.Name = "lblFLoads"
        Me.lblFStop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFStop, "lblFStop")
        Me.lblFStop.Name = "lblFStop"
        Me.lblFStart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFStart, "lblFStart")
        Me.lblFStart.Name = "lblFStart"
        Me.drpFStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpFStop, "drpFStop")
        Me.drpFStop.Items.AddRange(New Object() {resources.GetString("drpFStop.Items"), resources.GetString("drpFStop.Items1"), resources.GetString("drpFStop.Items2"), resources.GetString("drpFStop.Items3"), resources.GetString("drpFStop.Items4"), resources.GetString("drpFStop.Items5"), resources.GetString("drpFStop.Items6"), resources.GetString("drpFStop.Items7"), resources.GetString("drpFStop.Items8"), resources.GetString("drpFStop.Items9"), resources.GetString("drpFStop.Items10"), resources.GetString("drpFStop.Items11"), resources.GetString("drpFStop.Items12"), resources.GetString("drpFStop.Items13"), resources.GetString("drpFStop.Items14"), resources.GetString("drpFStop.Items15"), resources.GetString("drpFStop.Items16"), resources.GetString("drpFStop.Items17"), resources.GetString("drpFStop.Items18"), resources.GetString("drpFStop.Items19"), resources.GetString("drpFStop.Items20"), resources.GetString("drpFStop.Items21"), resources.GetString("drpFStop.Items22"), resources.GetString("drpFStop.Items23"), resources.GetString("drpFStop.Items24"), resources.GetString("drpFStop.Items25"), resources.GetString("drpFStop.Items26"), resources.GetString("drpFStop.Items27"), resources.GetString("drpFStop.Items28"), resources.GetString("drpFStop.Items29"), resources.GetString("drpFStop.Items30"), resources.GetString("drpFStop.Items31"), resources.GetString("drpFStop.Items32"), resources.GetString("drpFStop.Items33"), resources.GetString("drpFStop.Items34"), resources.GetString("drpFStop.Items35"), resources.GetString("drpFStop.Items36")})
        Me.drpFStop.Name = "drpFStop"
        Me.gbReverse.BackColor = System.Drawing.Color.Transparent
        Me.gbReverse.Controls.Add(Me.lblGridtextR)
        Me.gbReverse.Controls.Add(Me.FpReverse)
        Me.gbReverse.Controls.Add(Me.cmdRCancel)
        Me.gbReverse.Controls.Add(Me.cmdRAdd)
        Me.gbReverse.Controls.Add(Me.drpREnd)
        Me.gbReverse.Controls.Add(Me.drpRSpeed)
        Me.gbReverse.Controls.Add(Me.drpRLoads)
        Me.gbReverse.Controls.Add(Me.drpRStop)
        Me.gbReverse.Controls.Add(Me.drpRStart)
        Me.gbReverse.Controls.Add(Me.lblREnd)
        Me.gbReverse.Controls.Add(Me.lblRSpeed)
        Me.gbReverse.Controls.Add(Me.lblRLoads)
        Me.gbReverse.Controls.Add(Me.lblRStop)
        Me.gbReverse.Controls.Add(Me.lblRStart)
        resources.ApplyResources(Me.gbReverse, "gbReverse")
        Me.gbReverse.Name = "gbReverse"
        Me.gbReverse.TabStop = False
        resources.ApplyResources(Me.lblGridtextR, "lblGridtextR")
        Me.lblGridtextR.Name = "lblGridtextR"
        resources.ApplyResources(Me.FpReverse, "FpReverse")
        Me.FpReverse.BackColor = System.Drawing.Color.White
        Me.FpReverse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FpReverse.ContextMenuStrip = Me.mnuGridReverse
        Me.FpReverse.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpReverse.Name = "FpReverse"
        Me.FpReverse.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.FpReverse_Sheet1})
        Me.FpReverse.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.FpReverse.SetActiveViewport(0, -1, -1)
        Me.mnuGridReverse.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditRowToolStripMenuItem1, Me.InsertRowToolStripMenuItem2, Me.DeleteRowToolStripMenuItem2, Me.DeleteRowsToTheEndToolStripMenuItem2})
        Me.mnuGridReverse.Name = "mnuGridReverse"
        resources.ApplyResources(Me.mnuGridReverse, "mnuGridReverse")
        Me.EditRowToolStripMenuItem1.Name = "EditRowToolStripMenuItem1"
        resources.ApplyResources(Me.EditRowToolStripMenuItem1, "EditRowToolStripMenuItem1")
        Me.InsertRowToolStripMenuItem2.Name = "InsertRowToolStripMenuItem2"
        resources.ApplyResources(Me.InsertRowToolStripMenuItem2, "InsertRowToolStripMenuItem2")
        Me.DeleteRowToolStripMenuItem2.Name = "DeleteRowToolStripMenuItem2"
        resources.ApplyResources(Me.DeleteRowToolStripMenuItem2, "DeleteRowToolStripMenuItem2")
        Me.DeleteRowsToTheEndToolStripMenuItem2.Name = "DeleteRowsToTheEndToolStripMenuItem2"
        resources.ApplyResources(Me.DeleteRowsToTheEndToolStripMenuItem2, "DeleteRowsToTheEndToolStripMenuItem2")
        Me.FpReverse_Sheet1.Reset()
        Me.FpReverse_Sheet1.SheetName = "Sheet1"
        Me.FpReverse_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.FpReverse_Sheet1.ColumnCount = 9
        Me.FpReverse_Sheet1.RowCount = 0
        Me.FpReverse_Sheet1.ActiveColumnIndex = -1
        Me.FpReverse_Sheet1.ActiveRowIndex = -1
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Start"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stop"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Loads"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Speed"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Crossed"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Start"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "End"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Feet"
        Me.FpReverse_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "T.Oil"
        Me.FpReverse_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.FpReverse_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpReverse_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpReverse_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(0).Label = "Start"
        Me.FpReverse_Sheet1.Columns.Get(0).Width = 38.0!
        Me.FpReverse_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(1).Label = "Stop"
        Me.FpReverse_Sheet1.Columns.Get(1).Width = 38.0!
        Me.FpReverse_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(2).Label = "Loads"
        Me.FpReverse_Sheet1.Columns.Get(2).Width = 40.0!
        Me.FpReverse_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(3).Label = "Speed"
        Me.FpReverse_Sheet1.Columns.Get(3).Width = 40.0!
        Me.FpReverse_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(4).Label = "Crossed"
        Me.FpReverse_Sheet1.Columns.Get(4).Width = 52.0!
        Me.FpReverse_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(5).Label = "Start"
        Me.FpReverse_Sheet1.Columns.Get(5).Width = 32.0!
        Me.FpReverse_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(6).Label = "End"
        Me.FpReverse_Sheet1.Columns.Get(6).Width = 32.0!
        Me.FpReverse_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(7).Label = "Feet"
        Me.FpReverse_Sheet1.Columns.Get(7).Width = 32.0!
        Me.FpReverse_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.FpReverse_Sheet1.Columns.Get(8).Label = "T.Oil"
        Me.FpReverse_Sheet1.Columns.Get(8).Width = 40.0!
        Me.FpReverse_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpReverse_Sheet1.DefaultStyle.Locked = False
        Me.FpReverse_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpReverse_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        CType(Me.FpReverse_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        Me.FpReverse_Sheet1.RowHeader.Columns.Get(0).Width = 22.0!
        Me.FpReverse_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.FpReverse_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.FpReverse_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.FpReverse_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.FpReverse_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        resources.ApplyResources(Me.cmdRCancel, "cmdRCancel")
        Me.cmdRCancel.Name = "cmdRCancel"
        resources.ApplyResources(Me.cmdRAdd, "cmdRAdd")
        Me.cmdRAdd.Name = "cmdRAdd"
        Me.drpREnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpREnd, "drpREnd")
        Me.drpREnd.Items.AddRange(New Object() {resources.GetString("drpREnd.Items"), resources.GetString("drpREnd.Items1"), resources.GetString("drpREnd.Items2"), resources.GetString("drpREnd.Items3"), resources.GetString("drpREnd.Items4"), resources.GetString("drpREnd.Items5"), resources.GetString("drpREnd.Items6"), resources.GetString("drpREnd.Items7"), resources.GetString("drpREnd.Items8"), resources.GetString("drpREnd.Items9"), resources.GetString("drpREnd.Items10"), resources.GetString("drpREnd.Items11"), resources.GetString("drpREnd.Items12"), resources.GetString("drpREnd.Items13"), resources.GetString("drpREnd.Items14"), resources.GetString("drpREnd.Items15"), resources.GetString("drpREnd.Items16"), resources.GetString("drpREnd.Items17"), resources.GetString("drpREnd.Items18"), resources.GetString("drpREnd.Items19"), resources.GetString("drpREnd.Items20"), resources.GetString("drpREnd.Items21"), resources.GetString("drpREnd.Items22"), resources.GetString("drpREnd.Items23"), resources.GetString("drpREnd.Items24"), resources.GetString("drpREnd.Items25"), resources.GetString("drpREnd.Items26"), resources.GetString("drpREnd.Items27"), resources.GetString("drpREnd.Items28"), resources.GetString("drpREnd.Items29"), resources.GetString("drpREnd.Items30"), resources.GetString("drpREnd.Items31"), resources.GetString("drpREnd.Items32"), resources.GetString("drpREnd.Items33"), resources.GetString("drpREnd.Items34"), resources.GetString("drpREnd.Items35"), resources.GetString("drpREnd.Items36"), resources.GetString("drpREnd.Items37"), resources.GetString("drpREnd.Items38"), resources.GetString("drpREnd.Items39"), resources.GetString("drpREnd.Items40"), resources.GetString("drpREnd.Items41"), resources.GetString("drpREnd.Items42"), resources.GetString("drpREnd.Items43"), resources.GetString("drpREnd.Items44"), resources.GetString("drpREnd.Items45"), resources.GetString("drpREnd.Items46"), resources.GetString("drpREnd.Items47"), resources.GetString("drpREnd.Items48"), resources.GetString("drpREnd.Items49"), resources.GetString("drpREnd.Items50"), resources.GetString("drpREnd.Items51"), resources.GetString("drpREnd.Items52"), resources.GetString("drpREnd.Items53"), resources.GetString("drpREnd.Items54"), resources.GetString("drpREnd.Items55"), resources.GetString("drpREnd.Items56"), resources.GetString("drpREnd.Items57"), resources.GetString("drpREnd.Items58"), resources.GetString("drpREnd.Items59"), resources.GetString("drpREnd.Items60")})
        Me.drpREnd.Name = "drpREnd"
        Me.drpRSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpRSpeed, "drpRSpeed")
        Me.drpRSpeed.Items.AddRange(New Object() {resources.GetString("drpRSpeed.Items"), resources.GetString("drpRSpeed.Items1"), resources.GetString("drpRSpeed.Items2"), resources.GetString("drpRSpeed.Items3"), resources.GetString("drpRSpeed.Items4"), resources.GetString("drpRSpeed.Items5")})
        Me.drpRSpeed.Name = "drpRSpeed"
        Help.SetShowHelp(Me.drpRSpeed, CBool(resources.GetObject("drpRSpeed.ShowHelp")))
        Me.drpRLoads.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpRLoads, "drpRLoads")
        Me.drpRLoads.Items.AddRange(New Object() {resources.GetString("drpRLoads.Items"), resources.GetString("drpRLoads.Items1"), resources.GetString("drpRLoads.Items2"), resources.GetString("drpRLoads.Items3"), resources.GetString("drpRLoads.Items4"), resources.GetString("drpRLoads.Items5"), resources.GetString("drpRLoads.Items6"), resources.GetString("drpRLoads.Items7"), resources.GetString("drpRLoads.Items8"), resources.GetString("drpRLoads.Items9"), resources.GetString("drpRLoads.Items10")})
        Me.drpRLoads.Name = "drpRLoads"
        Me.drpRStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpRStop, "drpRStop")
        Me.drpRStop.Items.AddRange(New Object() {resources.GetString("drpRStop.Items"), resources.GetString("drpRStop.Items1"), resources.GetString("drpRStop.Items2"), resources.GetString("drpRStop.Items3"), resources.GetString("drpRStop.Items4"), resources.GetString("drpRStop.Items5"), resources.GetString("drpRStop.Items6"), resources.GetString("drpRStop.Items7"), resources.GetString("drpRStop.Items8"), resources.GetString("drpRStop.Items9"), resources.GetString("drpRStop.Items10"), resources.GetString("drpRStop.Items11"), resources.GetString("drpRStop.Items12"), resources.GetString("drpRStop.Items13"), resources.GetString("drpRStop.Items14"), resources.GetString("drpRStop.Items15"), resources.GetString("drpRStop.Items16"), resources.GetString("drpRStop.Items17"), resources.GetString("drpRStop.Items18"), resources.GetString("drpRStop.Items19"), resources.GetString("drpRStop.Items20"), resources.GetString("drpRStop.Items21"), resources.GetString("drpRStop.Items22"), resources.GetString("drpRStop.Items23"), resources.GetString("drpRStop.Items24"), resources.GetString("drpRStop.Items25"), resources.GetString("drpRStop.Items26"), resources.GetString("drpRStop.Items27"), resources.GetString("drpRStop.Items28"), resources.GetString("drpRStop.Items29"), resources.GetString("drpRStop.Items30"), resources.GetString("drpRStop.Items31"), resources.GetString("drpRStop.Items32"), resources.GetString("drpRStop.Items33"), resources.GetString("drpRStop.Items34"), resources.GetString("drpRStop.Items35"), resources.GetString("drpRStop.Items36")})
        Me.drpRStop.Name = "drpRStop"
        Me.drpRStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpRStart, "drpRStart")
        Me.drpRStart.Items.AddRange(New Object() {resources.GetString("drpRStart.Items"), resources.GetString("drpRStart.Items1"), resources.GetString("drpRStart.Items2"), resources.GetString("drpRStart.Items3"), resources.GetString("drpRStart.Items4"), resources.GetString("drpRStart.Items5"), resources.GetString("drpRStart.Items6"), resources.GetString("drpRStart.Items7"), resources.GetString("drpRStart.Items8"), resources.GetString("drpRStart.Items9"), resources.GetString("drpRStart.Items10"), resources.GetString("drpRStart.Items11"), resources.GetString("drpRStart.Items12"), resources.GetString("drpRStart.Items13"), resources.GetString("drpRStart.Items14"), resources.GetString("drpRStart.Items15"), resources.GetString("drpRStart.Items16"), resources.GetString("drpRStart.Items17"), resources.GetString("drpRStart.Items18"), resources.GetString("drpRStart.Items19"), resources.GetString("drpRStart.Items20"), resources.GetString("drpRStart.Items21"), resources.GetString("drpRStart.Items22"), resources.GetString("drpRStart.Items23"), resources.GetString("drpRStart.Items24"), resources.GetString("drpRStart.Items25"), resources.GetString("drpRStart.Items26"), resources.GetString("drpRStart.Items27"), resources.GetString("drpRStart.Items28"), resources.GetString("drpRStart.Items29"), resources.GetString("drpRStart.Items30"), resources.GetString("drpRStart.Items31"), resources.GetString("drpRStart.Items32"), resources.GetString("drpRStart.Items33")})
        Me.drpRStart.Name = "drpRStart"
        Me.lblREnd.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblREnd, "lblREnd")
        Me.lblREnd.Name = "lblREnd"
        Me.lblRSpeed.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRSpeed, "lblRSpeed")
        Me.lblRSpeed.Name = "lblRSpeed"
        Me.lblRLoads.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRLoads, "lblRLoads")
        Me.lblRLoads.Name = "lblRLoads"
        Me.lblRStop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRStop, "lblRStop")
        Me.lblRStop.Name = "lblRStop"
        Me.lblRStart.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblRStart, "lblRStart")
        Me.lblRStart.Name = "lblRStart"
        Me.PushPatternName.FaceColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.PushPatternName, "PushPatternName")
        Me.PushPatternName.Name = "PushPatternName"
        Me.PushPatternName.Text3D = New NineRays.Windows.Forms.Magnetic.Text3D(True, True, System.Drawing.Color.DarkGray, System.Drawing.Color.White)
        Me.Timer1.Interval = 1000
        resources.ApplyResources(Me.Help, "Help")
        Me.C1DockingTab.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.C1DockingTab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.C1DockingTab.Controls.Add(Me.tbOilTotals)
        Me.C1DockingTab.Controls.Add(Me.tbRatios)
        Me.C1DockingTab.Controls.Add(Me.tbCompositeGraph)
        Me.C1DockingTab.Controls.Add(Me.tbNotes)
        resources.ApplyResources(Me.C1DockingTab, "C1DockingTab")
        Me.C1DockingTab.Name = "C1DockingTab"
        Me.C1DockingTab.ShowCaption = True
        Help.SetShowHelp(Me.C1DockingTab, CBool(resources.GetObject("C1DockingTab.ShowHelp")))
        Me.C1DockingTab.TabAreaBackColor = System.Drawing.Color.DarkOrange
        Me.C1DockingTab.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FillToEnd
        Me.C1DockingTab.TabsSpacing = 5
        Me.C1DockingTab.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2003
        Me.tbOilTotals.CaptionVisible = True
        Me.tbOilTotals.Controls.Add(Me.Panel1)
        Me.tbOilTotals.Controls.Add(Me.Label32)
        Me.tbOilTotals.Controls.Add(Me.Label45)
        Me.tbOilTotals.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.tbOilTotals, "tbOilTotals")
        Me.tbOilTotals.Name = "tbOilTotals"
        Help.SetShowHelp(Me.tbOilTotals, CBool(resources.GetObject("tbOilTotals.ShowHelp")))
        Me.tbOilTotals.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbOilTotals.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblOVT)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.lblOVF)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.lblOVR)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        Help.SetShowHelp(Me.Panel1, CBool(resources.GetObject("Panel1.ShowHelp")))
        Me.lblOVT.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOVT, "lblOVT")
        Me.lblOVT.ForeColor = System.Drawing.Color.Red
        Me.lblOVT.Name = "lblOVT"
        Help.SetShowHelp(Me.lblOVT, CBool(resources.GetObject("lblOVT.ShowHelp")))
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Name = "Label39"
        Help.SetShowHelp(Me.Label39, CBool(resources.GetObject("Label39.ShowHelp")))
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Name = "Label34"
        Help.SetShowHelp(Me.Label34, CBool(resources.GetObject("Label34.ShowHelp")))
        Me.lblOVF.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOVF, "lblOVF")
        Me.lblOVF.ForeColor = System.Drawing.Color.Red
        Me.lblOVF.Name = "lblOVF"
        Help.SetShowHelp(Me.lblOVF, CBool(resources.GetObject("lblOVF.ShowHelp")))
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Name = "Label37"
        Help.SetShowHelp(Me.Label37, CBool(resources.GetObject("Label37.ShowHelp")))
        Me.lblOVR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOVR, "lblOVR")
        Me.lblOVR.ForeColor = System.Drawing.Color.Red
        Me.lblOVR.Name = "lblOVR"
        Help.SetShowHelp(Me.lblOVR, CBool(resources.GetObject("lblOVR.ShowHelp")))
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Help.SetShowHelp(Me.Label32, CBool(resources.GetObject("Label32.ShowHelp")))
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Help.SetShowHelp(Me.Label45, CBool(resources.GetObject("Label45.ShowHelp")))
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.lblBCF)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Controls.Add(Me.lblBCT)
        Me.Panel2.Controls.Add(Me.lblBCR)
        Me.Panel2.Controls.Add(Me.Label40)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Help.SetShowHelp(Me.Panel2, CBool(resources.GetObject("Panel2.ShowHelp")))
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        Help.SetShowHelp(Me.Label1, CBool(resources.GetObject("Label1.ShowHelp")))
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Name = "Label44"
        Help.SetShowHelp(Me.Label44, CBool(resources.GetObject("Label44.ShowHelp")))
        Me.lblBCF.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBCF, "lblBCF")
        Me.lblBCF.ForeColor = System.Drawing.Color.Red
        Me.lblBCF.Name = "lblBCF"
        Help.SetShowHelp(Me.lblBCF, CBool(resources.GetObject("lblBCF.ShowHelp")))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Help.SetShowHelp(Me.Label42, CBool(resources.GetObject("Label42.ShowHelp")))
        Me.lblBCT.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBCT, "lblBCT")
        Me.lblBCT.ForeColor = System.Drawing.Color.Red
        Me.lblBCT.Name = "lblBCT"
        Help.SetShowHelp(Me.lblBCT, CBool(resources.GetObject("lblBCT.ShowHelp")))
        Me.lblBCR.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBCR, "lblBCR")
        Me.lblBCR.ForeColor = System.Drawing.Color.Red
        Me.lblBCR.Name = "lblBCR"
        Help.SetShowHelp(Me.lblBCR, CBool(resources.GetObject("lblBCR.ShowHelp")))
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Name = "Label40"
        Help.SetShowHelp(Me.Label40, CBool(resources.GetObject("Label40.ShowHelp")))
        Me.tbRatios.CaptionVisible = True
        Me.tbRatios.Controls.Add(Me.lblTrack)
        Me.tbRatios.Controls.Add(Me.grdArrowZone)
        Me.tbRatios.Controls.Add(Me.lblArrow)
        Me.tbRatios.Controls.Add(Me.grdTrackZone)
        resources.ApplyResources(Me.tbRatios, "tbRatios")
        Me.tbRatios.Name = "tbRatios"
        Help.SetShowHelp(Me.tbRatios, CBool(resources.GetObject("tbRatios.ShowHelp")))
        Me.tbRatios.TabBackColor = System.Drawing.Color.SkyBlue
        Me.tbRatios.TabBackColorSelected = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.lblTrack, "lblTrack")
        Me.lblTrack.Name = "lblTrack"
        Help.SetShowHelp(Me.lblTrack, CBool(resources.GetObject("lblTrack.ShowHelp")))
        resources.ApplyResources(Me.grdArrowZone, "grdArrowZone")
        Me.grdArrowZone.BackColor = System.Drawing.Color.White
        Me.grdArrowZone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.grdArrowZone.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdArrowZone.Name = "grdArrowZone"
        Me.grdArrowZone.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grdArrowZone_Sheet1})
        Help.SetShowHelp(Me.grdArrowZone, CBool(resources.GetObject("grdArrowZone.ShowHelp")))
        Me.grdArrowZone.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grdArrowZone_Sheet1.Reset()
        Me.grdArrowZone_Sheet1.SheetName = "Sheet1"
        Me.grdArrowZone_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grdArrowZone_Sheet1.ColumnCount = 9
        Me.grdArrowZone_Sheet1.RowCount = 2
        Me.grdArrowZone_Sheet1.Cells.Get(0, 0).Value = "ul Arrow"
        Me.grdArrowZone_Sheet1.Cells.Get(1, 0).Value = "Zone Ratio"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Item"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "2-5L:16L-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "6-10L:16:-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "11-15L:16L-20"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "20-16R:15-11R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "20-16R:10-6R"
        Me.grdArrowZone_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "20-16R:5-2R"
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grdArrowZone_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.grdArrowZone_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(0).Label = "Item"
        Me.grdArrowZone_Sheet1.Columns.Get(0).Width = 77.0!
        Me.grdArrowZone_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(1).Label = "2-5L:16L-20"
        Me.grdArrowZone_Sheet1.Columns.Get(1).Width = 76.0!
        Me.grdArrowZone_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(2).Label = "6-10L:16:-20"
        Me.grdArrowZone_Sheet1.Columns.Get(2).Width = 77.0!
        Me.grdArrowZone_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(3).Label = "11-15L:16L-20"
        Me.grdArrowZone_Sheet1.Columns.Get(3).Width = 89.0!
        Me.grdArrowZone_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(4).Label = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.Columns.Get(4).Width = 89.0!
        Me.grdArrowZone_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(5).Label = "16L-20:20-16R"
        Me.grdArrowZone_Sheet1.Columns.Get(5).Width = 86.0!
        Me.grdArrowZone_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(6).Label = "20-16R:15-11R"
        Me.grdArrowZone_Sheet1.Columns.Get(6).Width = 95.0!
        Me.grdArrowZone_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial Unicode MS", 8.25!)
        Me.grdArrowZone_Sheet1.Columns.Get(7).Label = "20-16R:10-6R"

    End Sub

End Class
