''' <summary>
''' 7 Day Planner of the other Kustodian families (CPM2A controller): SevenDayCP1L's screen and DM
''' blocks, sent through PLC (Host Link C-mode at 9600) instead of PLCTC.
''' </summary>
Public Class frm7DayPlanner
    Inherits SevenDayCP1L

    ''' <summary>
    ''' Declared WithEvents so the three handlers below receive this port's events. It is Nothing
    ''' until LoadPLC runs and again after ClosePLC.
    ''' </summary>
    Private WithEvents mCPM2A As PLC

    Friend Overrides Sub LoadPLC()
        mCPM2A = New PLC(CInt(My.Settings.Comm), 4000)
        Try
            mCPM2A.Open()
        Catch ex As Exception
            ' When opening fails, the error is only shown for 3 seconds, and mCPM2A keeps the
            ' unopened PLC object.
            doBalloon(ml_string(1490, "Connection Failed, Check Settings and Try Again"), 3)
        End Try
    End Sub
    Protected Overrides Sub ClosePLC()
        ' Any exception is swallowed, including the one raised when the port was never created.
        Try
            mCPM2A.Close()
            mCPM2A.Dispose()
            mCPM2A = Nothing
        Catch ex As Exception
        End Try
    End Sub
    Protected Overrides Sub ReadDM(ByVal Initial As String, ByVal Length As Integer)
        mCPM2A.Read(PLC.MemoryType.DM, Initial, Length)
    End Sub
    Protected Overrides Sub WriteDM(ByVal Initial As String, ByVal Length As Integer, ByVal Values() As Integer)
        ' Length is not passed on; the write covers Values as given.
        mCPM2A.Write(PLC.MemoryType.DM, Initial, Values)
    End Sub

    Private Sub mCPM2A_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mCPM2A.ReadDone
        ' Passes the reply to the base handler with the type DM. The string argument is Nothing,
        ' so the values array carries the data, and valuesBCD and stringValue are dropped.
        mPLC_ReadDone(PLCTC.MemoryType.DM, Initial, message, values, Nothing)
    End Sub
    Private Sub mCPM2A_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mCPM2A.AfterReadDone
        mPLC_AfterReadDone(PLCTC.MemoryType.DM, Initial)
    End Sub
    Private Sub mCPM2A_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mCPM2A.AfterWriteDone
        mPLC_AfterWriteDone(PLCTC.MemoryType.DM, Initial)
    End Sub

End Class
