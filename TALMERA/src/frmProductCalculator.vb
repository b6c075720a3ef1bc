''' <summary>
''' Works out how many containers and cases of conditioner, liquid cleaner, solid cleaner and cloth
''' a number of lanes uses per 30-day month and per 365-day year. The Calculate click reads the
''' drop-down lists into the shared fields, then runs the usage routines, each of which computes its
''' totals and writes them to its own text boxes. Load fills the lists and picks defaults. Every
''' count is rounded up with Int plus 1, so a result of exactly 2.0 still shows 3.
''' </summary>
Public Class frmProductCalculator

    Private Lanes As Integer
    Private VolumePerLane As Double
    Private CondPerDay As Double
    Private CleanPerDay As Double
    ''' <summary>
    ''' Holds the dilution read from drpDilution; CleanerUsage reads it, and CleanerUsageByCaps
    ''' hides it with a local of the same name.
    ''' </summary>
    Private Ratio As Double
    Const mLperContainer = 4730
    Const CleanerPerLane = 0.05
    Const ClothPerCase = 4
    Const CondPerCase = 4
    Const CleanerPerCase = 2
    Const ClothPerLane = 0.002857142857142857
    Private ConditionerPerMonth As Double
    Private CleanerPerMonth As Double
    Private ConditionerPerYear As Double
    Private CleanerPerYear As Double
    Private ClothPerMonth As Double
    Private ClothPerYear As Double

    Private Sub ConditionerUsage()

        ' With 10 lanes, 30 per lane and 1 conditioning a day: 10*30*1*30/4730 ≈ 1.90, shown as 2
        ' containers and Int(1.90/4)+1 = 1 case.
        ConditionerPerMonth = Lanes * VolumePerLane * CondPerDay * 30 / mLperContainer
        ConditionerPerYear = Lanes * VolumePerLane * CondPerDay * 365 / mLperContainer

        txtCondPerMonthConatiner.Text = Int(ConditionerPerMonth) + 1
        txtCondPerYearContainer.Text = Int(ConditionerPerYear) + 1

        txtCondPerMonthCase.Text = Int(ConditionerPerMonth / CondPerCase) + 1
        ' Yearly cases are derived from ConditionerPerYear.
        txtCondPerYearCase.Text = Int(ConditionerPerYear / CondPerCase) + 1

    End Sub

    Private Sub CleanerUsageByCaps(ByVal caps As Integer)

        ' A caps value outside 1 to 5 leaves Ratio at 0, so the divisor becomes 5.
        Dim Ratio As Integer

        Select Case caps
            Case 1
                Ratio = 10
            Case 2
                Ratio = 7
            Case 3
                Ratio = 6
            Case 4
                Ratio = 5
            Case 5
                Ratio = 4
        End Select
        ' With 10 lanes, 1 cleaning a day and caps 5 (Ratio 4): 10*1*0.05*30/25 = 0.6, shown as 1
        ' container and 1 case.
        CleanerPerMonth = Lanes * CleanPerDay * CleanerPerLane * 30 / (5 * (Ratio + 1))
        CleanerPerYear = Lanes * CleanPerDay * CleanerPerLane * 365 / (5 * (Ratio + 1))

        txtCleanByCapPerMonthContainer.Text = Int(CleanerPerMonth) + 1
        txtCleanByCapPerYearContainer.Text = Int(CleanerPerYear) + 1

        txtCleanByCapPerMonthCase.Text = Int(CleanerPerMonth / CleanerPerCase) + 1
        txtCleanByCapPerYearCase.Text = Int(CleanerPerYear / CleanerPerCase) + 1

    End Sub
    Private Sub CleanerUsage()

        ' Uses the dilution field; at dilution 1 the divisor is 10.
        CleanerPerMonth = Lanes * CleanPerDay * CleanerPerLane * 30 / (5 * (Ratio + 1))
        CleanerPerYear = Lanes * CleanPerDay * CleanerPerLane * 365 / (5 * (Ratio + 1))

        txtCleanPerMonthContainer.Text = Int(CleanerPerMonth) + 1
        txtCleanPerYearContainer.Text = Int(CleanerPerYear) + 1

        txtCleanPerMonthCase.Text = Int(CleanerPerMonth / CleanerPerCase) + 1
        txtCleanPerYearCase.Text = Int(CleanerPerYear / CleanerPerCase) + 1

    End Sub

    Private Sub SolidCleanerUsage()

        ' CInt throws unless the tablet text is a whole number. Load limits the list to 4–8. With
        ' 10 lanes, 1 cleaning and 4 tablets: 10*1*4*160*30/9463.5 ≈ 20.29, giving 21 containers
        ' and 1 case.
        CleanerPerMonth = Lanes * CleanPerDay * CInt(cboTablets.Text) * 160 * 30 / 9463.5
        CleanerPerYear = Lanes * CleanPerDay * CInt(cboTablets.Text) * 160 * 365 / 9463.5


        txtSolidCleanPerMonthContainer.Text = Int(CleanerPerMonth) + 1
        txtSolidCleanPerYearContainer.Text = Int(CleanerPerYear) + 1

        ' Int plus 1 rounds up, as the other case counts do.
        txtSolidCleanPerMonthCase.Text = 1 + Int(CleanerPerMonth / 80)
        txtSolidCleanPerYearCase.Text = 1 + Int(CleanerPerYear / 80)

    End Sub
    Private Sub ClothUsage()

        ' Dividing by ClothPerCase makes the result a case count, so no container boxes are
        ' filled.
        ClothPerMonth = Lanes * CleanPerDay * ClothPerLane * 30 / ClothPerCase
        ClothPerYear = Lanes * CleanPerDay * ClothPerLane * 365 / ClothPerCase

        txtClothPerMonthCase.Text = Int(ClothPerMonth) + 1
        txtCothPerYearCase.Text = Int(ClothPerYear) + 1

    End Sub

    Private Sub cmdCalculate_Click(sender As Object, e As EventArgs) Handles cmdCalculate.Click

        ' Val reads leading digits and returns 0 for text with none.
        Lanes = Val(drpLane.Text)
        VolumePerLane = Val(drpConditioner.Text)
        CondPerDay = Val(drpConditionings.Text)
        CleanPerDay = Val(drpCleanings.Text)
        Ratio = Val(drpDilution.Text)

        ' All fields are set first because every routine reads them. CleanerPerMonth and
        ' CleanerPerYear are overwritten in turn, and after the last call they hold the caps
        ' figures.
        ConditionerUsage()
        CleanerUsage()
        ClothUsage()
        SolidCleanerUsage()
        CleanerUsageByCaps(cboCaps.Text)

    End Sub

    Private Sub frmProduct_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        For i = 1 To 120

            drpLane.Items.Add(i)

            If i >= 10 And i <= 100 Then
                drpConditioner.Items.Add(i)
            End If
            If i >= 1 And i <= 10 Then
                drpConditionings.Items.Add(i)
            End If
            If i >= 1 And i <= 10 Then
                drpCleanings.Items.Add(i)
            End If

            If i >= 1 And i <= 20 Then
                drpDilution.Items.Add(i)
            End If

            If i >= 4 And i <= 8 Then
                cboTablets.Items.Add(i)
            End If
            If i >= 1 And i <= 5 Then
                cboCaps.Items.Add(i)
            End If

        Next

        drpLane.Text = My.Settings.Lanes

        ' drpConditioner starts at 10, so index 20 selects 30; the other lists select their first
        ' item.
        drpConditioner.SelectedIndex = 20
        drpConditionings.SelectedIndex = 0
        drpCleanings.SelectedIndex = 0
        drpDilution.SelectedIndex = 0
        cboTablets.SelectedIndex = 0
        cboCaps.SelectedIndex = 0
    End Sub

End Class
