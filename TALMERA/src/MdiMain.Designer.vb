<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MdiMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MdiMain))
        Me.KosiSettings = New System.Windows.Forms.ToolStrip()
        Me.mnuKosiSettings = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuCenterInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubKosiSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMachineSettings = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuSystemSettingsKUST = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemSettingsKPKIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemControlSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemMonitored = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemSettingsKWalker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMachineDateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu7DayPlanner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoProgramSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJalmeriaUtilies = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCleaning = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDistanceBufferDuster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWalkSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWalkSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWalkDistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWalkCustom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveMachine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStartMachine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpeed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutputTests = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOilVolumeTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCleanerVolumeTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTURNSETTINGS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMachineErrors = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMachineUsage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPLCSetupData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWalkSettingsTC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStandardSkipping = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLanetoLaneGlobal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCustomSkipping = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPATTERNGLOBALSETTINGS = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPatternDesign = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuPatternWizard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInterActiveDesigner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvancedDesigner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPatternBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.SENDYOURToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KEGELPATTERNDLIBRARYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNUPatternDownloadHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvancedClassicDesignerMicsPerLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuProductCalculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProductCalcSpreadsheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProductCalcOnline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompareTapes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtractTapes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLaneTapes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPocketKosiPatternExchanger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTalmeRaMobilePatternExchanger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLIVEKEYPAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDMChecker = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPLCSOFTWARE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPLCExtractor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadWriteAllPatterns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHRManagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKlothSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLibrary = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuMAINTENANCEVIDEOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaintenanceProcedures = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElectronicManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJalmeriaNetLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPatternLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWhitePapers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCaseStudiesandTournaments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTechTips = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManualsWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMSDSSheets = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProductCatalogues = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJalmeriaPatternReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHome = New System.Windows.Forms.ToolStripButton()
        Me.Sep6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuKOSIHELP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTutorialVideos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFAQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContact = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKnowledgeBase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJalmeriaEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.PBar = New System.Windows.Forms.ProgressBar()
        Me.KosiSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'KosiSettings
        '
        resources.ApplyResources(Me.KosiSettings, "KosiSettings")
        Me.KosiSettings.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.KosiSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKosiSettings, Me.Sep1, Me.mnuMachineSettings, Me.Sep2, Me.mnuPatternDesign, Me.Sep3, Me.mnuTools, Me.Sep4, Me.mnuLibrary, Me.Sep5, Me.mnuHome, Me.Sep6, Me.mnuHelp})
        Me.KosiSettings.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.KosiSettings.Name = "KosiSettings"
        Me.KosiSettings.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.KosiSettings.ShowItemToolTips = False
        '
        'mnuKosiSettings
        '
        Me.mnuKosiSettings.AutoToolTip = False
        Me.mnuKosiSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCenterInformation, Me.mnuSubKosiSettings})
        Me.mnuKosiSettings.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuKosiSettings, "mnuKosiSettings")
        Me.mnuKosiSettings.Name = "mnuKosiSettings"
        '
        'mnuCenterInformation
        '
        Me.mnuCenterInformation.Name = "mnuCenterInformation"
        resources.ApplyResources(Me.mnuCenterInformation, "mnuCenterInformation")
        '
        'mnuSubKosiSettings
        '
        Me.mnuSubKosiSettings.Name = "mnuSubKosiSettings"
        resources.ApplyResources(Me.mnuSubKosiSettings, "mnuSubKosiSettings")
        '
        'Sep1
        '
        Me.Sep1.Name = "Sep1"
        resources.ApplyResources(Me.Sep1, "Sep1")
        '
        'mnuMachineSettings
        '
        Me.mnuMachineSettings.AutoToolTip = False
        Me.mnuMachineSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSystemSettingsKUST, Me.mnuSystemSettingsKPKIO, Me.mnuSystemControlSettings, Me.mnuSystemMonitored, Me.mnuSystemSettingsKWalker, Me.mnuMachineDateTime, Me.mnu7DayPlanner, Me.mnuAutoProgramSelect, Me.mnuJalmeriaUtilies, Me.mnuCleaning, Me.mnuDistanceBufferDuster, Me.mnuWalkSettings, Me.mnuMachineErrors, Me.mnuMachineUsage, Me.mnuPLCSetupData, Me.mnuWalkSettingsTC, Me.mnuPATTERNGLOBALSETTINGS})
        Me.mnuMachineSettings.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuMachineSettings, "mnuMachineSettings")
        Me.mnuMachineSettings.Name = "mnuMachineSettings"
        '
        'mnuSystemSettingsKUST
        '
        Me.mnuSystemSettingsKUST.Name = "mnuSystemSettingsKUST"
        resources.ApplyResources(Me.mnuSystemSettingsKUST, "mnuSystemSettingsKUST")
        '
        'mnuSystemSettingsKPKIO
        '
        Me.mnuSystemSettingsKPKIO.Name = "mnuSystemSettingsKPKIO"
        resources.ApplyResources(Me.mnuSystemSettingsKPKIO, "mnuSystemSettingsKPKIO")
        '
        'mnuSystemControlSettings
        '
        Me.mnuSystemControlSettings.Name = "mnuSystemControlSettings"
        resources.ApplyResources(Me.mnuSystemControlSettings, "mnuSystemControlSettings")
        '
        'mnuSystemMonitored
        '
        Me.mnuSystemMonitored.Name = "mnuSystemMonitored"
        resources.ApplyResources(Me.mnuSystemMonitored, "mnuSystemMonitored")
        '
        'mnuSystemSettingsKWalker
        '
        Me.mnuSystemSettingsKWalker.Name = "mnuSystemSettingsKWalker"
        resources.ApplyResources(Me.mnuSystemSettingsKWalker, "mnuSystemSettingsKWalker")
        '
        'mnuMachineDateTime
        '
        Me.mnuMachineDateTime.Name = "mnuMachineDateTime"
        resources.ApplyResources(Me.mnuMachineDateTime, "mnuMachineDateTime")
        '
        'mnu7DayPlanner
        '
        Me.mnu7DayPlanner.Name = "mnu7DayPlanner"
        resources.ApplyResources(Me.mnu7DayPlanner, "mnu7DayPlanner")
        '
        'mnuAutoProgramSelect
        '
        Me.mnuAutoProgramSelect.Name = "mnuAutoProgramSelect"
        resources.ApplyResources(Me.mnuAutoProgramSelect, "mnuAutoProgramSelect")
        '
        'mnuJalmeriaUtilies
        '
        Me.mnuJalmeriaUtilies.Name = "mnuJalmeriaUtilies"
        resources.ApplyResources(Me.mnuJalmeriaUtilies, "mnuJalmeriaUtilies")
        '
        'mnuCleaning
        '
        Me.mnuCleaning.Name = "mnuCleaning"
        resources.ApplyResources(Me.mnuCleaning, "mnuCleaning")
        '
        'mnuDistanceBufferDuster
        '
        Me.mnuDistanceBufferDuster.Name = "mnuDistanceBufferDuster"
        resources.ApplyResources(Me.mnuDistanceBufferDuster, "mnuDistanceBufferDuster")
        '
        'mnuWalkSettings
        '
        Me.mnuWalkSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWalkSetup, Me.mnuWalkDistance, Me.mnuWalkCustom, Me.mnuMoveMachine, Me.mnuStartMachine, Me.mnuSpeed, Me.mnuOutputTests, Me.mnuOilVolumeTest, Me.mnuCleanerVolumeTest, Me.mnuTURNSETTINGS})
        Me.mnuWalkSettings.Name = "mnuWalkSettings"
        resources.ApplyResources(Me.mnuWalkSettings, "mnuWalkSettings")
        '
        'mnuWalkSetup
        '
        Me.mnuWalkSetup.Name = "mnuWalkSetup"
        resources.ApplyResources(Me.mnuWalkSetup, "mnuWalkSetup")
        '
        'mnuWalkDistance
        '
        Me.mnuWalkDistance.Name = "mnuWalkDistance"
        resources.ApplyResources(Me.mnuWalkDistance, "mnuWalkDistance")
        '
        'mnuWalkCustom
        '
        Me.mnuWalkCustom.Name = "mnuWalkCustom"
        resources.ApplyResources(Me.mnuWalkCustom, "mnuWalkCustom")
        '
        'mnuMoveMachine
        '
        Me.mnuMoveMachine.Name = "mnuMoveMachine"
        resources.ApplyResources(Me.mnuMoveMachine, "mnuMoveMachine")
        '
        'mnuStartMachine
        '
        Me.mnuStartMachine.Name = "mnuStartMachine"
        resources.ApplyResources(Me.mnuStartMachine, "mnuStartMachine")
        '
        'mnuSpeed
        '
        Me.mnuSpeed.Name = "mnuSpeed"
        resources.ApplyResources(Me.mnuSpeed, "mnuSpeed")
        '
        'mnuOutputTests
        '
        Me.mnuOutputTests.Name = "mnuOutputTests"
        resources.ApplyResources(Me.mnuOutputTests, "mnuOutputTests")
        '
        'mnuOilVolumeTest
        '
        Me.mnuOilVolumeTest.Name = "mnuOilVolumeTest"
        resources.ApplyResources(Me.mnuOilVolumeTest, "mnuOilVolumeTest")
        '
        'mnuCleanerVolumeTest
        '
        Me.mnuCleanerVolumeTest.Name = "mnuCleanerVolumeTest"
        resources.ApplyResources(Me.mnuCleanerVolumeTest, "mnuCleanerVolumeTest")
        '
        'mnuTURNSETTINGS
        '
        Me.mnuTURNSETTINGS.Name = "mnuTURNSETTINGS"
        resources.ApplyResources(Me.mnuTURNSETTINGS, "mnuTURNSETTINGS")
        '
        'mnuMachineErrors
        '
        Me.mnuMachineErrors.Name = "mnuMachineErrors"
        resources.ApplyResources(Me.mnuMachineErrors, "mnuMachineErrors")
        '
        'mnuMachineUsage
        '
        Me.mnuMachineUsage.Name = "mnuMachineUsage"
        resources.ApplyResources(Me.mnuMachineUsage, "mnuMachineUsage")
        '
        'mnuPLCSetupData
        '
        Me.mnuPLCSetupData.Name = "mnuPLCSetupData"
        resources.ApplyResources(Me.mnuPLCSetupData, "mnuPLCSetupData")
        '
        'mnuWalkSettingsTC
        '
        Me.mnuWalkSettingsTC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStandardSkipping, Me.mnuLanetoLaneGlobal, Me.mnuCustomSkipping})
        Me.mnuWalkSettingsTC.Name = "mnuWalkSettingsTC"
        resources.ApplyResources(Me.mnuWalkSettingsTC, "mnuWalkSettingsTC")
        '
        'mnuStandardSkipping
        '
        Me.mnuStandardSkipping.Name = "mnuStandardSkipping"
        resources.ApplyResources(Me.mnuStandardSkipping, "mnuStandardSkipping")
        '
        'mnuLanetoLaneGlobal
        '
        Me.mnuLanetoLaneGlobal.Name = "mnuLanetoLaneGlobal"
        resources.ApplyResources(Me.mnuLanetoLaneGlobal, "mnuLanetoLaneGlobal")
        '
        'mnuCustomSkipping
        '
        Me.mnuCustomSkipping.Name = "mnuCustomSkipping"
        resources.ApplyResources(Me.mnuCustomSkipping, "mnuCustomSkipping")
        '
        'mnuPATTERNGLOBALSETTINGS
        '
        Me.mnuPATTERNGLOBALSETTINGS.Name = "mnuPATTERNGLOBALSETTINGS"
        resources.ApplyResources(Me.mnuPATTERNGLOBALSETTINGS, "mnuPATTERNGLOBALSETTINGS")
        '
        'Sep2
        '
        Me.Sep2.Name = "Sep2"
        resources.ApplyResources(Me.Sep2, "Sep2")
        '
        'mnuPatternDesign
        '
        Me.mnuPatternDesign.AutoToolTip = False
        Me.mnuPatternDesign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPatternWizard, Me.mnuInterActiveDesigner, Me.mnuAdvancedDesigner, Me.mnuPatternBrowser, Me.SENDYOURToolStripMenuItem, Me.KEGELPATTERNDLIBRARYToolStripMenuItem, Me.MNUPatternDownloadHistory, Me.mnuAdvancedClassicDesignerMicsPerLoad})
        Me.mnuPatternDesign.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuPatternDesign, "mnuPatternDesign")
        Me.mnuPatternDesign.Name = "mnuPatternDesign"
        '
        'mnuPatternWizard
        '
        Me.mnuPatternWizard.Name = "mnuPatternWizard"
        resources.ApplyResources(Me.mnuPatternWizard, "mnuPatternWizard")
        '
        'mnuInterActiveDesigner
        '
        Me.mnuInterActiveDesigner.Name = "mnuInterActiveDesigner"
        resources.ApplyResources(Me.mnuInterActiveDesigner, "mnuInterActiveDesigner")
        '
        'mnuAdvancedDesigner
        '
        Me.mnuAdvancedDesigner.Name = "mnuAdvancedDesigner"
        resources.ApplyResources(Me.mnuAdvancedDesigner, "mnuAdvancedDesigner")
        '
        'mnuPatternBrowser
        '
        Me.mnuPatternBrowser.Name = "mnuPatternBrowser"
        resources.ApplyResources(Me.mnuPatternBrowser, "mnuPatternBrowser")
        '
        'SENDYOURToolStripMenuItem
        '
        Me.SENDYOURToolStripMenuItem.Name = "SENDYOURToolStripMenuItem"
        resources.ApplyResources(Me.SENDYOURToolStripMenuItem, "SENDYOURToolStripMenuItem")
        '
        'KEGELPATTERNDLIBRARYToolStripMenuItem
        '
        Me.KEGELPATTERNDLIBRARYToolStripMenuItem.Name = "KEGELPATTERNDLIBRARYToolStripMenuItem"
        resources.ApplyResources(Me.KEGELPATTERNDLIBRARYToolStripMenuItem, "KEGELPATTERNDLIBRARYToolStripMenuItem")
        '
        'MNUPatternDownloadHistory
        '
        Me.MNUPatternDownloadHistory.Name = "MNUPatternDownloadHistory"
        resources.ApplyResources(Me.MNUPatternDownloadHistory, "MNUPatternDownloadHistory")
        '
        'mnuAdvancedClassicDesignerMicsPerLoad
        '
        Me.mnuAdvancedClassicDesignerMicsPerLoad.Name = "mnuAdvancedClassicDesignerMicsPerLoad"
        resources.ApplyResources(Me.mnuAdvancedClassicDesignerMicsPerLoad, "mnuAdvancedClassicDesignerMicsPerLoad")
        '
        'Sep3
        '
        Me.Sep3.Name = "Sep3"
        resources.ApplyResources(Me.Sep3, "Sep3")
        '
        'mnuTools
        '
        Me.mnuTools.AutoToolTip = False
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProductCalculator, Me.mnuCompareTapes, Me.mnuExtractTapes, Me.mnuLaneTapes, Me.mnuPocketKosiPatternExchanger, Me.mnuTalmeRaMobilePatternExchanger, Me.mnuLIVEKEYPAD, Me.mnuDMChecker, Me.mnuPLCSOFTWARE, Me.mnuPLCExtractor, Me.mnuReadWriteAllPatterns, Me.mnuHRManagement, Me.mnuKlothSettings})
        Me.mnuTools.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuTools, "mnuTools")
        Me.mnuTools.Name = "mnuTools"
        '
        'mnuProductCalculator
        '
        Me.mnuProductCalculator.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProductCalcSpreadsheet, Me.mnuProductCalcOnline})
        Me.mnuProductCalculator.Name = "mnuProductCalculator"
        resources.ApplyResources(Me.mnuProductCalculator, "mnuProductCalculator")
        '
        'mnuProductCalcSpreadsheet
        '
        Me.mnuProductCalcSpreadsheet.Name = "mnuProductCalcSpreadsheet"
        resources.ApplyResources(Me.mnuProductCalcSpreadsheet, "mnuProductCalcSpreadsheet")
        '
        'mnuProductCalcOnline
        '
        Me.mnuProductCalcOnline.Name = "mnuProductCalcOnline"
        resources.ApplyResources(Me.mnuProductCalcOnline, "mnuProductCalcOnline")
        '
        'mnuCompareTapes
        '
        Me.mnuCompareTapes.Name = "mnuCompareTapes"
        resources.ApplyResources(Me.mnuCompareTapes, "mnuCompareTapes")
        '
        'mnuExtractTapes
        '
        Me.mnuExtractTapes.Name = "mnuExtractTapes"
        resources.ApplyResources(Me.mnuExtractTapes, "mnuExtractTapes")
        '
        'mnuLaneTapes
        '
        Me.mnuLaneTapes.Name = "mnuLaneTapes"
        resources.ApplyResources(Me.mnuLaneTapes, "mnuLaneTapes")
        '
        'mnuPocketKosiPatternExchanger
        '
        Me.mnuPocketKosiPatternExchanger.Name = "mnuPocketKosiPatternExchanger"
        resources.ApplyResources(Me.mnuPocketKosiPatternExchanger, "mnuPocketKosiPatternExchanger")
        '
        'mnuTalmeRaMobilePatternExchanger
        '
        Me.mnuTalmeRaMobilePatternExchanger.Name = "mnuTalmeRaMobilePatternExchanger"
        resources.ApplyResources(Me.mnuTalmeRaMobilePatternExchanger, "mnuTalmeRaMobilePatternExchanger")
        '
        'mnuLIVEKEYPAD
        '
        Me.mnuLIVEKEYPAD.Name = "mnuLIVEKEYPAD"
        resources.ApplyResources(Me.mnuLIVEKEYPAD, "mnuLIVEKEYPAD")
        '
        'mnuDMChecker
        '
        Me.mnuDMChecker.Name = "mnuDMChecker"
        resources.ApplyResources(Me.mnuDMChecker, "mnuDMChecker")
        '
        'mnuPLCSOFTWARE
        '
        Me.mnuPLCSOFTWARE.Name = "mnuPLCSOFTWARE"
        resources.ApplyResources(Me.mnuPLCSOFTWARE, "mnuPLCSOFTWARE")
        '
        'mnuPLCExtractor
        '
        Me.mnuPLCExtractor.Name = "mnuPLCExtractor"
        resources.ApplyResources(Me.mnuPLCExtractor, "mnuPLCExtractor")
        '
        'mnuReadWriteAllPatterns
        '
        Me.mnuReadWriteAllPatterns.Name = "mnuReadWriteAllPatterns"
        resources.ApplyResources(Me.mnuReadWriteAllPatterns, "mnuReadWriteAllPatterns")
        '
        'mnuHRManagement
        '
        Me.mnuHRManagement.Name = "mnuHRManagement"
        resources.ApplyResources(Me.mnuHRManagement, "mnuHRManagement")
        '
        'mnuKlothSettings
        '
        Me.mnuKlothSettings.Name = "mnuKlothSettings"
        resources.ApplyResources(Me.mnuKlothSettings, "mnuKlothSettings")
        '
        'Sep4
        '
        Me.Sep4.Name = "Sep4"
        resources.ApplyResources(Me.Sep4, "Sep4")
        '
        'mnuLibrary
        '
        Me.mnuLibrary.AutoToolTip = False
        Me.mnuLibrary.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMAINTENANCEVIDEOS, Me.mnuMaintenanceProcedures, Me.ElectronicManualToolStripMenuItem, Me.mnuJalmeriaNetLibrary, Me.mnuJalmeriaPatternReports})
        Me.mnuLibrary.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuLibrary, "mnuLibrary")
        Me.mnuLibrary.Name = "mnuLibrary"
        '
        'mnuMAINTENANCEVIDEOS
        '
        Me.mnuMAINTENANCEVIDEOS.Name = "mnuMAINTENANCEVIDEOS"
        resources.ApplyResources(Me.mnuMAINTENANCEVIDEOS, "mnuMAINTENANCEVIDEOS")
        '
        'mnuMaintenanceProcedures
        '
        Me.mnuMaintenanceProcedures.Name = "mnuMaintenanceProcedures"
        resources.ApplyResources(Me.mnuMaintenanceProcedures, "mnuMaintenanceProcedures")
        '
        'ElectronicManualToolStripMenuItem
        '
        Me.ElectronicManualToolStripMenuItem.Name = "ElectronicManualToolStripMenuItem"
        resources.ApplyResources(Me.ElectronicManualToolStripMenuItem, "ElectronicManualToolStripMenuItem")
        '
        'mnuJalmeriaNetLibrary
        '
        Me.mnuJalmeriaNetLibrary.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPatternLibrary, Me.mnuWhitePapers, Me.mnuCaseStudiesandTournaments, Me.mnuTechTips, Me.mnuManualsWeb, Me.mnuMSDSSheets, Me.mnuProductCatalogues})
        Me.mnuJalmeriaNetLibrary.Name = "mnuJalmeriaNetLibrary"
        resources.ApplyResources(Me.mnuJalmeriaNetLibrary, "mnuJalmeriaNetLibrary")
        '
        'mnuPatternLibrary
        '
        Me.mnuPatternLibrary.Name = "mnuPatternLibrary"
        resources.ApplyResources(Me.mnuPatternLibrary, "mnuPatternLibrary")
        '
        'mnuWhitePapers
        '
        Me.mnuWhitePapers.Name = "mnuWhitePapers"
        resources.ApplyResources(Me.mnuWhitePapers, "mnuWhitePapers")
        '
        'mnuCaseStudiesandTournaments
        '
        Me.mnuCaseStudiesandTournaments.Name = "mnuCaseStudiesandTournaments"
        resources.ApplyResources(Me.mnuCaseStudiesandTournaments, "mnuCaseStudiesandTournaments")
        '
        'mnuTechTips
        '
        Me.mnuTechTips.Name = "mnuTechTips"
        resources.ApplyResources(Me.mnuTechTips, "mnuTechTips")
        '
        'mnuManualsWeb
        '
        Me.mnuManualsWeb.Name = "mnuManualsWeb"
        resources.ApplyResources(Me.mnuManualsWeb, "mnuManualsWeb")
        '
        'mnuMSDSSheets
        '
        Me.mnuMSDSSheets.Name = "mnuMSDSSheets"
        resources.ApplyResources(Me.mnuMSDSSheets, "mnuMSDSSheets")
        '
        'mnuProductCatalogues
        '
        Me.mnuProductCatalogues.Name = "mnuProductCatalogues"
        resources.ApplyResources(Me.mnuProductCatalogues, "mnuProductCatalogues")
        '
        'mnuJalmeriaPatternReports
        '
        Me.mnuJalmeriaPatternReports.Name = "mnuJalmeriaPatternReports"
        resources.ApplyResources(Me.mnuJalmeriaPatternReports, "mnuJalmeriaPatternReports")
        '
        'Sep5
        '
        Me.Sep5.Name = "Sep5"
        resources.ApplyResources(Me.Sep5, "Sep5")
        '
        'mnuHome
        '
        Me.mnuHome.AutoToolTip = False
        Me.mnuHome.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuHome, "mnuHome")
        Me.mnuHome.Name = "mnuHome"
        '
        'Sep6
        '
        Me.Sep6.Name = "Sep6"
        resources.ApplyResources(Me.Sep6, "Sep6")
        '
        'mnuHelp
        '
        Me.mnuHelp.AutoToolTip = False
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuKOSIHELP, Me.mnuHelpTutorialVideos, Me.mnuFAQ, Me.mnuContact, Me.mnuAbout, Me.ToolStripSeparator6, Me.mnuKnowledgeBase, Me.mnuJalmeriaEvents, Me.mnuVersion})
        Me.mnuHelp.ForeColor = System.Drawing.Color.RoyalBlue
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        Me.mnuHelp.Name = "mnuHelp"
        '
        'mnuKOSIHELP
        '
        Me.mnuKOSIHELP.Name = "mnuKOSIHELP"
        resources.ApplyResources(Me.mnuKOSIHELP, "mnuKOSIHELP")
        '
        'mnuHelpTutorialVideos
        '
        Me.mnuHelpTutorialVideos.Name = "mnuHelpTutorialVideos"
        resources.ApplyResources(Me.mnuHelpTutorialVideos, "mnuHelpTutorialVideos")
        '
        'mnuFAQ
        '
        Me.mnuFAQ.Name = "mnuFAQ"
        resources.ApplyResources(Me.mnuFAQ, "mnuFAQ")
        '
        'mnuContact
        '
        Me.mnuContact.Name = "mnuContact"
        resources.ApplyResources(Me.mnuContact, "mnuContact")
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        resources.ApplyResources(Me.mnuAbout, "mnuAbout")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'mnuKnowledgeBase
        '
        Me.mnuKnowledgeBase.Name = "mnuKnowledgeBase"
        resources.ApplyResources(Me.mnuKnowledgeBase, "mnuKnowledgeBase")
        '
        'mnuJalmeriaEvents
        '
        Me.mnuJalmeriaEvents.Name = "mnuJalmeriaEvents"
        resources.ApplyResources(Me.mnuJalmeriaEvents, "mnuJalmeriaEvents")
        '
        'mnuVersion
        '
        Me.mnuVersion.Name = "mnuVersion"
        resources.ApplyResources(Me.mnuVersion, "mnuVersion")
        '
        'PBar
        '
        Me.PBar.ForeColor = System.Drawing.Color.DarkOrange
        resources.ApplyResources(Me.PBar, "PBar")
        Me.PBar.Name = "PBar"
        '
        'MdiMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.PBar)
        Me.Controls.Add(Me.KosiSettings)
        Me.IsMdiContainer = True
        Me.Name = "MdiMain"
        Me.KosiSettings.ResumeLayout(False)
        Me.KosiSettings.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KosiSettings As System.Windows.Forms.ToolStrip
    Friend WithEvents mnuKosiSettings As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuCenterInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSubKosiSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMachineSettings As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuSystemSettingsKUST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMachineDateTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu7DayPlanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoProgramSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJalmeriaUtilies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPatternDesign As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuPatternWizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInterActiveDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdvancedDesigner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPatternBrowser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuProductCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLaneTapes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPocketKosiPatternExchanger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLibrary As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuMaintenanceProcedures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJalmeriaNetLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuHelpTutorialVideos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFAQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContact As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuKnowledgeBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJalmeriaEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemControlSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemMonitored As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCleaning As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDistanceBufferDuster As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemSettingsKPKIO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SENDYOURToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KEGELPATTERNDLIBRARYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sep6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSystemSettingsKWalker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNUPatternDownloadHistory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWalkSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWalkSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMoveMachine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStartMachine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpeed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutputTests As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOilVolumeTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCleanerVolumeTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVersion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPatternLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWhitePapers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCaseStudiesandTournaments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTechTips As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManualsWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMSDSSheets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProductCatalogues As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PBar As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuWalkCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWalkDistance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLIVEKEYPAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTURNSETTINGS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJalmeriaPatternReports As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDMChecker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMachineErrors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMachineUsage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPLCSetupData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWalkSettingsTC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardSkipping As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLanetoLaneGlobal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCustomSkipping As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKOSIHELP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompareTapes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExtractTapes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPLCSOFTWARE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPLCExtractor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPATTERNGLOBALSETTINGS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTalmeRaMobilePatternExchanger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMAINTENANCEVIDEOS As ToolStripMenuItem
    Friend WithEvents mnuProductCalcSpreadsheet As ToolStripMenuItem
    Friend WithEvents mnuProductCalcOnline As ToolStripMenuItem
    Friend WithEvents mnuAdvancedClassicDesignerMicsPerLoad As ToolStripMenuItem
    Friend WithEvents mnuReadWriteAllPatterns As ToolStripMenuItem
    Friend WithEvents mnuHRManagement As ToolStripMenuItem
    Friend WithEvents mnuKlothSettings As ToolStripMenuItem
End Class
