<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductCalculator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductCalculator))
        Me.txtSolidCleanPerYearCase = New System.Windows.Forms.Label()
        Me.txtCothPerYearCase = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCleanPerYearCase = New System.Windows.Forms.Label()
        Me.txtCondPerYearCase = New System.Windows.Forms.Label()
        Me.txtSolidCleanPerMonthCase = New System.Windows.Forms.Label()
        Me.txtClothPerMonthCase = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtCondPerMonthCase = New System.Windows.Forms.Label()
        Me.txtCleanPerMonthCase = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCondPerYearContainer = New System.Windows.Forms.Label()
        Me.txtSolidCleanPerYearContainer = New System.Windows.Forms.Label()
        Me.txtCleanPerYearContainer = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCondPerMonthConatiner = New System.Windows.Forms.Label()
        Me.txtCleanPerMonthContainer = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSolidCleanPerMonthContainer = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblFormTitle = New System.Windows.Forms.Label()
        Me.cmdCalculate = New System.Windows.Forms.Button()
        Me.drpDilution = New System.Windows.Forms.ComboBox()
        Me.drpCleanings = New System.Windows.Forms.ComboBox()
        Me.drpConditionings = New System.Windows.Forms.ComboBox()
        Me.drpConditioner = New System.Windows.Forms.ComboBox()
        Me.drpLane = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboTablets = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCleanByCapPerYearCase = New System.Windows.Forms.Label()
        Me.txtCleanByCapPerMonthContainer = New System.Windows.Forms.Label()
        Me.txtCleanByCapPerYearContainer = New System.Windows.Forms.Label()
        Me.txtCleanByCapPerMonthCase = New System.Windows.Forms.Label()
        Me.lblByTheCap = New System.Windows.Forms.Label()
        Me.cboCaps = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSolidCleanPerYearCase
        '
        Me.txtSolidCleanPerYearCase.BackColor = System.Drawing.Color.White
        Me.txtSolidCleanPerYearCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtSolidCleanPerYearCase, "txtSolidCleanPerYearCase")
        Me.txtSolidCleanPerYearCase.Name = "txtSolidCleanPerYearCase"
        '
        'txtCothPerYearCase
        '
        Me.txtCothPerYearCase.BackColor = System.Drawing.Color.White
        Me.txtCothPerYearCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCothPerYearCase, "txtCothPerYearCase")
        Me.txtCothPerYearCase.Name = "txtCothPerYearCase"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'txtCleanPerYearCase
        '
        Me.txtCleanPerYearCase.BackColor = System.Drawing.Color.White
        Me.txtCleanPerYearCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanPerYearCase, "txtCleanPerYearCase")
        Me.txtCleanPerYearCase.Name = "txtCleanPerYearCase"
        '
        'txtCondPerYearCase
        '
        Me.txtCondPerYearCase.BackColor = System.Drawing.Color.White
        Me.txtCondPerYearCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCondPerYearCase, "txtCondPerYearCase")
        Me.txtCondPerYearCase.Name = "txtCondPerYearCase"
        '
        'txtSolidCleanPerMonthCase
        '
        Me.txtSolidCleanPerMonthCase.BackColor = System.Drawing.Color.White
        Me.txtSolidCleanPerMonthCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtSolidCleanPerMonthCase, "txtSolidCleanPerMonthCase")
        Me.txtSolidCleanPerMonthCase.Name = "txtSolidCleanPerMonthCase"
        '
        'txtClothPerMonthCase
        '
        Me.txtClothPerMonthCase.BackColor = System.Drawing.Color.White
        Me.txtClothPerMonthCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtClothPerMonthCase, "txtClothPerMonthCase")
        Me.txtClothPerMonthCase.Name = "txtClothPerMonthCase"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'txtCondPerMonthCase
        '
        Me.txtCondPerMonthCase.BackColor = System.Drawing.Color.White
        Me.txtCondPerMonthCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCondPerMonthCase, "txtCondPerMonthCase")
        Me.txtCondPerMonthCase.Name = "txtCondPerMonthCase"
        '
        'txtCleanPerMonthCase
        '
        Me.txtCleanPerMonthCase.BackColor = System.Drawing.Color.White
        Me.txtCleanPerMonthCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanPerMonthCase, "txtCleanPerMonthCase")
        Me.txtCleanPerMonthCase.Name = "txtCleanPerMonthCase"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label26.Name = "Label26"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'txtCondPerYearContainer
        '
        Me.txtCondPerYearContainer.BackColor = System.Drawing.Color.White
        Me.txtCondPerYearContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCondPerYearContainer, "txtCondPerYearContainer")
        Me.txtCondPerYearContainer.Name = "txtCondPerYearContainer"
        '
        'txtSolidCleanPerYearContainer
        '
        Me.txtSolidCleanPerYearContainer.BackColor = System.Drawing.Color.White
        Me.txtSolidCleanPerYearContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtSolidCleanPerYearContainer, "txtSolidCleanPerYearContainer")
        Me.txtSolidCleanPerYearContainer.Name = "txtSolidCleanPerYearContainer"
        '
        'txtCleanPerYearContainer
        '
        Me.txtCleanPerYearContainer.BackColor = System.Drawing.Color.White
        Me.txtCleanPerYearContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanPerYearContainer, "txtCleanPerYearContainer")
        Me.txtCleanPerYearContainer.Name = "txtCleanPerYearContainer"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.Label24.Name = "Label24"
        '
        'txtCondPerMonthConatiner
        '
        Me.txtCondPerMonthConatiner.BackColor = System.Drawing.Color.White
        Me.txtCondPerMonthConatiner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCondPerMonthConatiner, "txtCondPerMonthConatiner")
        Me.txtCondPerMonthConatiner.Name = "txtCondPerMonthConatiner"
        '
        'txtCleanPerMonthContainer
        '
        Me.txtCleanPerMonthContainer.BackColor = System.Drawing.Color.White
        Me.txtCleanPerMonthContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanPerMonthContainer, "txtCleanPerMonthContainer")
        Me.txtCleanPerMonthContainer.Name = "txtCleanPerMonthContainer"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'txtSolidCleanPerMonthContainer
        '
        Me.txtSolidCleanPerMonthContainer.BackColor = System.Drawing.Color.White
        Me.txtSolidCleanPerMonthContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtSolidCleanPerMonthContainer, "txtSolidCleanPerMonthContainer")
        Me.txtSolidCleanPerMonthContainer.Name = "txtSolidCleanPerMonthContainer"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label18.Name = "Label18"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Name = "Label12"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Name = "Label25"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Name = "Label13"
        '
        'lblFormTitle
        '
        resources.ApplyResources(Me.lblFormTitle, "lblFormTitle")
        Me.lblFormTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFormTitle.Name = "lblFormTitle"
        '
        'cmdCalculate
        '
        resources.ApplyResources(Me.cmdCalculate, "cmdCalculate")
        Me.cmdCalculate.Name = "cmdCalculate"
        '
        'drpDilution
        '
        Me.drpDilution.BackColor = System.Drawing.Color.White
        Me.drpDilution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpDilution, "drpDilution")
        Me.drpDilution.Name = "drpDilution"
        '
        'drpCleanings
        '
        Me.drpCleanings.BackColor = System.Drawing.Color.White
        Me.drpCleanings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpCleanings, "drpCleanings")
        Me.drpCleanings.Name = "drpCleanings"
        '
        'drpConditionings
        '
        Me.drpConditionings.BackColor = System.Drawing.Color.White
        Me.drpConditionings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpConditionings, "drpConditionings")
        Me.drpConditionings.Name = "drpConditionings"
        '
        'drpConditioner
        '
        Me.drpConditioner.BackColor = System.Drawing.Color.White
        Me.drpConditioner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpConditioner, "drpConditioner")
        Me.drpConditioner.Name = "drpConditioner"
        '
        'drpLane
        '
        Me.drpLane.BackColor = System.Drawing.Color.White
        Me.drpLane.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.drpLane, "drpLane")
        Me.drpLane.Name = "drpLane"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'cboTablets
        '
        Me.cboTablets.BackColor = System.Drawing.Color.White
        Me.cboTablets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboTablets, "cboTablets")
        Me.cboTablets.Name = "cboTablets"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'txtCleanByCapPerYearCase
        '
        Me.txtCleanByCapPerYearCase.BackColor = System.Drawing.Color.White
        Me.txtCleanByCapPerYearCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanByCapPerYearCase, "txtCleanByCapPerYearCase")
        Me.txtCleanByCapPerYearCase.Name = "txtCleanByCapPerYearCase"
        '
        'txtCleanByCapPerMonthContainer
        '
        Me.txtCleanByCapPerMonthContainer.BackColor = System.Drawing.Color.White
        Me.txtCleanByCapPerMonthContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanByCapPerMonthContainer, "txtCleanByCapPerMonthContainer")
        Me.txtCleanByCapPerMonthContainer.Name = "txtCleanByCapPerMonthContainer"
        '
        'txtCleanByCapPerYearContainer
        '
        Me.txtCleanByCapPerYearContainer.BackColor = System.Drawing.Color.White
        Me.txtCleanByCapPerYearContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanByCapPerYearContainer, "txtCleanByCapPerYearContainer")
        Me.txtCleanByCapPerYearContainer.Name = "txtCleanByCapPerYearContainer"
        '
        'txtCleanByCapPerMonthCase
        '
        Me.txtCleanByCapPerMonthCase.BackColor = System.Drawing.Color.White
        Me.txtCleanByCapPerMonthCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtCleanByCapPerMonthCase, "txtCleanByCapPerMonthCase")
        Me.txtCleanByCapPerMonthCase.Name = "txtCleanByCapPerMonthCase"
        '
        'lblByTheCap
        '
        Me.lblByTheCap.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.lblByTheCap, "lblByTheCap")
        Me.lblByTheCap.ForeColor = System.Drawing.Color.Black
        Me.lblByTheCap.Name = "lblByTheCap"
        '
        'cboCaps
        '
        Me.cboCaps.BackColor = System.Drawing.Color.White
        Me.cboCaps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboCaps, "cboCaps")
        Me.cboCaps.Name = "cboCaps"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.ForeColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'frmProductCalculator
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.bck_patterns_white
        Me.ControlBox = False
        Me.Controls.Add(Me.cboCaps)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtCleanByCapPerYearCase)
        Me.Controls.Add(Me.txtCleanByCapPerMonthContainer)
        Me.Controls.Add(Me.txtCleanByCapPerYearContainer)
        Me.Controls.Add(Me.txtCleanByCapPerMonthCase)
        Me.Controls.Add(Me.lblByTheCap)
        Me.Controls.Add(Me.txtSolidCleanPerYearCase)
        Me.Controls.Add(Me.txtSolidCleanPerMonthCase)
        Me.Controls.Add(Me.txtCothPerYearCase)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCleanPerYearCase)
        Me.Controls.Add(Me.txtClothPerMonthCase)
        Me.Controls.Add(Me.txtCondPerYearCase)
        Me.Controls.Add(Me.txtCondPerMonthConatiner)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtCondPerYearContainer)
        Me.Controls.Add(Me.txtCondPerMonthCase)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtCleanPerMonthCase)
        Me.Controls.Add(Me.txtCleanPerYearContainer)
        Me.Controls.Add(Me.txtCleanPerMonthContainer)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cboTablets)
        Me.Controls.Add(Me.txtSolidCleanPerYearContainer)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtSolidCleanPerMonthContainer)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblFormTitle)
        Me.Controls.Add(Me.cmdCalculate)
        Me.Controls.Add(Me.drpDilution)
        Me.Controls.Add(Me.drpCleanings)
        Me.Controls.Add(Me.drpConditionings)
        Me.Controls.Add(Me.drpConditioner)
        Me.Controls.Add(Me.drpLane)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductCalculator"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtCothPerYearCase As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtCleanPerYearCase As Label
    Friend WithEvents txtCondPerYearCase As Label
    Friend WithEvents txtClothPerMonthCase As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtCondPerMonthCase As Label
    Friend WithEvents txtCleanPerMonthCase As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtCondPerYearContainer As Label
    Friend WithEvents txtCleanPerYearContainer As Label
    Friend WithEvents txtCondPerMonthConatiner As Label
    Friend WithEvents txtCleanPerMonthContainer As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblFormTitle As Label
    Friend WithEvents cmdCalculate As Button
    Friend WithEvents drpDilution As ComboBox
    Friend WithEvents drpCleanings As ComboBox
    Friend WithEvents drpConditionings As ComboBox
    Friend WithEvents drpConditioner As ComboBox
    Friend WithEvents drpLane As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtSolidCleanPerYearCase As Label
    Friend WithEvents txtSolidCleanPerMonthCase As Label
    Friend WithEvents txtSolidCleanPerYearContainer As Label
    Friend WithEvents txtSolidCleanPerMonthContainer As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents cboTablets As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents txtCleanByCapPerYearCase As Label
    Friend WithEvents txtCleanByCapPerMonthContainer As Label
    Friend WithEvents txtCleanByCapPerYearContainer As Label
    Friend WithEvents txtCleanByCapPerMonthCase As Label
    Friend WithEvents lblByTheCap As Label
    Friend WithEvents cboCaps As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
End Class
