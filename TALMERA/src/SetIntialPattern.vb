' Shows one pattern setting for editing. The constructor stores the item number, caption, current
' value as text and two travel distances, and takes the machine family and model from the MT
' setting. On load, cboValue is filled with the choices that item allows on that machine and
' model, either integer ranges or named options, and the current value is preselected. OK turns
' the chosen text back into an integer code in mValue and closes; Cancel just closes. Load and OK
' branch on the same machine and model groups, so each named option decodes to the code it was
' encoded from.
Imports System.Data.SqlClient
''' <summary>
''' Provides functions and properties for setting up initial patterns used by different
''' kinds of machine
''' </summary>
Public Class SetIntialPattern

    ''' <summary>
    ''' Number of the setting being edited; each Load branch reads it to choose which list to build,
    ''' and a number with no matching Case leaves cboValue empty.
    ''' </summary>
    Private mItem As Integer = -1

    ''' <summary>
    ''' Text put into lblItem during Load.
    ''' </summary>
    Private mCaption As String = ""

    ''' <summary>
    ''' Result read through ComboValue. It starts at -1 and keeps that value after Cancel, when
    ''' btnOk matches no machine branch, or when a KustodianWalker combo has empty text.
    ''' </summary>
    Private mValue As Integer = -1

    ''' <summary>
    ''' Current value as text. Numeric items put it straight into cboValue.Text; named-option items
    ''' compare it with code strings such as "1" to pick an index.
    ''' </summary>
    Private mcurValue As String

    ''' <summary>
    ''' Upper bound of the open-ended ranges built in Load (10 To mTravel, and mRTravel To mTravel).
    ''' If it is below the start value, the loop adds nothing and the list is empty.
    ''' </summary>
    Private mTravel As Integer
    ''' <summary>
    ''' Used only as the lower bound of the IONTC/WalkerTC item 16 range.
    ''' </summary>
    Private mRTravel As Integer

    ''' <summary>
    ''' Load and btnOk both branch first on the machine family and then on the exact model, so these
    ''' two must stay consistent with each other.
    ''' </summary>
    Private mMachine As Machine
    Private mModel As MachineAndModel

    ''' <summary>
    ''' Sets every field before the form loads, because SetIntialPattern_Load reads them all.
    ''' InitializeComponent runs first so the designer controls exist before anything touches them.
    ''' </summary>
    Public Sub New(ByVal Item As Integer, ByVal Caption As String, ByVal curValue As String, ByVal TravelDistance As Integer, ByVal RTravelDistance As Integer)
        InitializeComponent()
        mItem = Item
        mCaption = Caption
        mcurValue = curValue
        mTravel = TravelDistance
        mRTravel = RTravelDistance
        ' Family and model both come from the one MT setting, so the lists follow whatever machine
        ' is configured when the dialog is built rather than anything the caller passes.
        mMachine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        mModel = My.Settings.MT
    End Sub

    ''' <summary>
    ''' Meant to be read after the dialog has closed; -1 means no code was produced (see mValue).
    ''' </summary>
    ReadOnly Property ComboValue() As Integer
        Get
            Return mValue
        End Get
    End Property

    ''' <summary>
    ''' Builds the choice list for the current item. Numeric items add Integers and preselect by
    ''' text. Named-option items map the stored code string to an index j and set SelectedIndex. A
    ''' machine or model that no branch covers leaves cboValue empty after the Clear.
    ''' </summary>
    Private Sub SetIntialPattern_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shared index for the named-option branches. It defaults to 0, so a stored code that
        ' matches no Case selects the first entry.
        Dim j As Integer
        lblItem.Text = mCaption
        ' Cleared first because every branch below only appends items.
        Me.cboValue.Items.Clear()
        ' Outer branch on machine family; each family then branches on exact model and finally on
        ' mItem.
        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianION, Machine.KustodianPlus
                Select Case mModel
                    ' Older Kustodian models plus the listed numeric model values. Here item 3 is
                    ' a named mode chosen by index, and btnOk decodes its text back to the codes
                    ' 0, 1 and 2.
                    Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8K, _
                        MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A, _
                        MachineAndModel.Kustodian9D, MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, _
                        MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, _
                        MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9U, 160, 161, 162, 163
                        Select Case mItem
                            Case 0
                                ' Item 0 choices run 20, 25, … 100: 17 entries in steps of 5.
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                ' Preselecting by Text lets the combo look for an entry whose
                                ' shown text equals mcurValue; for example, "25" matches the
                                ' Integer item 25.
                                Me.cboValue.Text = mcurValue
                            Case 1
                                ' Runs 10 through 54 inclusive, giving 45 entries.
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                ' Same upper end as item 1 but starting at 5, giving 50 entries.
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                ' Order matters because each text's index is its stored code:
                                ' "Only Condition The Lane" is 0 and "Condition & Dust The Lane"
                                ' is 1. This is the reverse of the Standard/PhoenixSModelC generic
                                ' list further down.
                                cboValue.Items.Add("Only Condition The Lane")
                                cboValue.Items.Add("Condition & Dust The Lane")
                                cboValue.Items.Add("Only Condition The Lane2")
                                ' A stored code "0", "1" or "2" becomes index 0, 1 or 2. For
                                ' example, "1" selects "Condition & Dust The Lane", which btnOk
                                ' turns back into 1.
                                Select Case mcurValue
                                    Case "0"
                                        j = 0
                                    Case "1"
                                        j = 1
                                    Case "2"
                                        j = 2
                                End Select
                                ' j is always 0, 1 or 2 here, so the index is within the three
                                ' entries just added.
                                cboValue.SelectedIndex = j
                            Case 4
                                ' Runs 0 through 55, giving 56 entries.
                                For z As Integer = 0 To 55
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                        End Select
                    ' Newer Kustodian models. Every item in this group is numeric, so btnOk runs
                    ' CInt on the text without any name mapping.
                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, _
                        MachineAndModel.Kustodian9H, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, _
                        MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, _
                        MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianPlusA2, _
                        MachineAndModel.KustodianPlusA3, 164, 165, 166, 167, 168
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                ' Item 3 is numeric here (0 to 72, 73 entries), unlike the named
                                ' modes of the older models.
                                For z As Integer = 0 To 72
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 4
                                ' The upper end comes from the caller's travel distance. With
                                ' mTravel = 40 this adds 10 to 40, which is 31 entries; with
                                ' mTravel under 10 it adds none.
                                For z As Integer = 10 To mTravel
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                        End Select
                End Select
            ' Standard and PhoenixSModelC share one branch. The listed C models get their own item
            ' table and return early; every other model drops through to the generic table below.
            Case Machine.Standard, Machine.PhoenixSModelC

                Select Case mModel
                    ' For these models, item 3 is a travel range, items 4 and 5 are named options,
                    ' and items 6 to 9 are fixed numeric ranges.
                    Case MachineAndModel.PhoenixSModelC45, MachineAndModel.PhoenixSModelC9F, MachineAndModel.PhoenixSModelC9G, _
                        MachineAndModel.PhoenixSModelC9X, MachineAndModel.PhoenixSModelC9Y, MachineAndModel.PhoenixSModelC9Z, _
                        MachineAndModel.PhoenixSModelC101, MachineAndModel.PhoenixSModelC102, MachineAndModel.PhoenixSModelC103, _
                        MachineAndModel.PhoenixSModelC104
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                ' Item 3 ends at mTravel, as in the newer Kustodian table.
                                For z As Integer = 10 To mTravel
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 4
                                ' Codes start at 1 here: "1", "2" and "3" map to indices 0, 1 and
                                ' 2, and btnOk maps Clean, Oil and Both back to 1, 2 and 3. For
                                ' example, a stored "3" selects "Both" and returns 3.
                                Select Case mcurValue
                                    Case "1"
                                        j = 0
                                    Case "2"
                                        j = 1
                                    Case "3"
                                        j = 2
                                End Select
                                cboValue.Items.Add("Clean")
                                cboValue.Items.Add("Oil")
                                cboValue.Items.Add("Both")
                                cboValue.SelectedIndex = j
                            Case 5
                                ' Same scheme with two options: "1" selects Simultaneous and "2"
                                ' selects Separate, which btnOk decodes to 1 and 2.
                                Select Case mcurValue
                                    Case "1"
                                        j = 0
                                    Case "2"
                                        j = 1
                                End Select
                                cboValue.Items.Add("Simultaneous")
                                cboValue.Items.Add("Separate")
                                cboValue.SelectedIndex = j
                            Case 6
                                For z As Integer = 0 To 55
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 7
                                ' Runs 118 through 750, giving 633 entries.
                                For x As Integer = 118 To 750
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 8
                                ' Item 8 is 1 through 56 and item 9 is 2 through 57: both have 56
                                ' entries, offset by one.
                                For x As Integer = 1 To 56
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 9
                                For x As Integer = 2 To 57
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                        End Select
                        ' Leaves Load so the generic table below does not append a second set of
                        ' entries to the same combo.
                        Exit Sub
                End Select
                ' Generic table for Standard/PhoenixSModelC models not listed above. It differs
                ' from the listed models only at item 3, which becomes a named mode instead of a
                ' travel range.
                Select Case mItem
                    Case 0
                        For x As Integer = 20 To 100 Step 5
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 1
                        For y As Integer = 10 To 54
                            cboValue.Items.Add(y)
                        Next y
                        Me.cboValue.Text = mcurValue
                    Case 2
                        For y As Integer = 5 To 54
                            cboValue.Items.Add(y)
                        Next y
                        Me.cboValue.Text = mcurValue
                    Case 3
                        ' Here "Condition & Dust The Lane" is index 0 and "Only Condition The
                        ' Lane" is index 1, matching the 0 and 1 that btnOk assigns for this
                        ' machine group.
                        cboValue.Items.Add("Condition & Dust The Lane")
                        cboValue.Items.Add("Only Condition The Lane")
                        ' Only "0" and "1" are recognised; any other stored code keeps j at 0.
                        Select Case mcurValue
                            Case "0"
                                j = 0
                            Case "1"
                                j = 1
                        End Select
                        cboValue.SelectedIndex = j
                    Case 4
                        Select Case mcurValue
                            Case "1"
                                j = 0
                            Case "2"
                                j = 1
                            Case "3"
                                j = 2
                        End Select
                        cboValue.Items.Add("Clean")
                        cboValue.Items.Add("Oil")
                        cboValue.Items.Add("Both")
                        cboValue.SelectedIndex = j
                    Case 5
                        Select Case mcurValue
                            Case "1"
                                j = 0
                            Case "2"
                                j = 1
                        End Select
                        cboValue.Items.Add("Simultaneous")
                        cboValue.Items.Add("Separate")
                        cboValue.SelectedIndex = j
                    Case 6
                        For z As Integer = 0 To 55
                            cboValue.Items.Add(z)
                        Next z
                        Me.cboValue.Text = mcurValue
                    Case 7
                        For x As Integer = 118 To 750
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 8
                        For x As Integer = 1 To 56
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 9
                        For x As Integer = 2 To 57
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                End Select
            ' PhoenixSModelB models B9F and B9G use the same item table as the listed C models and
            ' then return; other B models use the shorter table that follows.
            Case Machine.PhoenixSModelB
                Select Case mModel

                    Case MachineAndModel.PhoenixSModelB9F, MachineAndModel.PhoenixSModelB9G
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                For z As Integer = 10 To mTravel
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 4
                                Select Case mcurValue
                                    Case "1"
                                        j = 0
                                    Case "2"
                                        j = 1
                                    Case "3"
                                        j = 2
                                End Select
                                cboValue.Items.Add("Clean")
                                cboValue.Items.Add("Oil")
                                cboValue.Items.Add("Both")
                                cboValue.SelectedIndex = j
                            Case 5
                                Select Case mcurValue
                                    Case "1"
                                        j = 0
                                    Case "2"
                                        j = 1
                                End Select
                                cboValue.Items.Add("Simultaneous")
                                cboValue.Items.Add("Separate")
                                cboValue.SelectedIndex = j
                            Case 6
                                For z As Integer = 0 To 55
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 7
                                For x As Integer = 118 To 750
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 8
                                For x As Integer = 1 To 56
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 9
                                For x As Integer = 2 To 57
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                        End Select
                        ' Stops here for the same reason as the Exit Sub in the C branch: the
                        ' generic table below must not add to this list.
                        Exit Sub
                End Select
                ' Generic PhoenixSModelB table. The named options move one item earlier than in
                ' the B9F/B9G table (Clean/Oil/Both at item 3, Simultaneous/Separate at item 4),
                ' and there is no travel item.
                Select Case mItem

                    Case 0
                        For x As Integer = 20 To 100 Step 5
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 1
                        For y As Integer = 10 To 54
                            cboValue.Items.Add(y)
                        Next y
                        Me.cboValue.Text = mcurValue
                    Case 2
                        For y As Integer = 5 To 54
                            cboValue.Items.Add(y)
                        Next y
                        Me.cboValue.Text = mcurValue
                    Case 3
                        cboValue.Items.Add("Clean")
                        cboValue.Items.Add("Oil")
                        cboValue.Items.Add("Both")
                        Select Case mcurValue
                            Case "1"
                                j = 0
                            Case "2"
                                j = 1
                            Case "3"
                                j = 2
                        End Select
                        cboValue.SelectedIndex = j
                    Case 4
                        cboValue.Items.Add("Simultaneous")
                        cboValue.Items.Add("Separate")
                        Select Case mcurValue
                            Case "1"
                                j = 0
                            Case "2"
                                j = 1
                        End Select
                        cboValue.SelectedIndex = j
                    Case 5
                        For z As Integer = 0 To 55
                            cboValue.Items.Add(z)
                        Next z
                        Me.cboValue.Text = mcurValue
                    Case 6
                        For x As Integer = 118 To 750
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 7
                        ' Runs 3 through 15, giving 13 entries. Items 8 and 9 below are 20 to 45
                        ' (26 entries) and 20 to 57 (38 entries).
                        For x As Integer = 3 To 15
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 8
                        For x As Integer = 20 To 45
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 9
                        For x As Integer = 20 To 57
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                End Select
            ' KustodianWalker has three model groups, all with numeric items only. Models outside
            ' them fall to the empty Case Else and get no entries; btnOk copes by skipping CInt
            ' when the text is empty.
            Case Machine.KustodianWalker
                Select Case mModel
                    ' ZTR39 to ZTR43 define items 0 to 3, with item 3 fixed at 0 to 72.
                    Case MachineAndModel.KustodianWalkerZTR39, MachineAndModel.KustodianWalkerZTR40, MachineAndModel.KustodianWalkerZTR41, _
                        MachineAndModel.KustodianWalkerZTR42, MachineAndModel.KustodianWalkerZTR43
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                For z As Integer = 0 To 72
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                        End Select
                    ' ZTR47 to ZTR49 have the same items as ZTR39 to ZTR43 plus item 4, a range
                    ' ending at mTravel.
                    Case MachineAndModel.KustodianWalkerZTR47, MachineAndModel.KustodianWalkerZTR48, MachineAndModel.KustodianWalkerZTR49
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                For z As Integer = 0 To 72
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                            Case 4
                                For z As Integer = 10 To mTravel
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                        End Select
                    ' ZTR44 to ZTR46 use the mTravel range at item 3 instead of the fixed 0 to 72,
                    ' and have no item 4.
                    Case MachineAndModel.KustodianWalkerZTR44, MachineAndModel.KustodianWalkerZTR45, MachineAndModel.KustodianWalkerZTR46
                        Select Case mItem
                            Case 0
                                For x As Integer = 20 To 100 Step 5
                                    cboValue.Items.Add(x)
                                Next x
                                Me.cboValue.Text = mcurValue
                            Case 1
                                For y As Integer = 10 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 2
                                For y As Integer = 5 To 54
                                    cboValue.Items.Add(y)
                                Next y
                                Me.cboValue.Text = mcurValue
                            Case 3
                                For z As Integer = 10 To mTravel
                                    cboValue.Items.Add(z)
                                Next z
                                Me.cboValue.Text = mcurValue
                        End Select
                    Case Else

                End Select

            ' IONTC and WalkerTC branch on the item first and consult the model only for item 0;
            ' items 0 to 20 are defined.
            Case Machine.IONTC, Machine.WalkerTC
                Select Case mItem
                    Case 0

                        ' The listed ZTR models and numeric model values get 20 to 60 in steps of
                        ' 1 (41 entries); every other model gets 30, 35, … 55 (6 entries).
                        Select Case mModel
                            Case MachineAndModel.KustodianWalkerZTR00, _
                                MachineAndModel.KustodianWalkerZTR01, _
                                MachineAndModel.KustodianWalkerZTR02, _
                                MachineAndModel.KustodianWalkerZTR03, _
                                MachineAndModel.KustodianWalkerZTR04, _
                                MachineAndModel.KustodianWalkerZTR05, _
                                253, 254, 255, 256, 257

                                For x As Integer = 20 To 60 Step 1
                                    cboValue.Items.Add(x)
                                Next x
                            Case Else

                                For x As Integer = 30 To 55 Step 5
                                    cboValue.Items.Add(x)
                                Next x

                        End Select
                        ' Runs for both model cases, after the list is built.
                        Me.cboValue.Text = mcurValue
                    Case 1
                        ' Item 1 is 10 to 57 and item 2 is 5 to 52: 48 entries each.
                        For x As Integer = 10 To 57 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 2
                        For x As Integer = 5 To 52 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 3
                        ' Codes here are not consecutive: "1", "4", "8" and "2" select indices 0
                        ' to 3, and btnOk maps the four texts back to 1, 4, 8 and 2. A stored "8"
                        ' therefore selects "Only Dust The  Lane".
                        Select Case mcurValue

                            Case "1"
                                j = 0
                            Case "4"
                                j = 1
                            Case "8"
                                j = 2
                            Case "2"
                                j = 3
                        End Select

                        cboValue.Items.Add("Clean & Condition The Lane")
                        cboValue.Items.Add("Only Condition The Lane")
                        ' The double space is part of the text btnOk compares against, so the two
                        ' strings must always change together.
                        cboValue.Items.Add("Only Dust The  Lane")
                        cboValue.Items.Add("Only Clean The Lane")

                        ' j is always between 0 and 3, within the four entries just added.
                        cboValue.SelectedIndex = j

                    Case 4

                        ' Runs 500 through 770, giving 271 entries; item 14 builds the same range.
                        For x As Integer = 500 To 770 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 5

                        ' Runs 9 through 99, giving 91 entries.
                        For x As Integer = 9 To 99 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 6

                        ' Items 6 to 9 each list 1 through 300.
                        For x As Integer = 1 To 300 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 7

                        For x As Integer = 1 To 300 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 8

                        For x As Integer = 1 To 300 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue


                    Case 9

                        For x As Integer = 1 To 300 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 10

                        ' Three entries, 0 to 2; items 19 and 20 build the same list.
                        For x As Integer = 0 To 2 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 11
                        ' Runs 10 to 55, giving 46 entries. Item 12 is 0 to 30 (31 entries) and
                        ' item 13 is 1 to 20 (20 entries).
                        For x As Integer = 10 To 55 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 12
                        For x As Integer = 0 To 30 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 13
                        For x As Integer = 1 To 20 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 14 'Condition Dust Travel Dis

                        For x As Integer = 500 To 770 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 15
                        ' Step 6 over 0 to 6 yields just two entries, 0 and 6.
                        For x As Integer = 0 To 6 Step 6
                            cboValue.Items.Add(x)
                        Next x

                        Me.cboValue.Text = mcurValue

                    Case 16
                        ' The only range with both ends taken from the caller: mRTravel to mTravel
                        ' inclusive. For example, 200 to 260 gives 61 entries; if mRTravel exceeds
                        ' mTravel the list is empty.
                        For x As Integer = mRTravel To mTravel Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue
                    Case 17
                        ' Runs 0 to 100 in steps of 10, giving 11 entries.
                        For x As Integer = 0 To 100 Step 10
                            cboValue.Items.Add(x)
                        Next x

                        Me.cboValue.Text = mcurValue

                    Case 18
                        ' Runs 3002, 3012, … 4742, giving 175 entries, each ending in 2.
                        For x As Integer = 3002 To 4742 Step 10
                            cboValue.Items.Add(x)
                        Next x

                        Me.cboValue.Text = mcurValue

                    Case 19

                        For x As Integer = 0 To 2 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                    Case 20

                        For x As Integer = 0 To 2 Step 1
                            cboValue.Items.Add(x)
                        Next x
                        Me.cboValue.Text = mcurValue

                End Select

            ' Any other machine family gets no entries.
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Turns cboValue.Text into the integer code in mValue and then closes. Named texts are checked
    ''' first for each machine group; any other text goes through CInt, so non-numeric text raises
    ''' an error before Close runs.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Select Case mMachine
            Case Machine.Kustodian, Machine.KustodianION, Machine.KustodianPlus
                Select Case mModel
                    ' Texts are matched whichever item is being edited; numeric texts never equal
                    ' these names, so they reach CInt. The codes 0, 1 and 2 mirror the indices set
                    ' in Load for this model group.
                    Case MachineAndModel.Kustodian7P, MachineAndModel.Kustodian7R, MachineAndModel.Kustodian8K, _
                        MachineAndModel.Kustodian8L, MachineAndModel.Kustodian8R, MachineAndModel.Kustodian9A, _
                        MachineAndModel.Kustodian9D, MachineAndModel.KustodianPlus9K, MachineAndModel.KustodianPlus9L, _
                        MachineAndModel.KustodianPlus9M, MachineAndModel.KustodianPlus9R, MachineAndModel.KustodianPlus9S, _
                        MachineAndModel.KustodianPlus9T, MachineAndModel.KustodianPlus9U, 160, 161, 162, 163
                        Select Case Me.cboValue.Text
                            Case "Only Condition The Lane"
                                mValue = 0
                            Case "Condition & Dust The Lane"
                                mValue = 1
                            Case "Only Condition The Lane2"
                                mValue = 2
                            Case Else
                                mValue = CInt(Me.cboValue.Text)
                        End Select

                    Case MachineAndModel.Kustodian9E, MachineAndModel.Kustodian9F, MachineAndModel.Kustodian9G, _
                        MachineAndModel.Kustodian9H, MachineAndModel.Kustodian9K, MachineAndModel.Kustodian9L, _
                        MachineAndModel.KustodianPlus9W, MachineAndModel.KustodianPlus9X, MachineAndModel.KustodianPlus9Y, _
                        MachineAndModel.KustodianPlus9Z, MachineAndModel.KustodianPlusA1, MachineAndModel.KustodianPlusA2, _
                        MachineAndModel.KustodianPlusA3, 164, 165, 166, 167, 168
                        ' Every item of these models is numeric in Load, so the text converts
                        ' directly.
                        mValue = CInt(Me.cboValue.Text)
                End Select
            ' B9F/B9G and the other B models differ only in that the first also accepts the two
            ' lane-mode texts. In both, Clean/Oil/Both decode to 1–3 and Simultaneous/Separate to
            ' 1–2.
            Case Machine.PhoenixSModelB
                Select Case mModel
                    Case MachineAndModel.PhoenixSModelB9F, MachineAndModel.PhoenixSModelB9G
                        Select Case Me.cboValue.Text
                            Case "Condition & Dust The Lane"
                                mValue = 0
                            Case "Only Condition The Lane"
                                mValue = 1
                            Case "Clean"
                                ' "Only Condition The Lane" and "Clean" both yield 1, so the same
                                ' code comes from texts of different items.
                                mValue = 1
                            Case "Oil"
                                mValue = 2
                            Case "Both"
                                mValue = 3
                            Case "Simultaneous"
                                mValue = 1
                            Case "Separate"
                                mValue = 2
                            Case Else
                                mValue = CInt(Me.cboValue.Text)
                        End Select
                    Case Else
                        Select Case Me.cboValue.Text
                            Case "Clean"
                                mValue = 1
                            Case "Oil"
                                mValue = 2
                            Case "Both"
                                mValue = 3
                            Case "Simultaneous"
                                mValue = 1
                            Case "Separate"
                                mValue = 2
                            Case Else
                                mValue = CInt(Me.cboValue.Text)
                        End Select
                End Select
            ' Both C model groups use the same mapping, where Condition & Dust is 0 and Only
            ' Condition is 1, the reverse of the older Kustodian group.
            Case Machine.Standard, Machine.PhoenixSModelC
                Select Case mModel
                    Case MachineAndModel.PhoenixSModelC45, MachineAndModel.PhoenixSModelC9F, MachineAndModel.PhoenixSModelC9G, _
                        MachineAndModel.PhoenixSModelC9X, MachineAndModel.PhoenixSModelC9Y, MachineAndModel.PhoenixSModelC9Z, _
                        MachineAndModel.PhoenixSModelC101, MachineAndModel.PhoenixSModelC102, MachineAndModel.PhoenixSModelC103, _
                        MachineAndModel.PhoenixSModelC104
                        Select Case Me.cboValue.Text
                            Case "Condition & Dust The Lane"
                                mValue = 0
                            Case "Only Condition The Lane"
                                mValue = 1
                            Case "Clean"
                                mValue = 1
                            Case "Oil"
                                mValue = 2
                            Case "Both"
                                mValue = 3
                            Case "Simultaneous"
                                mValue = 1
                            Case "Separate"
                                mValue = 2
                            Case Else
                                mValue = CInt(Me.cboValue.Text)
                        End Select
                    Case Else
                        Select Case Me.cboValue.Text
                            Case "Condition & Dust The Lane"
                                mValue = 0
                            Case "Only Condition The Lane"
                                mValue = 1

                            Case "Clean"
                                mValue = 1
                            Case "Oil"
                                mValue = 2
                            Case "Both"
                                mValue = 3
                            Case "Simultaneous"
                                mValue = 1
                            Case "Separate"
                                mValue = 2
                            Case Else
                                mValue = CInt(Me.cboValue.Text)
                        End Select
                End Select
            ' All KustodianWalker items are numeric. Empty text, as when the model got no list,
            ' leaves mValue at -1 instead of being converted.
            Case Machine.KustodianWalker
                If Me.cboValue.Text <> "" Then mValue = CInt(Me.cboValue.Text)
            ' Inverse of the item 3 mapping in Load: the four lane modes become 1, 4, 8 and 2, and
            ' numeric texts go to CInt.
            Case Machine.IONTC, Machine.WalkerTC
                Select Case Me.cboValue.Text
                    Case "Clean & Condition The Lane"
                        mValue = 1
                    Case "Only Condition The Lane"
                        mValue = 4
                    Case "Only Dust The  Lane"
                        mValue = 8
                    Case "Only Clean The Lane"
                        mValue = 2
                    Case Else
                        mValue = CInt(Me.cboValue.Text)

                End Select
        End Select
        ' Reached after any branch, including when none of them set mValue.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching mValue, so ComboValue still reports -1.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
