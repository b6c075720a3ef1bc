<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMCheckerT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DMCheckerT))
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
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.lblMachineList = New System.Windows.Forms.Label()
        Me.lblFooter = New System.Windows.Forms.Label()
        Me.txtReadValue = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.grd.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.grd.Name = "grd"
        Me.grd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.grd_Sheet1})
        Me.grd.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'grd_Sheet1
        '
        Me.grd_Sheet1.Reset()
        Me.grd_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.grd_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.grd_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.grd_Sheet1.RowHeader.Columns.Get(0).Width = 86.0!
        '  Tell the sheet to use A1 reference style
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
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.Name = "btnRead"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnWrite
        '
        resources.ApplyResources(Me.btnWrite, "btnWrite")
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.UseVisualStyleBackColor = True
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
        'lblMachine
        '
        resources.ApplyResources(Me.lblMachine, "lblMachine")
        Me.lblMachine.BackColor = System.Drawing.Color.Transparent
        Me.lblMachine.Name = "lblMachine"
        '
        'lblMachineList
        '
        Me.lblMachineList.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblMachineList, "lblMachineList")
        Me.lblMachineList.Name = "lblMachineList"
        '
        'lblFooter
        '
        Me.lblFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.lblFooter, "lblFooter")
        Me.lblFooter.Name = "lblFooter"
        '
        'txtReadValue
        '
        resources.ApplyResources(Me.txtReadValue, "txtReadValue")
        Me.txtReadValue.Name = "txtReadValue"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'DMCheckerT
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackOrange2
        Me.ControlBox = False
        Me.Controls.Add(Me.txtReadValue)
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
        Me.Name = "DMCheckerT"
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As Label
    Friend WithEvents grd As FarPoint.Win.Spread.FpSpread
    Friend WithEvents grd_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblStartAddress As Label
    Friend WithEvents txtStartAddress As TextBox
    Friend WithEvents btnRead As Button
    Friend WithEvents btnWrite As Button
    Friend WithEvents txtWriteAddress As TextBox
    Friend WithEvents lblWriteAddress As Label
    Friend WithEvents txtValue As TextBox
    Friend WithEvents lblWriteValue As Label
    Friend WithEvents lblMachine As Label
    Friend WithEvents lblMachineList As Label
    Friend WithEvents lblFooter As Label
    Friend WithEvents txtReadValue As TextBox
    Friend WithEvents Label1 As Label
End Class
