Namespace Jalmeria
''' <summary>
''' Lookup helpers that turn a machine number or a MachineAndModel value into a formula type, a
''' family or display text. Each helper keeps its own ranges or cases, so adding a model means
''' editing GetMathType, GetMachine and both text functions together.
''' </summary>
Public Module Machines


    ''' <summary>
    ''' Maps a machine number to the oil formula it uses. Any number outside the listed ranges falls
    ''' through to Old_Math, including negatives and gaps such as 33 to 79 or 323 to 364.
    ''' </summary>
    Public Function GetMathType(laneMachine As Integer) As MathType
        ' VB's And binds tighter than Or, so each pair of comparisons forms one inclusive range
        ' without extra parentheses.
        If laneMachine >= 3 And laneMachine <= 32 Or _
                laneMachine >= 300 And laneMachine <= 322 Or _
                laneMachine >= 80 And laneMachine <= 85 Or _
                laneMachine >= 120 And laneMachine <= 125 Or _
                laneMachine >= 160 And laneMachine <= 168 Or _
                laneMachine >= 180 And laneMachine <= 190 Or _
                laneMachine >= 200 And laneMachine <= 257 Then
            ' These ranges do not line up with the families in GetMachine. For example, 86 to 106
            ' is Phoenix S Model B but old math, 323 to 364 is Standard but old math, and 250 to
            ' 257 is IONTC but new math.
            Return MathType.New_Math
        Else
            ' Old_Math is the only value LoadScreen's constructor checks for. A pattern whose
            ' MathType equals it makes each of its screens use the whole-foot OldMathForward and
            ' OldMathReverse formulas instead of the tenths-based new-math ones.
            Return MathType.Old_Math
        End If
    End Function

    ''' <summary>
    ''' Maps a machine number to its family. The branches depend on their order: the open-ended
    ''' "&gt;= 250" test must stay after the 300 to 364 test, or every Standard number would come
    ''' back as IONTC.
    ''' </summary>
    Public Function GetMachine(laneMachine As Integer) As Machine
        ' The tests run top to bottom and the first match returns. The bounded ranges here (15 to
        ' 49, 0 to 14, 300 to 364, 80 to 119, 120 to 159, 175 to 199, 160 to 174, 200 to 249)
        ' never overlap one another, so they can be reordered among themselves without changing
        ' any result.
        If laneMachine >= 15 And laneMachine <= 49 Then
            ' GetMathType splits this family: 15 to 32 give New_Math, while 33 to 49 give
            ' Old_Math. Example: 40 returns KustodianPlus, and GetMathType gives it Old_Math.
            Return Machine.KustodianPlus
        ElseIf laneMachine >= 0 And laneMachine <= 14 Then
            ' Zero counts here, but GetMathType's new-math range starts at 3. So 0, 1 and 2 are
            ' Kustodian with Old_Math, and 3 to 14 are Kustodian with New_Math.
            Return Machine.Kustodian
        ElseIf laneMachine >= 300 And laneMachine <= 364 Then
            ' Both bounds are inclusive, so 300 and 364 are Standard. 365 is the first number past
            ' this range and falls to the open-ended IONTC branch below.
            Return Machine.Standard
        ElseIf laneMachine >= 80 And laneMachine <= 119 Then
            ' Example: 82 gives PhoenixSModelB with New_Math from GetMathType, and 110 gives
            ' PhoenixSModelB with Old_Math.
            Return Machine.PhoenixSModelB
        ElseIf laneMachine >= 120 And laneMachine <= 159 Then
            ' Only 120 to 125 of this range pass GetMathType's new-math test, so 126 to 159 come
            ' back as PhoenixSModelC with Old_Math.
            Return Machine.PhoenixSModelC
        ElseIf laneMachine >= 175 And laneMachine <= 199 Then
            ' This range is tested before 160 to 174 even though it lies above it. The two don't
            ' touch, so the order has no effect. GetMathType gives New_Math only for 180 to 190,
            ' which leaves 175 to 179 and 191 to 199 on old math.
            Return Machine.KustodianWalker
        ElseIf laneMachine >= 160 And laneMachine <= 174 Then
            ' 160 to 168 pass GetMathType's new-math test, and 169 to 174 do not. Example: 170
            ' gives KustodianION with Old_Math.
            Return Machine.KustodianION
        ElseIf laneMachine >= 200 And laneMachine <= 249 Then
            ' All of 200 to 249 lies inside GetMathType's 200 to 257 range, so every WalkerTC
            ' number maps to New_Math.
            Return Machine.WalkerTC
        ElseIf laneMachine >= 250 Then
            ' With no upper bound, this catches 250 to 299 and everything from 365 up to the
            ' largest Integer. Example: 1000 gives IONTC, and because 1000 is outside every range
            ' in GetMathType, it also gives Old_Math.
            Return Machine.IONTC
        Else
            ' Only negative numbers and 50 to 79 reach this branch, the two gaps that no test
            ' above covers. They share the Kustodian result with 0 to 14, so a Kustodian result
            ' does not prove the number was in 0 to 14. Example: -5 and 60 both return Kustodian
            ' and, through GetMathType, Old_Math.
            Return Machine.Kustodian
        End If
    End Function


    ''' <summary>
    ''' Builds the full label for a model: family, version code and the formula in parentheses. The
    ''' "( New Math )" or "( Old Math )" suffix is fixed text in each case and is not taken from
    ''' GetMathType, so changing a model's formula means editing its label here too.
    ''' </summary>
    Public Function EnumToMachineAndModelString(ByVal machine As MachineAndModel) As String
        ' Any MachineAndModel value without a Case below returns this empty string, so a newly
        ' added enum member shows a blank label until it gets a case.
        Dim returnValue As String = ""
        ' Select Case compares the enum's underlying values and runs only the first Case that
        ' matches. The cases are not in enum order, and their order matters only where the range
        ' Case at the end could also cover a member listed earlier; that member keeps its explicit
        ' label.
        Select Case machine
            Case MachineAndModel.IONM30
                ' IONTC and WalkerTC labels have no space before the parenthesis, while the other
                ' families do. Keep the exact text if labels are compared or parsed elsewhere.
                returnValue = "IONTC M30( New Math )"
            ' Each IONTC label is the family word, the model code and the suffix. Every IONTC case
            ' here carries a new-math label.
            Case MachineAndModel.IONM31
                returnValue = "IONTC M31( New Math )"
            Case MachineAndModel.IONM32
                returnValue = "IONTC M32( New Math )"
            Case MachineAndModel.IONM33
                returnValue = "IONTC M33( New Math )"
            ' IONM33A and IONM31A come after IONM33, out of code order. Each Case names one
            ' distinct member, so the order changes no result.
            Case MachineAndModel.IONM33A
                returnValue = "IONTC M33A( New Math )"
            Case MachineAndModel.IONM31A
                returnValue = "IONTC M31A( New Math )"
            Case MachineAndModel.IONM28
                returnValue = "IONTC M28( New Math )"
            Case MachineAndModel.IONM29
                returnValue = "IONTC M29( New Math )"
            ' The WalkerTC labels mirror the IONTC ones with the same model codes, plus M32L,
            ' which has no IONTC counterpart among these cases.
            Case MachineAndModel.WalkerM30
                returnValue = "WalkerTC M30( New Math )"
            Case MachineAndModel.WalkerM31
                returnValue = "WalkerTC M31( New Math )"
            Case MachineAndModel.WalkerM32
                returnValue = "WalkerTC M32( New Math )"
            Case MachineAndModel.WalkerM33
                returnValue = "WalkerTC M33( New Math )"
            Case MachineAndModel.WalkerM33A
                returnValue = "WalkerTC M33A( New Math )"
            Case MachineAndModel.WalkerM31A
                returnValue = "WalkerTC M31A( New Math )"
            Case MachineAndModel.WalkerM32L
                returnValue = "WalkerTC M32L( New Math )"
            Case MachineAndModel.WalkerM28
                returnValue = "WalkerTC M28( New Math )"
            Case MachineAndModel.WalkerM29
                returnValue = "WalkerTC M29( New Math )"
            Case MachineAndModel.Kustodian7R
                returnValue = "Kustodian 7R ( New Math )"
            Case MachineAndModel.Kustodian8R
                returnValue = "Kustodian 8R ( New Math )"
            Case MachineAndModel.Kustodian9A
                returnValue = "Kustodian 9A ( New Math )"
            Case MachineAndModel.Kustodian9D
                returnValue = "Kustodian 9D ( New Math )"
            Case MachineAndModel.Kustodian9E
                returnValue = "Kustodian 9E ( New Math )"
            Case MachineAndModel.Kustodian9F
                returnValue = "Kustodian 9F ( New Math )"
            Case MachineAndModel.Kustodian9G
                returnValue = "Kustodian 9G ( New Math )"
            Case MachineAndModel.Kustodian9H
                returnValue = "Kustodian 9H ( New Math )"
            Case MachineAndModel.Kustodian9K
                returnValue = "Kustodian 9K ( New Math )"
            Case MachineAndModel.Kustodian9L
                returnValue = "Kustodian 9L ( New Math )"
            ' Kustodian and Kustodian Plus share version codes such as 9K and 9L. Only the family
            ' words in this label tell them apart.
            Case MachineAndModel.KustodianPlus9K
                ' Every Kustodian Plus case in this function carries a new-math label, including
                ' the A1 to A3 codes listed after the 9-series.
                returnValue = "Kustodian Plus 9K ( New Math )"
            Case MachineAndModel.KustodianPlus9L
                returnValue = "Kustodian Plus 9L ( New Math )"
            Case MachineAndModel.KustodianPlus9M
                returnValue = "Kustodian Plus 9M ( New Math )"
            Case MachineAndModel.KustodianPlus9N
                returnValue = "Kustodian Plus 9N ( New Math )"
            Case MachineAndModel.KustodianPlus9O
                returnValue = "Kustodian Plus 9O ( New Math )"
            Case MachineAndModel.KustodianPlus9P
                returnValue = "Kustodian Plus 9P ( New Math )"
            Case MachineAndModel.KustodianPlus9Q
                returnValue = "Kustodian Plus 9Q ( New Math )"
            Case MachineAndModel.KustodianPlus9R
                returnValue = "Kustodian Plus 9R ( New Math )"
            Case MachineAndModel.KustodianPlus9S
                returnValue = "Kustodian Plus 9S ( New Math )"
            Case MachineAndModel.KustodianPlus9T
                returnValue = "Kustodian Plus 9T ( New Math )"
            Case MachineAndModel.KustodianPlus9U
                returnValue = "Kustodian Plus 9U ( New Math )"
            Case MachineAndModel.KustodianPlus9W
                returnValue = "Kustodian Plus 9W ( New Math )"
            Case MachineAndModel.KustodianPlus9X
                returnValue = "Kustodian Plus 9X ( New Math )"
            Case MachineAndModel.KustodianPlus9Y
                returnValue = "Kustodian Plus 9Y ( New Math )"
            Case MachineAndModel.KustodianPlus9Z
                returnValue = "Kustodian Plus 9Z ( New Math )"
            Case MachineAndModel.KustodianPlusA1
                returnValue = "Kustodian Plus A1 ( New Math )"
            Case MachineAndModel.KustodianPlusA2
                returnValue = "Kustodian Plus A2 ( New Math )"
            Case MachineAndModel.KustodianPlusA3
                returnValue = "Kustodian Plus A3 ( New Math )"
            ' Within one family the suffix varies by model, so the family alone does not decide
            ' the formula. Here 7P, 8L and 8K are old math while 7R, 8R and 9A to 9L are new math.
            Case MachineAndModel.Kustodian7P
                returnValue = "Kustodian 7P ( Old Math )"
            Case MachineAndModel.Kustodian8L
                returnValue = "Kustodian 8L ( Old Math )"
            Case MachineAndModel.Kustodian8K
                returnValue = "Kustodian 8K ( Old Math )"
            ' The Standard labels are mixed. S3003 to S3008, the E codes from E1003 upward, VB818
            ' and SE918 are new math. S3002, E1001, E1002, SE919, the SE90x codes and VB803 to
            ' VB808 are old math.
            Case MachineAndModel.StandardS3003
                returnValue = "Standard S3003 ( New Math )"
            Case MachineAndModel.StandardS3004
                returnValue = "Standard S3004 ( New Math )"
            Case MachineAndModel.StandardS3005
                returnValue = "Standard S3005 ( New Math )"
            Case MachineAndModel.StandardS3006
                returnValue = "Standard S3006 ( New Math )"
            Case MachineAndModel.StandardS3007
                returnValue = "Standard S3007 ( New Math )"
            Case MachineAndModel.StandardS3008
                returnValue = "Standard S3008 ( New Math )"
            ' Every E code from E1003 upward in this listing has a new-math label, while E1001 and
            ' E1002 further down are old math.
            Case MachineAndModel.StandardE1003
                returnValue = "Standard E1003 ( New Math )"
            Case MachineAndModel.StandardE1004
                returnValue = "Standard E1004 ( New Math )"
            Case MachineAndModel.StandardE1005
                returnValue = "Standard E1005 ( New Math )"
            Case MachineAndModel.StandardE1007
                returnValue = "Standard E1007 ( New Math )"
            Case MachineAndModel.StandardE1008
                returnValue = "Standard E1008 ( New Math )"
            Case MachineAndModel.StandardE1009
                returnValue = "Standard E1009 ( New Math )"
            Case MachineAndModel.StandardE1010
                returnValue = "Standard E1010 ( New Math )"
            Case MachineAndModel.StandardE1105
                returnValue = "Standard E1105 ( New Math )"
            Case MachineAndModel.StandardE1106
                returnValue = "Standard E1106 ( New Math )"
            Case MachineAndModel.StandardE1107
                returnValue = "Standard E1107 ( New Math )"
            Case MachineAndModel.StandardE1108
                returnValue = "Standard E1108 ( New Math )"
            Case MachineAndModel.StandardE1109
                returnValue = "Standard E1109 ( New Math )"
            Case MachineAndModel.StandardE1110
                returnValue = "Standard E1110 ( New Math )"
            Case MachineAndModel.StandardE1111
                returnValue = "Standard E1111 ( New Math )"
            ' VB818 is new math, yet VB803 to VB808 further down are old, so the VB prefix does
            ' not decide the formula.
            Case MachineAndModel.StandardVB818
                returnValue = "Standard VB818 ( New Math )"
            Case MachineAndModel.StandardSE918
                returnValue = "Standard SE918 ( New Math )"
            ' SE919 sits next to SE918 in numbering but carries an old-math label, so neighbouring
            ' codes can differ.
            Case MachineAndModel.StandardSE919
                returnValue = "Standard SE919 ( Old Math )"
            Case MachineAndModel.StandardE1001
                returnValue = "Standard E1001 ( Old Math )"
            Case MachineAndModel.StandardE1002
                returnValue = "Standard E1002 ( Old Math )"
            ' In EnumToMachineVersion, StandardS3002 returns the same code, "S3002", as
            ' PhoenixSModelC3002, and both carry old-math labels here.
            Case MachineAndModel.StandardS3002
                returnValue = "Standard S3002 ( Old Math )"
            Case MachineAndModel.StandardSE903
                returnValue = "Standard SE903 ( Old Math )"
            Case MachineAndModel.StandardSE904
                returnValue = "Standard SE904 ( Old Math )"
            Case MachineAndModel.StandardSE905
                returnValue = "Standard SE905 ( Old Math )"
            Case MachineAndModel.StandardSE907
                returnValue = "Standard SE907 ( Old Math )"
            Case MachineAndModel.StandardSE908
                returnValue = "Standard SE908 ( Old Math )"
            Case MachineAndModel.StandardSE909
                returnValue = "Standard SE909 ( Old Math )"
            Case MachineAndModel.StandardVB803
                returnValue = "Standard VB803 ( Old Math )"
            Case MachineAndModel.StandardVB804
                returnValue = "Standard VB804 ( Old Math )"
            Case MachineAndModel.StandardVB805
                returnValue = "Standard VB805 ( Old Math )"
            Case MachineAndModel.StandardVB806
                returnValue = "Standard VB806 ( Old Math )"
            Case MachineAndModel.StandardVB807
                returnValue = "Standard VB807 ( Old Math )"
            Case MachineAndModel.StandardVB808
                returnValue = "Standard VB808 ( Old Math )"
            ' These Phoenix S Model B labels show the bare number, "2004", while
            ' EnumToMachineVersion returns "ST2004" for the same member. The version code is
            ' therefore not a substring of this label.
            Case MachineAndModel.PhoenixSModelB2004
                returnValue = "Phoenix S Model B 2004 ( New Math )"
            Case MachineAndModel.PhoenixSModelB2005
                returnValue = "Phoenix S Model B 2005 ( New Math )"
            Case MachineAndModel.PhoenixSModelB2006
                returnValue = "Phoenix S Model B 2006 ( New Math )"
            Case MachineAndModel.PhoenixSModelB2007
                returnValue = "Phoenix S Model B 2007 ( New Math )"
            Case MachineAndModel.PhoenixSModelB2008
                returnValue = "Phoenix S Model B 2008 ( New Math )"
            Case MachineAndModel.PhoenixSModelB2009
                returnValue = "Phoenix S Model B 2009 ( New Math )"
            ' For this family, 991 to 993 and 2000 to 2003 are old math and 2004 to 2009 are new
            ' math, so the split falls between 2003 and 2004.
            Case MachineAndModel.PhoenixSModelB991
                returnValue = "Phoenix S Model B 991 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB992
                returnValue = "Phoenix S Model B 992 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB993
                returnValue = "Phoenix S Model B 993 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB2000
                returnValue = "Phoenix S Model B 2000 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB2001
                returnValue = "Phoenix S Model B 2001 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB2002
                returnValue = "Phoenix S Model B 2002 ( Old Math )"
            Case MachineAndModel.PhoenixSModelB2003
                returnValue = "Phoenix S Model B 2003 ( Old Math )"
            ' As with Model B, this label holds only the number, "3003", while
            ' EnumToMachineVersion gives "S3003" for the same member.
            Case MachineAndModel.PhoenixSModelC3003
                returnValue = "Phoenix S Model C 3003 ( New Math )"
            Case MachineAndModel.PhoenixSModelC3004
                returnValue = "Phoenix S Model C 3004 ( New Math )"
            Case MachineAndModel.PhoenixSModelC3005
                returnValue = "Phoenix S Model C 3005 ( New Math )"
            Case MachineAndModel.PhoenixSModelC3006
                returnValue = "Phoenix S Model C 3006 ( New Math )"
            Case MachineAndModel.PhoenixSModelC3007
                returnValue = "Phoenix S Model C 3007 ( New Math )"
            Case MachineAndModel.PhoenixSModelC3008
                returnValue = "Phoenix S Model C 3008 ( New Math )"
            ' 3001 and 3002 are the only Phoenix S Model C members with old-math labels; 3003 to
            ' 3008 above are new math.
            Case MachineAndModel.PhoenixSModelC3001
                returnValue = "Phoenix S Model C 3001 ( Old Math )"
            Case MachineAndModel.PhoenixSModelC3002
                returnValue = "Phoenix S Model C 3002 ( Old Math )"
            ' Every Kustodian ION and Kustodian Walker label here is new math, and the family
            ' words are spelled out with spaces, unlike the joined enum member names.
            Case MachineAndModel.KustodianIONI16
                returnValue = "Kustodian ION I16 ( New Math )"
            Case MachineAndModel.KustodianIONI17
                returnValue = "Kustodian ION I17 ( New Math )"
            Case MachineAndModel.KustodianIONI18
                returnValue = "Kustodian ION I18 ( New Math )"
            Case MachineAndModel.KustodianIONI19
                returnValue = "Kustodian ION I19 ( New Math )"
            Case MachineAndModel.KustodianIONI20
                returnValue = "Kustodian ION I20 ( New Math )"
            Case MachineAndModel.KustodianIONI21
                returnValue = "Kustodian ION I21 ( New Math )"
            Case MachineAndModel.KustodianIONI22
                returnValue = "Kustodian ION I22 ( New Math )"
            Case MachineAndModel.KustodianIONI23
                returnValue = "Kustodian ION I23 ( New Math )"
            Case MachineAndModel.KustodianIONI24
                returnValue = "Kustodian ION I24 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR40
                returnValue = "Kustodian Walker ZTR40 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR41
                returnValue = "Kustodian Walker ZTR41 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR42
                returnValue = "Kustodian Walker ZTR42 ( New Math )"
            ' ZTR39 is listed after ZTR42, out of numeric order. Each Case matches one distinct
            ' member, so this order has no effect on the result.
            Case MachineAndModel.KustodianWalkerZTR39
                returnValue = "Kustodian Walker ZTR39 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR43
                returnValue = "Kustodian Walker ZTR43 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR44
                returnValue = "Kustodian Walker ZTR44 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR45
                returnValue = "Kustodian Walker ZTR45 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR46
                returnValue = "Kustodian Walker ZTR46 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR47
                returnValue = "Kustodian Walker ZTR47 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR48
                returnValue = "Kustodian Walker ZTR48 ( New Math )"
            Case MachineAndModel.KustodianWalkerZTR49
                returnValue = "Kustodian Walker ZTR49 ( New Math )"
            ' A To range matches every value whose underlying number lies between the two members,
            ' inclusive, so it depends on the enum's declared values, not on names. A member
            ' declared between these two gets this generated label with no new Case, and one
            ' placed outside them gets the empty string. If the first member's value were above
            ' the second's, the range would match nothing.
            Case MachineAndModel.Walker_32NE To MachineAndModel.AMF90_JOJ_32_LANE
                ' ToString gives the member name, each underscore becomes a space, and the suffix
                ' is appended with no separating space. Example: AMF90_JOJ_32_LANE becomes "AMF90
                ' JOJ 32 LANE( New Math )". Renaming a member in this range therefore changes its
                ' label.
                returnValue = machine.ToString().Replace("_", " ") & "( New Math )"

        End Select
        ' The result is never Nothing: it starts as an empty string, and every Case replaces it
        ' with a literal or a built string.
        Return returnValue
    End Function

    ''' <summary>
    ''' Returns only the version code, without family or formula. The code is not unique across
    ''' families: Kustodian9K and KustodianPlus9K both give "9K", and StandardS3003 and
    ''' PhoenixSModelC3003 both give "S3003". So the result cannot be mapped back to a
    ''' MachineAndModel on its own.
    ''' </summary>
    Public Function EnumToMachineVersion(ByVal machine As MachineAndModel) As String
        ' Values without a Case below return this empty string.
        Dim returnValue As String = ""
        ' There is no range Case here. Any member that EnumToMachineAndModelString labels only
        ' through its Walker_32NE to AMF90_JOJ_32_LANE range gets an empty string from this
        ' function.
        Select Case machine
            Case MachineAndModel.IONM30
                ' IONTC and WalkerTC codes keep their family prefix, while every other family
                ' returns the bare code.
                returnValue = "IONTC M30"
            Case MachineAndModel.IONM31
                returnValue = "IONTC M31"
            Case MachineAndModel.IONM32
                returnValue = "IONTC M32"
            Case MachineAndModel.IONM33
                returnValue = "IONTC M33"
            Case MachineAndModel.IONM33A
                returnValue = "IONTC M33A"
            Case MachineAndModel.IONM31A
                returnValue = "IONTC M31A"
            Case MachineAndModel.IONM28
                returnValue = "IONTC M28"
            Case MachineAndModel.IONM29
                returnValue = "IONTC M29"
            ' For IONTC and WalkerTC, the version text is the label from
            ' EnumToMachineAndModelString with the "( New Math )" suffix removed. Example:
            ' WalkerM30 gives "WalkerTC M30" here and "WalkerTC M30( New Math )" there.
            Case MachineAndModel.WalkerM30
                returnValue = "WalkerTC M30"
            Case MachineAndModel.WalkerM31
                returnValue = "WalkerTC M31"
            Case MachineAndModel.WalkerM32
                returnValue = "WalkerTC M32"
            Case MachineAndModel.WalkerM33
                returnValue = "WalkerTC M33"
            Case MachineAndModel.WalkerM33A
                returnValue = "WalkerTC M33A"
            Case MachineAndModel.WalkerM31A
                returnValue = "WalkerTC M31A"
            Case MachineAndModel.WalkerM32L
                returnValue = "WalkerTC M32L"
            Case MachineAndModel.WalkerM28
                returnValue = "WalkerTC M28"
            Case MachineAndModel.WalkerM29
                returnValue = "WalkerTC M29"
            Case MachineAndModel.Kustodian7R
                returnValue = "7R"
            Case MachineAndModel.Kustodian8R
                returnValue = "8R"
            Case MachineAndModel.Kustodian9A
                returnValue = "9A"
            Case MachineAndModel.Kustodian9D
                returnValue = "9D"
            Case MachineAndModel.Kustodian9E
                returnValue = "9E"
            Case MachineAndModel.Kustodian9F
                returnValue = "9F"
            Case MachineAndModel.Kustodian9G
                returnValue = "9G"
            Case MachineAndModel.Kustodian9H
                returnValue = "9H"
            Case MachineAndModel.Kustodian9K
                returnValue = "9K"
            Case MachineAndModel.Kustodian9L
                returnValue = "9L"
            Case MachineAndModel.KustodianPlus9K
                returnValue = "9K"
            Case MachineAndModel.KustodianPlus9L
                returnValue = "9L"
            Case MachineAndModel.KustodianPlus9M
                returnValue = "9M"
            Case MachineAndModel.KustodianPlus9N
                returnValue = "9N"
            Case MachineAndModel.KustodianPlus9O
                returnValue = "9O"
            Case MachineAndModel.KustodianPlus9P
                returnValue = "9P"
            Case MachineAndModel.KustodianPlus9Q
                returnValue = "9Q"
            Case MachineAndModel.KustodianPlus9R
                returnValue = "9R"
            Case MachineAndModel.KustodianPlus9S
                returnValue = "9S"
            Case MachineAndModel.KustodianPlus9T
                returnValue = "9T"
            Case MachineAndModel.KustodianPlus9U
                returnValue = "9U"
            Case MachineAndModel.KustodianPlus9W
                returnValue = "9W"
            Case MachineAndModel.KustodianPlus9X
                returnValue = "9X"
            Case MachineAndModel.KustodianPlus9Y
                returnValue = "9Y"
            Case MachineAndModel.KustodianPlus9Z
                returnValue = "9Z"
            Case MachineAndModel.KustodianPlusA1
                returnValue = "A1"
            Case MachineAndModel.KustodianPlusA2
                returnValue = "A2"
            Case MachineAndModel.KustodianPlusA3
                returnValue = "A3"
            Case MachineAndModel.Kustodian7P
                returnValue = "7P"
            Case MachineAndModel.Kustodian8L
                returnValue = "8L"
            Case MachineAndModel.Kustodian8K
                returnValue = "8K"
            ' Each of S3002 to S3008 is returned for both a Standard member and a Phoenix S Model
            ' C member, so seven codes are ambiguous. Among these cases, only PhoenixSModelC3001
            ' gives S3001.
            Case MachineAndModel.StandardS3003
                returnValue = "S3003"
            Case MachineAndModel.StandardS3004
                returnValue = "S3004"
            Case MachineAndModel.StandardS3005
                returnValue = "S3005"
            Case MachineAndModel.StandardS3006
                returnValue = "S3006"
            Case MachineAndModel.StandardS3007
                returnValue = "S3007"
            Case MachineAndModel.StandardS3008
                returnValue = "S3008"
            Case MachineAndModel.StandardE1003
                returnValue = "E1003"
            Case MachineAndModel.StandardE1004
                returnValue = "E1004"
            Case MachineAndModel.StandardE1005
                returnValue = "E1005"
            Case MachineAndModel.StandardE1007
                returnValue = "E1007"
            Case MachineAndModel.StandardE1008
                returnValue = "E1008"
            Case MachineAndModel.StandardE1009
                returnValue = "E1009"
            Case MachineAndModel.StandardE1010
                returnValue = "E1010"
            Case MachineAndModel.StandardE1105
                returnValue = "E1105"
            Case MachineAndModel.StandardE1106
                returnValue = "E1106"
            Case MachineAndModel.StandardE1107
                returnValue = "E1107"
            Case MachineAndModel.StandardE1108
                returnValue = "E1108"
            Case MachineAndModel.StandardE1109
                returnValue = "E1109"
            Case MachineAndModel.StandardE1110
                returnValue = "E1110"
            Case MachineAndModel.StandardE1111
                returnValue = "E1111"
            Case MachineAndModel.StandardVB818
                returnValue = "VB818"
            Case MachineAndModel.StandardSE918
                returnValue = "SE918"
            Case MachineAndModel.StandardSE919
                returnValue = "SE919"
            Case MachineAndModel.StandardE1001
                returnValue = "E1001"
            Case MachineAndModel.StandardE1002
                returnValue = "E1002"
            Case MachineAndModel.StandardS3002
                returnValue = "S3002"
            Case MachineAndModel.StandardSE903
                returnValue = "SE903"
            Case MachineAndModel.StandardSE904
                returnValue = "SE904"
            Case MachineAndModel.StandardSE905
                returnValue = "SE905"
            Case MachineAndModel.StandardSE907
                returnValue = "SE907"
            Case MachineAndModel.StandardSE908
                returnValue = "SE908"
            Case MachineAndModel.StandardSE909
                returnValue = "SE909"
            Case MachineAndModel.StandardVB803
                returnValue = "VB803"
            Case MachineAndModel.StandardVB804
                returnValue = "VB804"
            Case MachineAndModel.StandardVB805
                returnValue = "VB805"
            Case MachineAndModel.StandardVB806
                returnValue = "VB806"
            Case MachineAndModel.StandardVB807
                returnValue = "VB807"
            Case MachineAndModel.StandardVB808
                returnValue = "VB808"
            ' Phoenix S Model B codes from 2003 on carry an "ST" prefix, while 991 through 2002
            ' come back as bare numbers.
            Case MachineAndModel.PhoenixSModelB2003
                ' ST2003 carries the prefix even though its label in EnumToMachineAndModelString
                ' says old math, so the prefix does not track the formula.
                returnValue = "ST2003"
            Case MachineAndModel.PhoenixSModelB2004
                returnValue = "ST2004"
            Case MachineAndModel.PhoenixSModelB2005
                returnValue = "ST2005"
            Case MachineAndModel.PhoenixSModelB2006
                returnValue = "ST2006"
            Case MachineAndModel.PhoenixSModelB2007
                returnValue = "ST2007"
            Case MachineAndModel.PhoenixSModelB2008
                returnValue = "ST2008"
            Case MachineAndModel.PhoenixSModelB2009
                returnValue = "ST2009"
            ' The bare codes 991 to 993 and 2000 to 2002 match exactly the numbers shown in their
            ' labels.
            Case MachineAndModel.PhoenixSModelB991
                returnValue = "991"
            Case MachineAndModel.PhoenixSModelB992
                returnValue = "992"
            Case MachineAndModel.PhoenixSModelB993
                returnValue = "993"
            Case MachineAndModel.PhoenixSModelB2000
                returnValue = "2000"
            Case MachineAndModel.PhoenixSModelB2001
                returnValue = "2001"
            Case MachineAndModel.PhoenixSModelB2002
                returnValue = "2002"
            ' Phoenix S Model C codes use the same "S" spelling as the Standard models, so "S3003"
            ' comes from either family.
            Case MachineAndModel.PhoenixSModelC3003
                returnValue = "S3003"
            Case MachineAndModel.PhoenixSModelC3004
                returnValue = "S3004"
            Case MachineAndModel.PhoenixSModelC3005
                returnValue = "S3005"
            Case MachineAndModel.PhoenixSModelC3006
                returnValue = "S3006"
            Case MachineAndModel.PhoenixSModelC3007
                returnValue = "S3007"
            Case MachineAndModel.PhoenixSModelC3008
                returnValue = "S3008"
            Case MachineAndModel.PhoenixSModelC3001
                ' S3001 and S3002 keep the S spelling even though both are old math in their
                ' labels, so the S says nothing about the formula.
                returnValue = "S3001"
            Case MachineAndModel.PhoenixSModelC3002
                returnValue = "S3002"
            Case MachineAndModel.KustodianIONI16
                returnValue = "I16"
            Case MachineAndModel.KustodianIONI17
                returnValue = "I17"
            Case MachineAndModel.KustodianIONI18
                returnValue = "I18"
            Case MachineAndModel.KustodianIONI19
                returnValue = "I19"
            Case MachineAndModel.KustodianIONI20
                returnValue = "I20"
            Case MachineAndModel.KustodianIONI21
                returnValue = "I21"
            Case MachineAndModel.KustodianIONI22
                returnValue = "I22"
            Case MachineAndModel.KustodianIONI23
                returnValue = "I23"
            Case MachineAndModel.KustodianIONI24
                returnValue = "I24"
            Case MachineAndModel.KustodianWalkerZTR40
                returnValue = "ZTR40"
            Case MachineAndModel.KustodianWalkerZTR41
                returnValue = "ZTR41"
            Case MachineAndModel.KustodianWalkerZTR42
                returnValue = "ZTR42"
            Case MachineAndModel.KustodianWalkerZTR39
                returnValue = "ZTR39"
            Case MachineAndModel.KustodianWalkerZTR43
                returnValue = "ZTR43"
            Case MachineAndModel.KustodianWalkerZTR44
                returnValue = "ZTR44"
            Case MachineAndModel.KustodianWalkerZTR45
                returnValue = "ZTR45"
            Case MachineAndModel.KustodianWalkerZTR46
                returnValue = "ZTR46"
            Case MachineAndModel.KustodianWalkerZTR47
                returnValue = "ZTR47"
            Case MachineAndModel.KustodianWalkerZTR48
                returnValue = "ZTR48"
            Case MachineAndModel.KustodianWalkerZTR49
                returnValue = "ZTR49"

        End Select
        ' As in the label function, an unmatched member yields an empty string rather than
        ' Nothing, so a missing code shows up as an empty string.
        Return returnValue
    End Function
End Module
End Namespace
