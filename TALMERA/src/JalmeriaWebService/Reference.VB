Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace JalmeriaWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.patternlibrary.example/")>  _
    Public Class PatternCategory
        
        Private idField As Integer
        
        Private orderNoField As Integer
        
        Private nameField As String
        
        Private groupLogoFileField As String
        
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property OrderNo() As Integer
            Get
                Return Me.orderNoField
            End Get
            Set
                Me.orderNoField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property GroupLogoFile() As String
            Get
                Return Me.groupLogoFileField
            End Get
            Set
                Me.groupLogoFileField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.patternlibrary.example/")>  _
    Public Class MachineConditionerLaneType
        
        Private kodMachineField As Integer
        
        Private kodConditionerField As Integer
        
        Private kodLaneField As Integer
        
        Private kodTypeField As Byte
        
        Public Property KodMachine() As Integer
            Get
                Return Me.kodMachineField
            End Get
            Set
                Me.kodMachineField = value
            End Set
        End Property
        
        Public Property KodConditioner() As Integer
            Get
                Return Me.kodConditionerField
            End Get
            Set
                Me.kodConditionerField = value
            End Set
        End Property
        
        Public Property KodLane() As Integer
            Get
                Return Me.kodLaneField
            End Get
            Set
                Me.kodLaneField = value
            End Set
        End Property
        
        Public Property KodType() As Byte
            Get
                Return Me.kodTypeField
            End Get
            Set
                Me.kodTypeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.patternlibrary.example/")>  _
    Public Class Pattern
        
        Private idField As Integer
        
        Private nameField As String
        
        Private bradaTixFileNameField As String
        
        Private pDFFileNameField As String
        
        Private excelFileNameField As String
        
        Private wordFileNameField As String
        
        Private notesField As String
        
        Private oilPerBoardField As Integer
        
        Private forwardDistanceField As Byte
        
        Private reverseDistanceField As Byte
        
        Private authorField As String
        
        Private statusField As Byte
        
        Private logoFileField As String
        
        Private numberOfDownloadsField As Integer
        
        Private ratioField As Double
        
        Private machineConditionerLaneTypesField() As MachineConditionerLaneType
        
        Private groupsField() As Integer
        
        Private totalOilField As Double
        
        Private forwardOilField As Double
        
        Private reverseOilField As Double
        
        Private firstGroupNameField As String
        
        Private dropBrushField As Byte
        
        Public Property ID() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property BRADATIXFileName() As String
            Get
                Return Me.bradaTixFileNameField
            End Get
            Set
                Me.bradaTixFileNameField = value
            End Set
        End Property
        
        Public Property PDFFileName() As String
            Get
                Return Me.pDFFileNameField
            End Get
            Set
                Me.pDFFileNameField = value
            End Set
        End Property
        
        Public Property ExcelFileName() As String
            Get
                Return Me.excelFileNameField
            End Get
            Set
                Me.excelFileNameField = value
            End Set
        End Property
        
        Public Property WordFileName() As String
            Get
                Return Me.wordFileNameField
            End Get
            Set
                Me.wordFileNameField = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property OilPerBoard() As Integer
            Get
                Return Me.oilPerBoardField
            End Get
            Set
                Me.oilPerBoardField = value
            End Set
        End Property
        
        Public Property ForwardDistance() As Byte
            Get
                Return Me.forwardDistanceField
            End Get
            Set
                Me.forwardDistanceField = value
            End Set
        End Property
        
        Public Property ReverseDistance() As Byte
            Get
                Return Me.reverseDistanceField
            End Get
            Set
                Me.reverseDistanceField = value
            End Set
        End Property
        
        Public Property Author() As String
            Get
                Return Me.authorField
            End Get
            Set
                Me.authorField = value
            End Set
        End Property
        
        Public Property Status() As Byte
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property LogoFile() As String
            Get
                Return Me.logoFileField
            End Get
            Set
                Me.logoFileField = value
            End Set
        End Property
        
        Public Property NumberOfDownloads() As Integer
            Get
                Return Me.numberOfDownloadsField
            End Get
            Set
                Me.numberOfDownloadsField = value
            End Set
        End Property
        
        Public Property Ratio() As Double
            Get
                Return Me.ratioField
            End Get
            Set
                Me.ratioField = value
            End Set
        End Property
        
        Public Property MachineConditionerLaneTypes() As MachineConditionerLaneType()
            Get
                Return Me.machineConditionerLaneTypesField
            End Get
            Set
                Me.machineConditionerLaneTypesField = value
            End Set
        End Property
        
        Public Property Groups() As Integer()
            Get
                Return Me.groupsField
            End Get
            Set
                Me.groupsField = value
            End Set
        End Property
        
        Public Property TotalOil() As Double
            Get
                Return Me.totalOilField
            End Get
            Set
                Me.totalOilField = value
            End Set
        End Property
        
        Public Property ForwardOil() As Double
            Get
                Return Me.forwardOilField
            End Get
            Set
                Me.forwardOilField = value
            End Set
        End Property
        
        Public Property ReverseOil() As Double
            Get
                Return Me.reverseOilField
            End Get
            Set
                Me.reverseOilField = value
            End Set
        End Property
        
        Public Property FirstGroupName() As String
            Get
                Return Me.firstGroupNameField
            End Get
            Set
                Me.firstGroupNameField = value
            End Set
        End Property
        
        Public Property DropBrush() As Byte
            Get
                Return Me.dropBrushField
            End Get
            Set
                Me.dropBrushField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PatternCategoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As PatternCategory()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),PatternCategory())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class PatternsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Pattern()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Pattern())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPatternDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Pattern
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Pattern)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPatternBRADATIXFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
