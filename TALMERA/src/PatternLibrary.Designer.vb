<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatternLibrary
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatternLibrary))
        Me.CatList = New System.Windows.Forms.ListBox()
        Me.PatList = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblForwardDistance = New System.Windows.Forms.Label()
        Me.lblForwardOil = New System.Windows.Forms.Label()
        Me.lblOilPerBoard = New System.Windows.Forms.Label()
        Me.lblReverseDistance = New System.Windows.Forms.Label()
        Me.lblReverseOil = New System.Windows.Forms.Label()
        Me.lblTotalOil = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.btnDownloadTxtFile = New System.Windows.Forms.Button()
        Me.btnDownloadPDF = New System.Windows.Forms.Button()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.C1SizerLight1 = New C1.Win.C1Sizer.C1SizerLight(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblTotalOilValue = New System.Windows.Forms.Label()
        Me.lblReverseOilValue = New System.Windows.Forms.Label()
        Me.lblReverseDistanceValue = New System.Windows.Forms.Label()
        Me.lblOilPerBoardValue = New System.Windows.Forms.Label()
        Me.lblForwardOilValue = New System.Windows.Forms.Label()
        Me.lblForwardDistanceValue = New System.Windows.Forms.Label()
        Me.lblRatioValue = New System.Windows.Forms.Label()
        Me.lblRatio = New System.Windows.Forms.Label()
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CatList
        '
        Me.CatList.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.CatList, "CatList")
        Me.CatList.FormattingEnabled = True
        Me.CatList.Name = "CatList"
        '
        'PatList
        '
        Me.PatList.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.PatList, "PatList")
        Me.PatList.FormattingEnabled = True
        Me.PatList.Name = "PatList"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblName
        '
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblForwardDistance
        '
        Me.lblForwardDistance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblForwardDistance, "lblForwardDistance")
        Me.lblForwardDistance.Name = "lblForwardDistance"
        '
        'lblForwardOil
        '
        Me.lblForwardOil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblForwardOil, "lblForwardOil")
        Me.lblForwardOil.Name = "lblForwardOil"
        '
        'lblOilPerBoard
        '
        Me.lblOilPerBoard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblOilPerBoard, "lblOilPerBoard")
        Me.lblOilPerBoard.Name = "lblOilPerBoard"
        '
        'lblReverseDistance
        '
        Me.lblReverseDistance.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblReverseDistance, "lblReverseDistance")
        Me.lblReverseDistance.Name = "lblReverseDistance"
        '
        'lblReverseOil
        '
        Me.lblReverseOil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblReverseOil, "lblReverseOil")
        Me.lblReverseOil.Name = "lblReverseOil"
        '
        'lblTotalOil
        '
        Me.lblTotalOil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTotalOil, "lblTotalOil")
        Me.lblTotalOil.Name = "lblTotalOil"
        '
        'lblNotes
        '
        Me.lblNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.Name = "lblNotes"
        '
        'btnDownloadTxtFile
        '
        resources.ApplyResources(Me.btnDownloadTxtFile, "btnDownloadTxtFile")
        Me.btnDownloadTxtFile.Name = "btnDownloadTxtFile"
        Me.btnDownloadTxtFile.UseVisualStyleBackColor = True
        '
        'btnDownloadPDF
        '
        resources.ApplyResources(Me.btnDownloadPDF, "btnDownloadPDF")
        Me.btnDownloadPDF.Name = "btnDownloadPDF"
        Me.btnDownloadPDF.UseVisualStyleBackColor = True
        '
        'PBar
        '
        resources.ApplyResources(Me.PBar, "PBar")
        Me.PBar.Name = "PBar"
        '
        'C1SizerLight1
        '
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'lblInfo
        '
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'lblTotalOilValue
        '
        Me.lblTotalOilValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblTotalOilValue, "lblTotalOilValue")
        Me.lblTotalOilValue.Name = "lblTotalOilValue"
        '
        'lblReverseOilValue
        '
        Me.lblReverseOilValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblReverseOilValue, "lblReverseOilValue")
        Me.lblReverseOilValue.Name = "lblReverseOilValue"
        '
        'lblReverseDistanceValue
        '
        Me.lblReverseDistanceValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblReverseDistanceValue, "lblReverseDistanceValue")
        Me.lblReverseDistanceValue.Name = "lblReverseDistanceValue"
        '
        'lblOilPerBoardValue
        '
        Me.lblOilPerBoardValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblOilPerBoardValue, "lblOilPerBoardValue")
        Me.lblOilPerBoardValue.Name = "lblOilPerBoardValue"
        '
        'lblForwardOilValue
        '
        Me.lblForwardOilValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblForwardOilValue, "lblForwardOilValue")
        Me.lblForwardOilValue.Name = "lblForwardOilValue"
        '
        'lblForwardDistanceValue
        '
        Me.lblForwardDistanceValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblForwardDistanceValue, "lblForwardDistanceValue")
        Me.lblForwardDistanceValue.Name = "lblForwardDistanceValue"
        '
        'lblRatioValue
        '
        Me.lblRatioValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblRatioValue, "lblRatioValue")
        Me.lblRatioValue.Name = "lblRatioValue"
        '
        'lblRatio
        '
        Me.lblRatio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblRatio, "lblRatio")
        Me.lblRatio.Name = "lblRatio"
        '
        'PatternLibrary
        '
        Me.C1SizerLight1.SetAutoResize(Me, True)
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblRatioValue)
        Me.Controls.Add(Me.lblRatio)
        Me.Controls.Add(Me.lblTotalOilValue)
        Me.Controls.Add(Me.lblReverseOilValue)
        Me.Controls.Add(Me.lblReverseDistanceValue)
        Me.Controls.Add(Me.lblOilPerBoardValue)
        Me.Controls.Add(Me.lblForwardOilValue)
        Me.Controls.Add(Me.lblForwardDistanceValue)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.btnDownloadPDF)
        Me.Controls.Add(Me.btnDownloadTxtFile)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.lblTotalOil)
        Me.Controls.Add(Me.lblReverseOil)
        Me.Controls.Add(Me.lblReverseDistance)
        Me.Controls.Add(Me.lblOilPerBoard)
        Me.Controls.Add(Me.lblForwardOil)
        Me.Controls.Add(Me.lblForwardDistance)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PatList)
        Me.Controls.Add(Me.CatList)
        Me.MinimizeBox = False
        Me.Name = "PatternLibrary"
        CType(Me.C1SizerLight1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CatList As ListBox
    Friend WithEvents PatList As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblName As Label
    Friend WithEvents lblForwardDistance As Label
    Friend WithEvents lblForwardOil As Label
    Friend WithEvents lblOilPerBoard As Label
    Friend WithEvents lblReverseDistance As Label
    Friend WithEvents lblReverseOil As Label
    Friend WithEvents lblTotalOil As Label
    Friend WithEvents lblNotes As Label
    Friend WithEvents btnDownloadTxtFile As Button
    Friend WithEvents btnDownloadPDF As Button
    Friend WithEvents PBar As ProgressBar
    Friend WithEvents C1SizerLight1 As C1.Win.C1Sizer.C1SizerLight
    Friend WithEvents lblTitle As Label
    Friend WithEvents lblInfo As Label
    Friend WithEvents lblTotalOilValue As Label
    Friend WithEvents lblReverseOilValue As Label
    Friend WithEvents lblReverseDistanceValue As Label
    Friend WithEvents lblOilPerBoardValue As Label
    Friend WithEvents lblForwardOilValue As Label
    Friend WithEvents lblForwardDistanceValue As Label
    Friend WithEvents lblRatioValue As Label
    Friend WithEvents lblRatio As Label
End Class
