<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoPS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoPS))
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.cmdRead = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboWeekdays = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.grd = New FarPoint.Win.Spread.FpSpread()
        Me.grd_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.cboProgram = New System.Windows.Forms.ComboBox()
        Me.cboStart = New System.Windows.Forms.ComboBox()
        Me.cboEnd = New System.Windows.Forms.ComboBox()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.lblStartLAne = New System.Windows.Forms.Label()
        Me.lblEndLane = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblTimeText = New System.Windows.Forms.Label()
        Me.lblDay = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblEdit = New System.Windows.Forms.Label()
        Me.lblRead = New System.Windows.Forms.Label()
        Me.lblSelectRow = New System.Windows.Forms.Label()
        Me.lblLanes = New System.Windows.Forms.Label()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Name = "Label53"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Name = "Label15"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'cmdSend
        '
        resources.ApplyResources(Me.cmdSend, "cmdSend")
        Me.cmdSend.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdSend.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.cmdSend.Name = "cmdSend"
        '
        'cmdRead
        '
        resources.ApplyResources(Me.cmdRead, "cmdRead")
        Me.cmdRead.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.cmdRead.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(29, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(112, Byte), Integer))
        Me.cmdRead.Name = "cmdRead"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cboWeekdays
        '
        Me.cboWeekdays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboWeekdays, "cboWeekdays")
        Me.cboWeekdays.Name = "cboWeekdays"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.White
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        '
        'grd
        '
        resources.ApplyResources(Me.grd, "grd")
        Me.grd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grd.Name = "grd"
        Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
        Me.grd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'grd_Sheet1
        '
        Me.grd_Sheet1.Reset()
        Me.grd_Sheet1.SheetName = "Sheet1"
        '
        'Formulas
        '
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd_Sheet1.ColumnCount = 4
        Me.grd_Sheet1.RowCount = 6
        Me.grd_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Time"
        Me.grd_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Program"
        Me.grd_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Start Lane"
        Me.grd_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "End Lane"
        Me.grd_Sheet1.Columns.Get(1).Label = "Program"
        Me.grd_Sheet1.Columns.Get(1).Width = 80.0!
        Me.grd_Sheet1.Columns.Get(2).Label = "Start Lane"
        Me.grd_Sheet1.Columns.Get(2).Width = 100.0!
        Me.grd_Sheet1.Columns.Get(3).Label = "End Lane"
        Me.grd_Sheet1.Columns.Get(3).Width = 100.0!
        Me.grd_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.grd_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Arial Unicode MS", 12.0!)
        Me.grd_Sheet1.DefaultStyle.Locked = False
        Me.grd_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grd_Sheet1.GrayAreaBackColor = System.Drawing.Color.White
        Me.grd_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.grd_Sheet1.RowHeader.Visible = False
        CType(Me.grd_Sheet1.Rows.Default, FarPoint.Win.Spread.Row).Height = 30.0!
        Me.grd_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.grd_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        '
        'Columns
        '
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'cboProgram
        '
        Me.cboProgram.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProgram.FormattingEnabled = True
        resources.ApplyResources(Me.cboProgram, "cboProgram")
        Me.cboProgram.Name = "cboProgram"
        '
        'cboStart
        '
        Me.cboStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStart.FormattingEnabled = True
        resources.ApplyResources(Me.cboStart, "cboStart")
        Me.cboStart.Name = "cboStart"
        '
        'cboEnd
        '
        Me.cboEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnd.FormattingEnabled = True
        resources.ApplyResources(Me.cboEnd, "cboEnd")
        Me.cboEnd.Name = "cboEnd"
        '
        'lblProgram
        '
        Me.lblProgram.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblProgram, "lblProgram")
        Me.lblProgram.Name = "lblProgram"
        '
        'lblStartLAne
        '
        Me.lblStartLAne.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblStartLAne, "lblStartLAne")
        Me.lblStartLAne.Name = "lblStartLAne"
        '
        'lblEndLane
        '
        Me.lblEndLane.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblEndLane, "lblEndLane")
        Me.lblEndLane.Name = "lblEndLane"
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.White
        Me.lblTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.Name = "lblTime"
        '
        'lblTimeText
        '
        Me.lblTimeText.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblTimeText, "lblTimeText")
        Me.lblTimeText.Name = "lblTimeText"
        '
        'lblDay
        '
        Me.lblDay.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblDay, "lblDay")
        Me.lblDay.Name = "lblDay"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblEdit)
        Me.Panel1.Controls.Add(Me.cboEnd)
        Me.Panel1.Controls.Add(Me.cboProgram)
        Me.Panel1.Controls.Add(Me.lblTimeText)
        Me.Panel1.Controls.Add(Me.lblProgram)
        Me.Panel1.Controls.Add(Me.lblTime)
        Me.Panel1.Controls.Add(Me.lblEndLane)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblEdit
        '
        Me.lblEdit.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblEdit, "lblEdit")
        Me.lblEdit.Name = "lblEdit"
        '
        'lblRead
        '
        Me.lblRead.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblRead, "lblRead")
        Me.lblRead.Name = "lblRead"
        '
        'lblSelectRow
        '
        Me.lblSelectRow.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblSelectRow, "lblSelectRow")
        Me.lblSelectRow.Name = "lblSelectRow"
        '
        'lblLanes
        '
        resources.ApplyResources(Me.lblLanes, "lblLanes")
        Me.lblLanes.BackColor = System.Drawing.Color.Transparent
        Me.lblLanes.Name = "lblLanes"
        '
        'frmAutoPS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.bck_patterns_white
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLanes)
        Me.Controls.Add(Me.lblSelectRow)
        Me.Controls.Add(Me.lblRead)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblDay)
        Me.Controls.Add(Me.lblStartLAne)
        Me.Controls.Add(Me.cboStart)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboWeekdays)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.cmdRead)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label12)
        Me.Name = "frmAutoPS"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents cmdRead As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboWeekdays As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents cboProgram As System.Windows.Forms.ComboBox
    Friend WithEvents cboStart As System.Windows.Forms.ComboBox
    Friend WithEvents cboEnd As System.Windows.Forms.ComboBox
    Friend WithEvents lblProgram As System.Windows.Forms.Label
    Friend WithEvents lblStartLAne As System.Windows.Forms.Label
    Friend WithEvents lblEndLane As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblTimeText As System.Windows.Forms.Label
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblEdit As System.Windows.Forms.Label
    Friend WithEvents lblRead As System.Windows.Forms.Label
    Friend WithEvents lblSelectRow As System.Windows.Forms.Label
    Friend WithEvents lblLanes As System.Windows.Forms.Label

End Class
