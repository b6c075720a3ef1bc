' Models one screen of a lane pattern, covering boards Start through Stop for a number of loads at
' a given speed. Each screen is linked to the one before it through PreviousLoadScreen. A screen's
' StartFootage is the previous screen's EndFootage, so reading any footage walks back along the
' chain to the first screen. A forward chain begins at 0 and a reverse chain begins at the
' pattern's Travel. Oil totals multiply Crossed, which is boards times loads, by either this
' screen's MicsPerLoad or the pattern's FVPB.
Namespace Jalmeria

    Public Class LoadScreenMicsPerLoad
        Dim mStart As Integer
        Dim mStop As Integer
        Dim mLoads As Integer
        Dim mSpeed As Integer
        ''' <summary>
        ''' Set through EndFootage but only returned when Loads is 0. Otherwise EndFootage is always
        ''' computed.
        ''' </summary>
        Dim mEndFootage As Single
        Dim mMicsPerLoad As Integer
        Dim mDirection As Direction
        Dim mPrevious As LoadScreenMicsPerLoad
        Dim mPattern As PatternMicsPerLoad

        Public Sub New(ByVal direction As Direction, ByVal pattern As PatternMicsPerLoad)
            mDirection = direction
            mPattern = pattern
        End Sub

        Public Property Start() As Integer
            Get
                Return mStart
            End Get
            Set(ByVal Value As Integer)
                mStart = Value
            End Set
        End Property

        Public Property [Stop]() As Integer
            Get
                Return mStop
            End Get
            Set(ByVal Value As Integer)
                mStop = Value
            End Set
        End Property

        ''' <summary>
        ''' A value below 20 gets an "L" suffix, 20 is shown bare, and a value above 20 is shown as
        ''' 40 minus the value with "R": 25 gives "15R".
        ''' </summary>
        Public ReadOnly Property StartText() As String
            Get
                Select Case mStart
                    Case Is < 20
                        Return mStart.ToString & "L"
                    Case Is > 20
                        Return (40 - mStart).ToString & "R"
                    Case 20
                        Return mStart.ToString
                End Select
            End Get
        End Property

        Public ReadOnly Property StopText() As String
            Get
                Select Case mStop
                    Case Is < 20
                        Return mStop.ToString & "L"
                    Case Is > 20
                        Return (40 - mStop).ToString & "R"
                    Case 20
                        Return mStop.ToString
                End Select
            End Get
        End Property

        Public Property Loads() As Integer
            Get
                Return mLoads
            End Get
            Set(ByVal Value As Integer)
                mLoads = Value
            End Set
        End Property

        Public Property Speed() As Integer
            Get
                Return mSpeed
            End Get
            Set(ByVal Value As Integer)
                mSpeed = Value
            End Set
        End Property

        Public ReadOnly Property StartFootage() As Single
            Get
                ' Start is not used here. The footage comes only from direction and chain
                ' position, and a later screen triggers its predecessor's EndFootage calculation.
                If mPrevious Is Nothing And mDirection = Direction.Forward Then
                    'tricky, pattern starts are usually 0 
                    Return 0
                ElseIf mPrevious Is Nothing Then 'reverse
                    Return mPattern.Travel
                Else
                    Return mPrevious.EndFootage
                End If
            End Get
        End Property

        Public Property EndFootage() As Single
            Get
                Select Case mDirection
                    Case Direction.Forward
                        'Forward     
                        Return System.Math.Round(NewMathForward(), 1)
                    Case Else
                        'Reverse
                        If mPrevious Is Nothing Then
                            'it's the first screen out of the shoot, but all subsequent screens pass though here, they are 
                            'driven by the mPrevious.EndFootage as the next screens mStartFootage
                            Return mPattern.RTravel
                        Else
                            Return System.Math.Round(NewMathReverse(), 1)
                        End If
                End Select
            End Get

            Set(ByVal Value As Single)
                mEndFootage = Value
            End Set
        End Property

        Public Property MicsPerLoad() As Integer
            Get
                Return mMicsPerLoad
            End Get
            Set(ByVal Value As Integer)
                mMicsPerLoad = Value
            End Set
        End Property

        Public ReadOnly Property Crossed() As Integer
            Get
                ' Counts boards inclusively: Start 10, Stop 15, Loads 3 gives 6 × 3 = 18.
                Return (mStop - mStart + 1) * mLoads
            End Get
        End Property

        Public ReadOnly Property TotalOilMicsPerBoard() As Integer
            Get
                Return mMicsPerLoad * Crossed
            End Get
        End Property

        Public ReadOnly Property TotalOil() As Integer
            Get
                Return mPattern.FVPB * Crossed
            End Get
        End Property

        Public ReadOnly Property FeetTravel() As Single
            Get
                ' Converts to Decimal to round the difference to one place: 3.4 minus 0 gives 3.4.
                Return Decimal.Round(CDec(EndFootage - StartFootage), 1)
            End Get
        End Property

        Public Property Direction() As Direction
            Get
                Return mDirection
            End Get
            Set(ByVal Value As Direction)
                mDirection = Value
            End Set
        End Property

        Friend Property PreviousLoadScreen() As LoadScreenMicsPerLoad
            Get
                Return mPrevious
            End Get
            Set(ByVal Value As LoadScreenMicsPerLoad)
                mPrevious = Value
            End Set
        End Property

        Private Function NewMathForward() As Single

            'last change speed in feet per second 
            If mLoads <> 0 Then

                Dim StartSumOffset As Single
                Dim FootAge As Single
                'verified for an open jump
                If Me.PreviousLoadScreen Is Nothing Then

                    ' The offset is counted in tenths of a foot. The first screen uses Loads-1, so
                    ' its first load adds nothing. For example, Speed 12 and Loads 3 give
                    ' (12×2×17)/12 = 34, so FootAge is 3.4.
                    StartSumOffset = Decimal.Truncate((Speed * (Loads - 1) * 17) / 12)

                    FootAge = ((StartFootage * 10) + StartSumOffset) / 10

                    ' Only the first forward screen is capped at Travel. Later screens can run
                    ' past it.
                    If FootAge > mPattern.Travel Then
                        Return mPattern.Travel
                    Else
                        Return FootAge
                    End If
                Else


                    ' Later screens count every load. Speed 12 and Loads 3 give 51, which adds 5.1
                    ' feet to the start.
                    StartSumOffset = Decimal.Truncate((Speed * (Loads) * 17) / 12)

                    FootAge = ((StartFootage * 10) + StartSumOffset) / 10

                    Return FootAge
                End If
            Else
                'If number of loads is 0
                Return mEndFootage
            End If

        End Function

        Private Function NewMathReverse() As Single

            'last change speed in feet per second 
            Dim StartSumOffset As Single
            Dim FootAge As Single

            ' Calculated before the Loads check. With 0 loads it would be 0 anyway, and
            ' mEndFootage is returned instead.
            StartSumOffset = Decimal.Truncate((Speed * (Loads) * 17) / 12)

            If mLoads <> 0 Then

                ' Reached only by screens that have a predecessor, because EndFootage returns
                ' RTravel for the first one. For example, a start of 40.0 with Speed 10 and Loads
                ' 2 gives 28, so FootAge is 37.2.
                FootAge = ((StartFootage * 10) - StartSumOffset) / 10

                ' A footage below 1 foot is clamped to 0, so 0.6 becomes 0.
                If FootAge < 1 Then
                    Return 0
                Else
                    Return FootAge
                End If
            Else
                Return mEndFootage
            End If

        End Function

    End Class

End Namespace
