Option Strict Off
Option Explicit On

''' <summary>
''' The rest of the typed DataSet of tape readings: the data set holds the Tapes table, named
''' "Reads" as CompareTapes and TapeExtractor look it up (and as LMReadings.GetDataTable names its
''' table), and the Note_Pic table.
''' </summary>
Partial Public Class dsTapes
    Inherits Global.System.Data.DataSet

    Public ReadOnly Property Tapes As New TapesDataTable
    Public ReadOnly Property Note_Pic As New Note_PicDataTable

    Public Sub New()
        MyBase.New
        Me.DataSetName = "dsTapes"
        Me.Tables.Add(Me.Tapes)
        Me.Tables.Add(Me.Note_Pic)
    End Sub

    Public Delegate Sub TapesRowChangeEventHandler(ByVal sender As Object, ByVal e As TapesRowChangeEvent)

    Public Delegate Sub Note_PicRowChangeEventHandler(ByVal sender As Object, ByVal e As Global.System.Data.DataRowChangeEventArgs)

    Partial Public Class TapesDataTable
        Inherits Global.System.Data.TypedTableBase(Of TapesRow)

        Private columnID, columnCenterName, columnLaneNumber, columnTapeDate, columnLastName, columnFirstName, columnDistance, columnLaneUsage, columnMemo As Global.System.Data.DataColumn
        Private columnL1, columnL2, columnL3, columnL4, columnL5, columnL6, columnL7, columnL8, columnL9, columnL10, columnL11, columnL12, columnL13, columnL14, columnL15, columnL16, columnL17, columnL18, columnL19, columnC20 As Global.System.Data.DataColumn
        Private columnR1, columnR2, columnR3, columnR4, columnR5, columnR6, columnR7, columnR8, columnR9, columnR10, columnR11, columnR12, columnR13, columnR14, columnR15, columnR16, columnR17, columnR18, columnR19 As Global.System.Data.DataColumn
        Private columnPatternID, columnPatternName, columnEmptyTape, columnCCV, columnZeroReading, columnTapeAdded, columnAvgUnits, columnCertification, columnByPass, columnDetail As Global.System.Data.DataColumn
        Private columnEmptyTapeSlot1, columnEmptyTapeSlot2, columnEmptyTapeSlot3, columnEmptyTapeSlot4, columnEmptyTapeSlot5, columnLastCalibrationDate, columnLastWarmupDate As Global.System.Data.DataColumn
        Private columnUserModified, columnUser2Board, columnUserZeroReading, columnReadMode, columnVersion, column2Board As Global.System.Data.DataColumn

        Public Event TapesRowChanging As TapesRowChangeEventHandler
        Public Event TapesRowChanged As TapesRowChangeEventHandler
        Public Event TapesRowDeleting As TapesRowChangeEventHandler
        Public Event TapesRowDeleted As TapesRowChangeEventHandler

        Public Sub New()
            MyBase.New
            Me.TableName = "Reads"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New TapesDataTable()
        End Function

        Public ReadOnly Property R1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR1
            End Get
        End Property

        Public ReadOnly Property R2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR2
            End Get
        End Property

        Public ReadOnly Property R3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR3
            End Get
        End Property

        Public ReadOnly Property R4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR4
            End Get
        End Property

        Public ReadOnly Property R5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR5
            End Get
        End Property

        Public ReadOnly Property R6Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR6
            End Get
        End Property

        Public ReadOnly Property R7Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR7
            End Get
        End Property

        Public ReadOnly Property R8Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR8
            End Get
        End Property

        Public ReadOnly Property R9Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR9
            End Get
        End Property

        Public ReadOnly Property R10Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR10
            End Get
        End Property

        Public ReadOnly Property R11Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR11
            End Get
        End Property

        Public ReadOnly Property R12Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR12
            End Get
        End Property

        Public ReadOnly Property R13Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR13
            End Get
        End Property

        Public ReadOnly Property R14Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR14
            End Get
        End Property

        Public ReadOnly Property R15Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR15
            End Get
        End Property

        Public ReadOnly Property R16Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR16
            End Get
        End Property

        Public ReadOnly Property R17Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR17
            End Get
        End Property

        Public ReadOnly Property R18Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnR18
            End Get
        End Property

        Public ReadOnly Property PatternIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPatternID
            End Get
        End Property

        Public ReadOnly Property PatternNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPatternName
            End Get
        End Property

        Public ReadOnly Property EmptyTapeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTape
            End Get
        End Property

        Public ReadOnly Property CCVColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCCV
            End Get
        End Property

        Public ReadOnly Property ZeroReadingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnZeroReading
            End Get
        End Property

        Public ReadOnly Property TapeAddedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTapeAdded
            End Get
        End Property

        Public ReadOnly Property AvgUnitsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAvgUnits
            End Get
        End Property

        Public ReadOnly Property CertificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCertification
            End Get
        End Property

        Public ReadOnly Property ByPassColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnByPass
            End Get
        End Property

        Public ReadOnly Property DetailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDetail
            End Get
        End Property

        Public ReadOnly Property EmptyTapeSlot1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTapeSlot1
            End Get
        End Property

        Public ReadOnly Property EmptyTapeSlot2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTapeSlot2
            End Get
        End Property

        Public ReadOnly Property EmptyTapeSlot3Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTapeSlot3
            End Get
        End Property

        Public ReadOnly Property EmptyTapeSlot4Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTapeSlot4
            End Get
        End Property

        Public ReadOnly Property EmptyTapeSlot5Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnEmptyTapeSlot5
            End Get
        End Property

        Public ReadOnly Property LastCalibrationDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastCalibrationDate
            End Get
        End Property

        Public ReadOnly Property LastWarmupDateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLastWarmupDate
            End Get
        End Property

        Public ReadOnly Property UserModifiedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUserModified
            End Get
        End Property

        Public ReadOnly Property User2BoardColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUser2Board
            End Get
        End Property

        Public ReadOnly Property UserZeroReadingColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUserZeroReading
            End Get
        End Property

        Public ReadOnly Property ReadModeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReadMode
            End Get
        End Property

        Public ReadOnly Property VersionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVersion
            End Get
        End Property
    End Class

    Partial Public Class TapesRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTapes = CType(Me.Table, TapesDataTable)
        End Sub
    End Class

    Public Class TapesRowChangeEvent
        Inherits Global.System.EventArgs

        Public ReadOnly Property Row As TapesRow
        Public ReadOnly Property Action As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TapesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.Row = row
            Me.Action = action
        End Sub
    End Class

    Partial Public Class Note_PicDataTable

        Private Sub InitClass()
            Me.columnNotes = New Global.System.Data.DataColumn("Notes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNotes)
            Me.columnPic = New Global.System.Data.DataColumn("Pic", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPic)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Note_PicRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Note_PicRow)
        End Function
    End Class

    Public Class Note_PicRow
        Inherits Global.System.Data.DataRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class
End Class
