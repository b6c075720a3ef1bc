Namespace Jalmeria
Public Class LoadScreen
    ''' <summary>
    ''' Board positions for the load span; StartText and StopText show values under 20 as left
    ''' counts, over 20 as right counts measured from 40, and exactly 20 as "20", so 7 reads "7L"
    ''' and 25 reads "15R".
    ''' </summary>
    Private mStart As Integer
    Private mStop As Integer
    Private mLoads As Integer
    Private mSpeed As Integer
    Private mEndFootage As Single
    Private mDirection As Direction
    ''' <summary>
    ''' Links this screen to the one before it: StartFootage reads the previous screen's EndFootage,
    ''' which reads its own predecessor, so each value is recomputed by walking the whole chain back
    ''' to the first screen.
    ''' </summary>
    Private mPrevious As LoadScreen
    Private mPattern As Pattern
    Private mOldMath As Boolean

    Public Sub New(direction As Direction, pattern As Pattern)
        mDirection = direction
        mPattern = pattern

        ' The math mode is taken once here, so changing the pattern's MathType later has no effect
        ' on an existing screen.
        If mPattern.MathType = MathType.Old_Math Then
            mOldMath = True
        Else
            mOldMath = False
        End If
    End Sub

    Public Property Start() As Integer
        Get
            Return mStart
        End Get
        Set(value As Integer)
            mStart = value
        End Set
    End Property

    Public Property [Stop]() As Integer
        Get
            Return Me.mStop
        End Get
        Set(value As Integer)
            Me.mStop = value
        End Set
    End Property

    Public ReadOnly Property StartText() As String
        Get
            If mStart < 20 Then
                Return mStart.ToString() & "L"
            ElseIf mStart > 20 Then
                Return (40 - mStart).ToString() & "R"
            Else
                Return "20"
            End If
        End Get
    End Property

    Public ReadOnly Property StopText() As String
        Get
            If Me.mStop < 20 Then
                Return Me.mStop.ToString() & "L"
            ElseIf Me.mStop > 20 Then
                Return (40 - Me.mStop).ToString() & "R"
            Else
                Return "20"
            End If
        End Get
    End Property

    Public Property Loads() As Integer
        Get
            Return mLoads
        End Get
        Set(value As Integer)
            mLoads = value
        End Set
    End Property

    Public Property Speed() As Integer
        Get
            Return mSpeed
        End Get
        Set(value As Integer)
            mSpeed = value
        End Set
    End Property

    Public ReadOnly Property StartFootage() As Single
        Get
            ' A first screen starts at 0 when running forward and at the pattern's Travel when
            ' running in reverse.
            If mPrevious Is Nothing And mDirection = Direction.Forward Then
                Return 0
            ElseIf mPrevious Is Nothing Then
                Return mPattern.Travel
            Else
                Return mPrevious.EndFootage
            End If
        End Get
    End Property

    Public Property EndFootage() As Single
        Get
            ' New math is rounded to one decimal; old math is truncated to whole feet. A reverse
            ' screen with no predecessor always ends at RTravel, whatever its loads or speed.
            If Not mOldMath Then

                If mDirection = Direction.Forward Then
                    Return CSng(Math.Round(CDbl(NewMathForward), 1))
                Else
                    If mPrevious Is Nothing Then
                        Return mPattern.RTravel
                    Else
                        Return CSng(Math.Round(CDbl(NewMathReverse), 1))
                    End If
                End If
            Else
                If mDirection = Direction.Forward Then
                    Return OldMathForward()
                Else
                    If mPrevious Is Nothing Then
                        Return mPattern.RTravel
                    Else
                        Return OldMathReverse()
                    End If
                End If
            End If
        End Get
        Set(value As Single)
            ' The stored value is returned only when Loads is 0; otherwise the getter computes the
            ' footage.
            mEndFootage = value
        End Set
    End Property

    Public ReadOnly Property Crossed() As Integer
        Get
            ' Inclusive board count times loads: Start 3, Stop 10 and 2 loads give (10 - 3 + 1) *
            ' 2 = 16. Stop below Start gives a negative result.
            Return ((Me.mStop - mStart) + 1) * mLoads
        End Get
    End Property

    Public ReadOnly Property TotalOil() As Integer
        Get
            Return mPattern.FVPB * Crossed()
        End Get
    End Property

    Public ReadOnly Property FeetTravel() As Single
        Get
            ' Signed distance, negative for reverse screens, rounded through Decimal to one
            ' decimal place.
            Return CSng(Decimal.Round(CDec(EndFootage - StartFootage), 1))
        End Get
    End Property

    Public Property Direction() As Direction
        Get
            Return mDirection
        End Get
        Set(value As Direction)
            mDirection = value
        End Set
    End Property

    Friend Property PreviousLoadScreen() As LoadScreen
        Get
            Return mPrevious
        End Get
        Set(value As LoadScreen)
            mPrevious = value
        End Set
    End Property

    Private Function OldMathForward() As Single
        If mLoads <> 0 Then
            ' Whole feet are speed * loads * 1.7 / 12 truncated: speed 20 and 3 loads give 8.5,
            ' truncated to 8. The end is capped at the pattern's Travel.
            If CSng(Decimal.Truncate(mSpeed * mLoads * 1.7 / 12)) + StartFootage > mPattern.Travel Then
                Return mPattern.Travel
            Else
                Return CSng(Decimal.Truncate(mSpeed * mLoads * 1.7 / 12)) + StartFootage
            End If
        Else
            Return mEndFootage
        End If
    End Function

    Private Function OldMathReverse() As Single
        If mLoads <> 0 Then
            ' A result below zero is clamped to 0.
            If (StartFootage - CSng(Decimal.Truncate(mSpeed * mLoads * 1.7 / 12))) < 0 Then
                Return 0
            Else
                Return StartFootage - CSng(Decimal.Truncate(mSpeed * mLoads * 1.7 / 12))
            End If
        Else
            Return mEndFootage
        End If
    End Function

    Private Function NewMathForward() As Single

        If mLoads <> 0 Then
            If mPrevious Is Nothing Then
                ' New math works in tenths of a foot at 17/12 tenths per speed unit per load. The
                ' first forward screen counts one load fewer: speed 20 and 3 loads give 20 * 2 *
                ' 17 / 12 = 56.67, truncated to 56, so it ends at 5.6.
                Dim footage1 As Single = CSng(Decimal.Truncate(mSpeed * (mLoads - 1) * 17 / 12))
                Dim footage2 As Single = CSng((StartFootage * 10 + footage1) / 10)

                If footage2 > mPattern.Travel Then
                    Return mPattern.Travel
                Else
                    Return footage2
                End If
            Else

                ' Later forward screens use every load and are not capped at Travel: speed 20 and
                ' 3 loads add 85 tenths, or 8.5 feet.
                Dim footage1 As Single = CSng(Decimal.Truncate(mSpeed * mLoads * 17 / 12))
                Return CSng((StartFootage * 10 + footage1) / 10)
            End If
        Else
            Return mEndFootage
        End If
    End Function

    Private Function NewMathReverse() As Single

        Dim footage1 As Single = CSng(Decimal.Truncate(mSpeed * mLoads * 17 / 12))

        If mLoads <> 0 Then
            ' Starting at 40 with speed 20 and 3 loads gives (400 - 85) / 10 = 31.5. Any result
            ' under 1 foot becomes 0.
            Dim footage2 As Single = CSng((StartFootage * 10 - footage1) / 10)

            If footage2 < 1 Then
                Return 0
            Else
                Return footage2
            End If
        Else
            Return mEndFootage
        End If


    End Function

End Class
End Namespace
