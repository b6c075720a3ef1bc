''' <summary>
''' Holds one pattern read from a fixed-layout text file of 256 lines, where each line's position
''' decides which setting it fills. The machine and model change how some lines are read.
''' </summary>
Public Class PatternValsFromFile


    Private mMachine As Machine
    Private mModel As MachineAndModel
    Private mPath As String

    ''' <summary>
    ''' The machine and model are stored before parsing because OpenPatternAssignValues branches on
    ''' them. Nothing is caught, so a missing file or a bad value makes the constructor throw.
    ''' </summary>
    Sub New(ByVal Path As String, ByVal Machine As Machine, ByVal Model As MachineAndModel)

        mMachine = Machine
        mModel = Model
        mPath = Path
        OpenPatternAssignValues(Path)

    End Sub

    Public Property ID As Long
    Public Property Pattern As String
    Public Property Notes As String
    ''' <summary>
    ''' The constructor overwrites these from the file. StartCleaning and StartBrush are the
    ''' exceptions: each keeps 0 when the machine and model branch in OpenPatternAssignValues
    ''' assigns neither of them.
    ''' </summary>
    Public Property CleanOilBoth As Integer = 3
    Public Property SimultaneousSeparate As Integer = 1
    Public Property StartCleaning As Integer = 0
    Public Property StartBrush As Integer
    Public Property EndCleaning As Integer = 720
    Public Property SprayOn As Integer = 4
    Public Property SprayOff As Integer = 30
    Public Property LastSpray As Integer = 45
    Public Property OilOnlyDust As Integer = 1
    Public Property BuffMed As Integer
    Public Property BuffSlow As Integer
    Public Property FVPB As Integer
    Public Property RVPB As Integer
    Public Property Travel As Integer
    Public Property RTravel As Integer

    Private mPoints As Decimal() = New Decimal(10) {}
    Default Public Property Points(ByVal index As Integer) As Decimal
        Get
            Return mPoints(index)
        End Get
        Set(ByVal value As Decimal)
            mPoints(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Each board-range array has 15 slots, indexes 0 to 14. A larger index throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private mForwardStartBoard As String() = New String(14) {}
    Private mForwardStopBoard As String() = New String(14) {}
    Private mForwardLoads As String() = New String(14) {}
    Private mForwardSpeed As String() = New String(14) {}
    Private mReverseStartBoard As String() = New String(14) {}
    Private mReverseStopBoard As String() = New String(14) {}
    Private mReverseLoads As String() = New String(14) {}
    Private mReverseSpeed As String() = New String(14) {}
    Private mForwardEndFootage As String() = New String(14) {}
    Private mReverseEndFootage As String() = New String(14) {}
    Private mForwardStartLeftText As String() = New String(14) {}
    Private mForwardStopRightText As String() = New String(14) {}
    Private mReverseStartLeftText As String() = New String(14) {}
    Private mReverseStopRightText As String() = New String(14) {}

    ''' <summary>
    ''' These indexed properties read and write the backing arrays directly, with no validation. A
    ''' caller can therefore store any string, including one that is not a number.
    ''' </summary>
    Public Property ForwardStartBoard(ByVal index As Integer) As String
        Get
            Return mForwardStartBoard(index)
        End Get
        Set(ByVal value As String)
            mForwardStartBoard(index) = value
        End Set
    End Property
    Public Property ForwardStopBoard(ByVal index As Integer) As String
        Get
            Return mForwardStopBoard(index)
        End Get
        Set(ByVal value As String)
            mForwardStopBoard(index) = value
        End Set
    End Property
    Public Property ForwardLoads(ByVal index As Integer) As String
        Get
            Return mForwardLoads(index)
        End Get
        Set(ByVal value As String)
            mForwardLoads(index) = value
        End Set
    End Property
    Public Property ForwardSpeed(ByVal index As Integer) As String
        Get
            Return mForwardSpeed(index)
        End Get
        Set(ByVal value As String)
            mForwardSpeed(index) = value
        End Set
    End Property

    Public Property ReverseStartBoard(ByVal index As Integer) As String
        Get
            Return mReverseStartBoard(index)
        End Get
        Set(ByVal value As String)
            mReverseStartBoard(index) = value
        End Set
    End Property
    Public Property ReverseStopBoard(ByVal index As Integer) As String
        Get
            Return mReverseStopBoard(index)
        End Get
        Set(ByVal value As String)
            mReverseStopBoard(index) = value
        End Set
    End Property
    Public Property ReverseLoads(ByVal index As Integer) As String
        Get
            Return mReverseLoads(index)
        End Get
        Set(ByVal value As String)
            mReverseLoads(index) = value
        End Set
    End Property
    Public Property ReverseSpeed(ByVal index As Integer) As String
        Get
            Return mReverseSpeed(index)
        End Get
        Set(ByVal value As String)
            mReverseSpeed(index) = value
        End Set
    End Property

    Public Property ForwardEndfootage(ByVal index As Integer) As String
        Get
            Return mForwardEndFootage(index)
        End Get
        Set(ByVal value As String)
            mForwardEndFootage(index) = value
        End Set
    End Property
    Public Property ReverseEndfootage(ByVal index As Integer) As String
        Get
            Return mReverseEndFootage(index)
        End Get
        Set(ByVal value As String)
            mReverseEndFootage(index) = value
        End Set
    End Property

    Public Property ForwardStartLeftText(ByVal index As Integer) As String
        Get
            Return mForwardStartLeftText(index)
        End Get
        Set(ByVal value As String)
            mForwardStartLeftText(index) = value
        End Set
    End Property
    Public Property ForwardStopRightText(ByVal index As Integer) As String
        Get
            Return mForwardStopRightText(index)
        End Get
        Set(ByVal value As String)
            mForwardStopRightText(index) = value
        End Set
    End Property
    Public Property ReverseStartLeftText(ByVal index As Integer) As String
        Get
            Return mReverseStartLeftText(index)
        End Get
        Set(ByVal value As String)
            mReverseStartLeftText(index) = value
        End Set
    End Property
    Public Property ReverseStopRightText(ByVal index As Integer) As String
        Get
            Return mReverseStopRightText(index)
        End Get
        Set(ByVal value As String)
            mReverseStopRightText(index) = value
        End Set
    End Property


    ''' <summary>
    ''' The constructor always overwrites these initializers. Several fallbacks in
    ''' OpenPatternAssignValues differ from them, for example 716 against 727 and 50 against 550, so
    ''' the fallbacks there are what actually take effect.
    ''' </summary>
    Public Property DistanceToEndOfLane As Integer = 727
    Public Property NoOilNearFouline As Integer = 20
    Public Property StartOil As Integer = 135
    Public Property StartCleaner As Integer = 200
    Public Property DropSqueegee As Integer = 195
    Public Property DropDuster As Integer = 190
    Public Property Open1 As Integer
    Public Property LastCleanerSquirt As Integer = 50
    Public Property LiftDuster As Integer = 0
    Public Property StopDuster As Integer = 12
    Public Property CleaningDistance As Integer
    Public Property BufferUpStopDelay As Integer = 6
    Public Property AdvanceBufferDrop As Integer = 11
    Public Property VacuumOnLocation As Integer = 550
    Public Property BackEndStripSpeedAdjustment As Integer
    Public Property Open4 As Integer
    Public Property Open5 As Integer
    Public Property DropBrushInReverse As Integer


    Private Sub OpenPatternAssignValues(ByVal Path As String)
        Dim test(255) As String
        Dim Counter As Integer = 0


        For kk As Integer = 0 To 255
            test(kk) = ""
        Next
        Dim PatternFile As New System.IO.StreamReader(Path)
        If Not PatternFile Is Nothing Then
            Counter = 0
            ' Lines after the 256th are ignored. If the file is shorter, ReadLine returns Nothing
            ' for each missing line and the check below turns it into "0". The remaining lines
            ' then take the zero fallbacks further down.
            Do
                test(Counter) = PatternFile.ReadLine()
            Console.WriteLine(Counter & " " & test(Counter))
                If (test(Counter) = "" And Counter < 14 And Counter > 2) Or IsNothing(test(Counter)) Then
                    test(Counter) = "0"
                End If
                Counter = Counter + 1
            Loop Until Counter = 256
            PatternFile.Close()
        End If

        ID = CInt(test(0))
        Pattern = test(1)
        Notes = test(2)
        ' The file value is assigned first and replaced only in the two cases handled below. For
        ' example, a stored 2 stays 2 on every machine.
        CleanOilBoth = test(3)
        ' Machines 7 and 8 turn a stored 3 into 1. Every other machine turns a stored 1 into 3.
        Select Case mMachine
            Case 7, 8
                Dim t As Integer = test(3)
                If t = 3 Then
                    CleanOilBoth = 1
                End If
            Case Else
                Dim t As Integer = test(3)
                If t = 1 Then
                    CleanOilBoth = 3
                End If
        End Select
        SimultaneousSeparate = test(4)
        Select Case mMachine
            Case 0
                ' For machine 0, models outside 0 to 5 and Kustodian9D set neither StartCleaning
                ' nor StartBrush.
                Select Case mModel
                    ' These ranges and values are compared against the numeric value of the
                    ' MachineAndModel enum.
                    Case 0 To 5
                        StartCleaning = test(5)
                    Case MachineAndModel.Kustodian9D
                        StartBrush = test(5)
                End Select
            Case 2, 3, 4
                Select Case mModel
                    Case 84, 85, 124, 125, 315 To 322
                        If test(255) = "" Or test(255) = "0" Then
                            test(255) = CStr(Travel)
                        End If
                        DropBrushInReverse = test(255)
                    Case Else
                        StartCleaning = test(5)
                End Select
            Case Else
                StartBrush = test(5)
        End Select
        If CType(test(6), Double) < 118 Or CType(test(6), Double) > 750 Then
            EndCleaning = 720
        Else
            EndCleaning = test(6)
        End If
        If (CInt(test(7)) < 2) Then
            OilOnlyDust = test(7)
            BuffMed = test(8)
            BuffSlow = test(9)
            If BuffMed < 1 Then BuffMed = 56
            If BuffSlow < 2 Then BuffSlow = 57
            LastSpray = 45
            SprayOn = 4
            SprayOff = 30
        Else
            LastSpray = test(7)
            SprayOn = test(8)
            SprayOff = test(9)
            OilOnlyDust = 1
            BuffMed = 56
            BuffSlow = 57
        End If
        ' The out-of-range fallbacks differ from the initializers. SprayOn 2 becomes 7, not 4, and
        ' SprayOff 50 becomes 25, not 30.
        If LastSpray < 20 Or LastSpray > 57 Then LastSpray = 45
        If SprayOn < 3 Or SprayOn > 15 Then SprayOn = 7
        If SprayOff < 20 Or SprayOff > 45 Then SprayOff = 25

        FVPB = test(10)
        RVPB = test(11)
        Travel = test(12)
        RTravel = test(13)
        For k As Integer = 14 To 14 + 14
            mForwardStartBoard(k - 14) = test(k)
        Next
        For k As Integer = 29 To 29 + 14
            mForwardStopBoard(k - 29) = test(k)
        Next
        For k As Integer = 44 To 44 + 14
            mForwardLoads(k - 44) = test(k)
        Next
        For k As Integer = 59 To 59 + 14
            mForwardSpeed(k - 59) = test(k)
        Next

        For k As Integer = 75 To 75 + 14
            mReverseStartBoard(k - 75) = test(k)
        Next
        For k As Integer = 90 To 90 + 14
            mReverseStopBoard(k - 90) = test(k)
        Next
        For k As Integer = 105 To 105 + 14
            mReverseLoads(k - 105) = test(k)
        Next
        For k As Integer = 120 To 120 + 14
            mReverseSpeed(k - 120) = test(k)
        Next

        For k As Integer = 136 To 136 + 14
            mForwardEndFootage(k - 136) = test(k)
        Next
        For k As Integer = 151 To 151 + 14
            mForwardStartLeftText(k - 151) = test(k)
        Next
        For k As Integer = 166 To 166 + 14
            mForwardStopRightText(k - 166) = test(k)
        Next
        For k As Integer = 181 To 181 + 14
            mReverseStartLeftText(k - 181) = test(k)
        Next
        For k As Integer = 196 To 196 + 14
            mReverseStopRightText(k - 196) = test(k)
        Next
        For k As Integer = 211 To 211 + 14
            mReverseEndFootage(k - 211) = test(k)
        Next

        For k As Integer = 227 To 237
            ' Blank or non-numeric point lines become 0.
            If IsNumeric(test(k)) Then
                mPoints(k - 227) = test(k)
            Else
                mPoints(k - 227) = 0
            End If
        Next
        ' From here on, a blank or 0 line takes the fallback written beside it.
        If test(238) = "" Then test(238) = CStr(716)
        If CInt(test(238)) = 0 Then
            DistanceToEndOfLane = 716
        Else
            DistanceToEndOfLane = test(238)
        End If
        If test(239) = "" Then test(239) = CStr(30)
        If CInt(test(239)) = 0 Then
            NoOilNearFouline = 30
        Else
            NoOilNearFouline = test(239)
        End If
        If test(240) = "" Then test(240) = CStr(135)
        If CInt(test(240)) = 0 Then
            StartOil = 135
        Else
            StartOil = test(240)
        End If
        If test(241) = "" Then test(241) = CStr(200)
        If CInt(test(241)) = 0 Then
            StartCleaner = 200
        Else
            StartCleaner = test(241)
        End If
        If test(242) = "" Then test(242) = CStr(190)
        If CInt(test(242)) = 0 Then
            DropSqueegee = 190
        Else
            DropSqueegee = test(242)
        End If
        If test(243) = "" Then test(243) = CStr(190)
        If CInt(test(243)) = 0 Then
            DropDuster = 190
        Else
            DropDuster = test(243)
        End If
        ' Open1, Open4 and Open5 have no zero test, so a blank line and "0" both give 0.
        If test(244) = "" Then test(244) = CStr(0)
        Open1 = test(244)
        If test(245) = "" Then test(245) = CStr(50)
        If CInt(test(245)) = 0 Then
            LastCleanerSquirt = 50
        Else
            LastCleanerSquirt = test(245)
        End If
        If test(246) = "" Then test(246) = CStr(0)
        If CInt(test(246)) = 0 Then
            LiftDuster = 0
        Else
            LiftDuster = test(246)
        End If
        If test(247) = "" Then test(247) = CStr(12)
        If CInt(test(247)) = 0 Then
            StopDuster = 12
        Else
            StopDuster = test(247)
        End If
        If test(248) = "" Then test(248) = CStr(716)
        If CInt(test(248)) = 0 Then
            CleaningDistance = 716
        Else
            CleaningDistance = test(248)
        End If
        ' Here the fallback is 0, so a blank or 0 line leaves BufferUpStopDelay at 0.
        If test(249) = "" Then test(249) = CStr(0)
        If CInt(test(249)) = 0 Then
            BufferUpStopDelay = 0
        Else
            BufferUpStopDelay = test(249)
        End If
        ' A value of 0 or a blank line maps to Travel. Any other value at or below RTravel is
        ' raised to RTravel. For example, with RTravel 20, "15" gives 20 and "30" gives 30. Case 0
        ' is tested first, so 0 never becomes RTravel.
        If test(250) = "" Then test(250) = CStr(Travel)
        Select Case CInt(test(250))
            Case 0
                AdvanceBufferDrop = Travel
            Case Is <= RTravel
                AdvanceBufferDrop = RTravel
            Case Else
                AdvanceBufferDrop = test(250)
        End Select
        If test(251) = "" Then test(251) = CStr(50)
        If CInt(test(251)) = 0 Then
            VacuumOnLocation = 50
        Else
            VacuumOnLocation = test(251)
        End If
        If test(252) = "" Then test(252) = CStr(4552)
        If CInt(test(252)) = 0 Then
            BackEndStripSpeedAdjustment = 4552
        Else
            BackEndStripSpeedAdjustment = test(252)
        End If
        If test(253) = "" Then test(253) = CStr(0)
        Open4 = test(253)
        If test(254) = "" Then test(254) = CStr(0)
        Open5 = test(254)
        If test(255) = "" Or test(255) = "0" Then
            test(255) = Travel
        End If
        DropBrushInReverse = test(255)
    End Sub
End Class
