' Builds the start-stop tables for a pattern by copying per-screen values from mPattern into the
' form's shared FStartStop and RStartStop arrays, with one method for the forward screens and one
' for the reverse screens. Each screen fills two consecutive slots: its Start value, then 40 minus
' its Stop value, so screen n occupies slots 2n and 2n+1 of the 30-slot array. Screens are read in
' order until the count given by ScreensUsed is reached, and every remaining slot is then set to
' 2. mPattern must already hold the screens to be read before either method is called, and both
' arrays need at least 30 elements.
Option Strict Off
Option Explicit On

Imports FarPoint.Excel
Imports FarPoint.Win.Spread
Imports C1.C1Excel
Imports C1.Win.C1Chart
Imports TALMERA.Jalmeria.DBHelper

Imports System.Data.OleDb

Imports NineRays.Win
Imports NineRays.Win.Widgets

Imports System


Imports TALMERA.SharedClass
Imports TALMERA.CommonData

Imports TALMERA.Jalmeria

Partial Public Class DesignerTC
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

#End Region

#Region "Custom Events"

#Region "LoadCompleted Event"
#End Region

#End Region

#Region "Declarations"

#End Region

#Region "Public Methods"

	''' <summary> Private Method ForwardStartStopDMValueArray
	''' Enters calculated value for X-axis start-stop (mm) in screen into the corresponding 
	''' field for the appropriate DM for transmission to the machine
	''' </summary>
	''' <param name="ScreensUsed"></param>
	''' -----------------------------------------------------------------------------
	Private Function ForwardStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer
		' i counts the screens written so far and is compared with ScreensUsed after each screen,
		' so the method stops right after the last requested screen.
		dim i As Integer = 0
		 ' Clearing all 30 slots to 0 first means that if reading a screen throws partway through,
		 ' the unwritten slots hold 0 rather than values from an earlier call. This call sits
		 ' outside the Try, so a null or shorter array fails here.
		 Array.Clear(FStartStop, 0, 30)

		Try
            ' Screen 0 fills slots 0 and 1. The second slot holds 40 minus Stop, not Stop itself,
            ' so a Stop of 12 is written as 28.
            FStartStop(0) = mPattern.Forwards(0).Start
            FStartStop(1) = 40 - mPattern.Forwards(0).Stop

            i += 1
			' With ScreensUsed = 1 only screen 0 is read and Forwards(1) onward are never touched,
			' so they need not exist.
			If i = ScreensUsed Then
				' Padding runs from the first unwritten slot through 29, so every slot is set
				' before the method returns.
				For x As Integer = 2 To 29
					FStartStop(x) = 2
				Next
				' For any count from 1 to 14 the result is the padding value 2, because slot 29
				' has just been padded. Only a count of exactly 15 returns a value taken from the
				' pattern.
				Return FStartStop(29)
			End If

            ' Each later block repeats the same step for the next screen: screen k goes to slots
            ' 2k and 2k+1, and padding starts at 2k+2. For example, ScreensUsed = 3 writes slots 0
            ' to 5 from screens 0 to 2, pads slots 6 to 29 with 2 and returns 2.
            FStartStop(2) = mPattern.Forwards(1).Start
            FStartStop(3) = 40 - mPattern.Forwards(1).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 4 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(4) = mPattern.Forwards(2).Start
            FStartStop(5) = 40 - mPattern.Forwards(2).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 6 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(6) = mPattern.Forwards(3).Start
            FStartStop(7) = 40 - mPattern.Forwards(3).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 8 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(8) = mPattern.Forwards(4).Start
            FStartStop(9) = 40 - mPattern.Forwards(4).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 10 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(10) = mPattern.Forwards(5).Start
            FStartStop(11) = 40 - mPattern.Forwards(5).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 12 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(12) = mPattern.Forwards(6).Start
            FStartStop(13) = 40 - mPattern.Forwards(6).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 14 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(14) = mPattern.Forwards(7).Start
            FStartStop(15) = 40 - mPattern.Forwards(7).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 16 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(16) = mPattern.Forwards(8).Start
            FStartStop(17) = 40 - mPattern.Forwards(8).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 18 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(18) = mPattern.Forwards(9).Start
            FStartStop(19) = 40 - mPattern.Forwards(9).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 20 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(20) = mPattern.Forwards(10).Start
            FStartStop(21) = 40 - mPattern.Forwards(10).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 22 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(22) = mPattern.Forwards(11).Start
            FStartStop(23) = 40 - mPattern.Forwards(11).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 24 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(24) = mPattern.Forwards(12).Start
            FStartStop(25) = 40 - mPattern.Forwards(12).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 26 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            FStartStop(26) = mPattern.Forwards(13).Start
            FStartStop(27) = 40 - mPattern.Forwards(13).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 28 To 29
					FStartStop(x) = 2
				Next
				Return FStartStop(29)
			End If

            ' The fifteenth screen fills the last two slots, so nothing is left to pad.
            FStartStop(28) = mPattern.Forwards(14).Start
	        FStartStop(29) = 40 - mPattern.Forwards(14).Stop
	        i += 1
            ' With ScreensUsed = 15 the result is 40 minus Forwards(14).Stop; a Stop of 5 returns
            ' 35.
            If i = ScreensUsed Then
                Return FStartStop(29)
			End If

        Catch ex As Exception
            Throw
        End Try

        ' This is reached when ScreensUsed is 0, negative or above 15, after all 15 screens have
        ' been written. An error while reading a screen is passed on to the caller.
        Return 0

	End Function

	''' <summary> Private Method ReverseStartStopDMValueArray
	''' Enters calculated value for X-axis start-stop (mm) into the corresponding 
	''' field for the appropriate DM for transmission to the machine
	''' </summary>
	''' <param name="ScreensUsed"></param>
	''' -----------------------------------------------------------------------------
	Private Function ReverseStartStopDMValueArray(ByVal ScreensUsed As Integer) As Integer

		' Uses the same counter and two-slots-per-screen layout as the forward method, but reads
		' mPattern.Reverses into RStartStop. Each method writes only its own array.
		dim i As Integer = 0
		 ' Clearing before the Try works as in the forward method: a failure on a reverse screen
		 ' leaves the later slots at 0.
		 Array.Clear(RStartStop, 0, 30)
		 
        Try
            ' Reverse screen 0 goes to slots 0 and 1 as Start, then 40 minus Stop; a Start of 3
            ' and a Stop of 10 give 3 and 30.
            RStartStop(0) = mPattern.Reverses(0).Start
            RStartStop(1) = 40 - mPattern.Reverses(0).Stop

            i += 1
			' Returning as soon as the count is reached keeps later Reverses entries from being
			' read, so Reverses needs no more entries than ScreensUsed.
			If i = ScreensUsed Then
				For x As Integer = 2 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            ' Every block from here on follows the same pattern, moving two slots further along
            ' for each reverse screen.
            RStartStop(2) = mPattern.Reverses(1).Start
            RStartStop(3) = 40 - mPattern.Reverses(1).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 4 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(4) = mPattern.Reverses(2).Start
            RStartStop(5) = 40 - mPattern.Reverses(2).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 6 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(6) = mPattern.Reverses(3).Start
            RStartStop(7) = 40 - mPattern.Reverses(3).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 8 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(8) = mPattern.Reverses(4).Start
            RStartStop(9) = 40 - mPattern.Reverses(4).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 10 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(10) = mPattern.Reverses(5).Start
            RStartStop(11) = 40 - mPattern.Reverses(5).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 12 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(12) = mPattern.Reverses(6).Start
            RStartStop(13) = 40 - mPattern.Reverses(6).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 14 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(14) = mPattern.Reverses(7).Start
            RStartStop(15) = 40 - mPattern.Reverses(7).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 16 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(16) = mPattern.Reverses(8).Start
            RStartStop(17) = 40 - mPattern.Reverses(8).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 18 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(18) = mPattern.Reverses(9).Start
            RStartStop(19) = 40 - mPattern.Reverses(9).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 20 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(20) = mPattern.Reverses(10).Start
            RStartStop(21) = 40 - mPattern.Reverses(10).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 22 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(22) = mPattern.Reverses(11).Start
            RStartStop(23) = 40 - mPattern.Reverses(11).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 24 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(24) = mPattern.Reverses(12).Start
            RStartStop(25) = 40 - mPattern.Reverses(12).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 26 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            RStartStop(26) = mPattern.Reverses(13).Start
            RStartStop(27) = 40 - mPattern.Reverses(13).Stop
            i += 1
            If i = ScreensUsed Then
				For x As Integer = 28 To 29
					RStartStop(x) = 2
				Next
				Return RStartStop(29)
			End If

            ' The last reverse screen fills slots 28 and 29, so no padding follows.
            RStartStop(28) = mPattern.Reverses(14).Start
            RStartStop(29) = 40 - mPattern.Reverses(14).Stop
            i += 1
            ' Only ScreensUsed = 15 reaches this return, which gives 40 minus Reverses(14).Stop.
            If i = ScreensUsed Then
                Return RStartStop(29)
			End If

        Catch ex As Exception
            Throw
        End Try

        ' The result is 0 for a ScreensUsed outside 1 to 15. An error while reading a reverse
        ' screen is passed on to the caller.
        Return 0

	End Function


#End Region

End Class
