''' <summary>
''' 7 Day Planner of the Kustodian models on the CP1L controller: SevenDayPlanner over PLCTC, which
''' reports these models' start addresses in decimal ("0304") instead of hex.
''' </summary>
Public Class SevenDayCP1L
    Inherits SevenDayPlanner

    Protected Overrides Function DMAddress(ByVal Initial As String) As String
        Return CInt(Initial).ToString
    End Function

End Class
