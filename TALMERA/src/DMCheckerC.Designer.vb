<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMCheckerC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DMCheckerC))
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.grd = New FarPoint.Win.Spread.FpSpread()
        Me.grd_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblStartAddress = New System.Windows.Forms.Label()
        Me.txtStartAddress = New System.Windows.Forms.TextBox()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.btnWrite = New System.Windows.Forms.Button()
        Me.txtWriteAddress = New System.Windows.Forms.TextBox()
        Me.lblWriteAddress = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.lblWriteValue = New System.Windows.Forms.Label()
        Me.lblMachineList = New System.Windows.Forms.Label()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.lblFooter = New System.Windows.Forms.Label()
        Me.btnReadHR = New System.Windows.Forms.Button()
        Me.txtHRAddress = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnWriteHR = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdOff = New System.Windows.Forms.RadioButton()
        Me.rdOn = New System.Windows.Forms.RadioButton()
        Me.txtReadValue = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'grd
        '
        resources.ApplyResources(Me.grd, "grd")
        Me.grd.BackColor = System.Drawing.SystemColors.Control
        Me.grd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.grd.Name = "grd"
        Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
        Me.grd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'grd_Sheet1
        '
        Me.grd_Sheet1.Reset()
        Me.grd_Sheet1.SheetName = "Sheet1"
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd_Sheet1.Columns.Get(0).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(1).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(2).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(3).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(4).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(5).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(6).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(7).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(8).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(9).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(10).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(11).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(12).CellType = TextCellType1
        Me.grd_Sheet1.Columns.Get(13).CellType = TextCellType1
        Me.grd_Sheet1.DefaultStyle.CellType = TextCellType2
        Me.grd_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.grd_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.grd_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.grd_Sheet1.DefaultStyle.Renderer = TextCellType2
        Me.grd_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.grd_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grd_Sheet1.RowHeader.Columns.Get(0).Width = 86.0!
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblStartAddress
        '
        resources.ApplyResources(Me.lblStartAddress, "lblStartAddress")
        Me.lblStartAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblStartAddress.Name = "lblStartAddress"
        '
        'txtStartAddress
        '
        resources.ApplyResources(Me.txtStartAddress, "txtStartAddress")
        Me.txtStartAddress.Name = "txtStartAddress"
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.Name = "btnRead"
        Me.btnRead.UseVisualStyleBackColor = False
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.btnWrite, "btnWrite")
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.UseVisualStyleBackColor = False
        '
        'txtWriteAddress
        '
        resources.ApplyResources(Me.txtWriteAddress, "txtWriteAddress")
        Me.txtWriteAddress.Name = "txtWriteAddress"
        '
        'lblWriteAddress
        '
        resources.ApplyResources(Me.lblWriteAddress, "lblWriteAddress")
        Me.lblWriteAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblWriteAddress.Name = "lblWriteAddress"
        '
        'txtValue
        '
        resources.ApplyResources(Me.txtValue, "txtValue")
        Me.txtValue.Name = "txtValue"
        '
        'lblWriteValue
        '
        resources.ApplyResources(Me.lblWriteValue, "lblWriteValue")
        Me.lblWriteValue.BackColor = System.Drawing.Color.Transparent
        Me.lblWriteValue.Name = "lblWriteValue"
        '
        'lblMachineList
        '
        Me.lblMachineList.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMachineList, "lblMachineList")
        Me.lblMachineList.Name = "lblMachineList"
        '
        'lblMachine
        '
        resources.ApplyResources(Me.lblMachine, "lblMachine")
        Me.lblMachine.BackColor = System.Drawing.Color.Transparent
        Me.lblMachine.Name = "lblMachine"
        '
        'lblFooter
        '
        Me.lblFooter.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblFooter, "lblFooter")
        Me.lblFooter.Name = "lblFooter"
        '
        'btnReadHR
        '
        Me.btnReadHR.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.btnReadHR, "btnReadHR")
        Me.btnReadHR.Name = "btnReadHR"
        Me.btnReadHR.UseVisualStyleBackColor = False
        '
        'txtHRAddress
        '
        resources.ApplyResources(Me.txtHRAddress, "txtHRAddress")
        Me.txtHRAddress.Name = "txtHRAddress"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'btnWriteHR
        '
        Me.btnWriteHR.BackColor = System.Drawing.Color.Gold
        resources.ApplyResources(Me.btnWriteHR, "btnWriteHR")
        Me.btnWriteHR.Name = "btnWriteHR"
        Me.btnWriteHR.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdOff)
        Me.GroupBox1.Controls.Add(Me.rdOn)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rdOff
        '
        resources.ApplyResources(Me.rdOff, "rdOff")
        Me.rdOff.Name = "rdOff"
        Me.rdOff.TabStop = True
        Me.rdOff.UseVisualStyleBackColor = True
        '
        'rdOn
        '
        resources.ApplyResources(Me.rdOn, "rdOn")
        Me.rdOn.Name = "rdOn"
        Me.rdOn.TabStop = True
        Me.rdOn.UseVisualStyleBackColor = True
        '
        'txtReadValue
        '
        resources.ApplyResources(Me.txtReadValue, "txtReadValue")
        Me.txtReadValue.Name = "txtReadValue"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'DMCheckerC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.txtReadValue)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnWriteHR)
        Me.Controls.Add(Me.btnReadHR)
        Me.Controls.Add(Me.txtHRAddress)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFooter)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.lblMachineList)
        Me.Controls.Add(Me.lblWriteValue)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.txtWriteAddress)
        Me.Controls.Add(Me.lblWriteAddress)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.txtStartAddress)
        Me.Controls.Add(Me.lblStartAddress)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "DMCheckerC"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblStartAddress As System.Windows.Forms.Label
    Friend WithEvents txtStartAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents txtWriteAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblWriteAddress As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblWriteValue As System.Windows.Forms.Label
    Friend WithEvents lblMachineList As System.Windows.Forms.Label
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents btnReadHR As System.Windows.Forms.Button
    Friend WithEvents txtHRAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnWriteHR As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdOff As System.Windows.Forms.RadioButton
    Friend WithEvents rdOn As System.Windows.Forms.RadioButton
    Friend WithEvents txtReadValue As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
