''' <summary>
''' Typed DataSet of the pattern download history: one dtPatterns row per pattern sent to a
''' machine (slot, name, date). common keeps it in AppPath\Patterns.xml and PatternHistory shows it.
''' </summary>
Public Class dsPatterns
    Inherits DataSet

    Public ReadOnly Property dtPatterns As New dtPatternsDataTable

    Public Sub New()
        DataSetName = "dsPatterns"
        Tables.Add(dtPatterns)
    End Sub

    Public Class dtPatternsDataTable
        Inherits DataTable

        Public Sub New()
            TableName = "dtPatterns"
            Columns.Add("Programs", GetType(String))
            Columns.Add("Name", GetType(String))
            Columns.Add("Date", GetType(String))
        End Sub

        Public Function NewdtPatternsRow() As dtPatternsRow
            Return CType(NewRow(), dtPatternsRow)
        End Function

        Public Sub AdddtPatternsRow(ByVal row As dtPatternsRow)
            Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New dtPatternsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(dtPatternsRow)
        End Function
    End Class

    ''' <summary>A download: the slot it went to (Programs), the pattern name and the date as text.</summary>
    Public Class dtPatternsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Programs() As String
            Get
                Return Me("Programs").ToString
            End Get
            Set(ByVal value As String)
                Me("Programs") = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return Me("Name").ToString
            End Get
            Set(ByVal value As String)
                Me("Name") = value
            End Set
        End Property

        Public Property _Date() As String
            Get
                Return Me("Date").ToString
            End Get
            Set(ByVal value As String)
                Me("Date") = value
            End Set
        End Property
    End Class
End Class
