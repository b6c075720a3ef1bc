' Declares three contracts for a link that moves patterns to and from a machine controller, shared
' arrays of per-step values, and a routine that sets up the downloaded-patterns table. All three
' contracts raise the same four events: a pattern arrived, a send finished, a transfer timed out,
' or an error message. They differ in the controller type behind PLC and in how the send and read
' calls are named and parameterised. The arrays are module fields, so every caller works on the
' same copies.
Imports TALMERA.Jalmeria
Imports TALMERA.PLC
Imports OmronDriver131.Omron
Public Module CommonData
    Public Interface MachinePatternConnection
        Event GotPattern(ByVal pattern As Pattern)
        Event PatternSent()
        Event PatternTimedOut()
        Event GotError(ByVal msg As String)
        Property PLC() As PLC
        ''' <summary>
        ''' oldMath is handed to the implementer unchanged; only this contract carries it.
        ''' </summary>
        Sub SendPattern(ByVal slot As Integer, ByVal pattern As Pattern, ByVal oldMath As Boolean)
        Sub ReadPattern(ByVal slot As Integer, ByVal oldMath As Boolean)
    End Interface

    Public Interface MachinePatternConnectionTC
        Event GotPattern(ByVal pattern As Pattern)
        Event PatternSent()
        Event PatternTimedOut()
        Event GotError(ByVal msg As String)
        Property PLC() As PLCTC
        Sub SendPattern(ByVal slot As Integer, ByVal pattern As Pattern)
        Sub ReadPattern(ByVal slot As Integer)
    End Interface

    Public Interface MachinePatternConnectionTCOmron
        Event GotPattern(ByVal pattern As Pattern)
        Event PatternSent()
        Event PatternTimedOut()
        Event GotError(ByVal msg As String)
        ''' <summary>
        ''' The link here is a FINSHostLinkCom, and the calls carry an Omron prefix.
        ''' </summary>
        Property PLC() As FINSHostLinkCom
        Sub OmronSendPattern(ByVal slot As Integer, ByVal pattern As Pattern)
        Sub OmronReadPattern(ByVal slot As Integer)
    End Interface

    Public dsP1 As New System.Data.DataSet
    ''' <summary>
    ''' VB sizes are upper bounds, so StartStop holds 60 entries, each CPM2A set 10, FStartStop and
    ''' RStartStop 30, the other F and R sets 15 and the combined sets 30.
    ''' </summary>
    Public StartStop(59) As Integer
    Public StartStopCPM2A_1F(9) As Integer
    Public StartStopCPM2A_2F(9) As Integer
    Public StartStopCPM2A_3F(9) As Integer
    Public StartStopCPM2A_1R(9) As Integer
    Public StartStopCPM2A_2R(9) As Integer
    Public StartStopCPM2A_3R(9) As Integer
    Public FStartStop(29) As Integer
    Public RStartStop(29) As Integer
    Public FLoads(14) As Integer
    Public RLoads(14) As Integer
    Public Loads(29) As Integer
    Public FMicsPerLoad(14) As Integer
    Public RMicsPerLoad(14) As Integer
    Public MicsPerLoad(29) As Integer
    Public FSpeeds(14) As Integer
    Public RSpeeds(14) As Integer
    Public Speeds(29) As Integer
    Public FEndFootage(14) As Integer
    Public REndFootage(14) As Integer
    Public EndFootage(29) As Integer
    ''' <summary>
    ''' Adds a Patterns table to dsP from the common module and writes just that table to
    ''' Patterns.xml beside the executable; a second call fails because the table name is already
    ''' taken.
    ''' </summary>
    Public Sub MakePattersnDownloadTable()
        dsP.Tables.Add("Patterns")
        Dim dtP As DataTable = dsP.Tables("Patterns")
        dtP.Columns.Add("Programs", GetType(System.String))
        dtP.Columns.Add("Name", GetType(System.String))
        dtP.Columns.Add("DownLoad_Date", GetType(System.DateTime))
        dsP.Tables("Patterns").WriteXml(AppPath() & "Patterns.xml")
    End Sub
End Module
