''' <summary>
''' Walk Settings > Standard for the Walker models on the CPM2A controller: StandardSkippingCP1L's
''' screen and DM blocks, sent through PLC (Host Link C-mode at 9600) instead of PLCTC.
''' </summary>
Public Class StandardSkipping
    Inherits StandardSkippingCP1L

    Private WithEvents mCPM2A As PLC

    Friend Overrides Sub LoadPLC()
        mCPM2A = New PLC(CInt(My.Settings.Comm), 4000)
        Try
            mCPM2A.Open()
        Catch ex As Exception
            common.doBalloon(MLString.ml_string(1490, "Connection Failed, Check Settings and Try Again"), 5)
        End Try
    End Sub
    Protected Overrides Sub ClosePLC()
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
        mCPM2A.Write(PLC.MemoryType.DM, Initial, Values)
    End Sub

    ''' <summary>
    ''' PLC reports the start address as sent ("0310"), as PLCTC does for the CP1L models, so the
    ''' replies go to the same handlers.
    ''' </summary>
    Private Sub mCPM2A_ReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String, ByVal message As String, ByVal values() As Integer, ByVal valuesBCD() As Integer, ByVal stringValue As String) Handles mCPM2A.ReadDone
        mPLC_ReadDone(PLCTC.MemoryType.DM, Initial, message, values, Nothing)
    End Sub
    Private Sub mCPM2A_AfterReadDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mCPM2A.AfterReadDone
        mPLC_AfterReadDone(PLCTC.MemoryType.DM, Initial)
    End Sub
    Private Sub mCPM2A_AfterWriteDone(ByVal type As PLC.MemoryType, ByVal Initial As String) Handles mCPM2A.AfterWriteDone
        mPLC_AfterWriteDone(PLCTC.MemoryType.DM, Initial)
    End Sub

End Class
