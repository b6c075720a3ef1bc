' Edits the center's details, logo and display language, stores them in My.Settings, and can send
' the center name to a lane machine. Load shows or hides the write button by machine model,
' creates the PLCTC sender from the Comm setting, fills the lane list, copies the saved settings
' into the fields and builds the language list. OK and Apply need a lane selection; they then set
' common.SelectedCulture and call SaveData. OK and Cancel also hide the form and open a new Home.
' strCustomLogo carries the chosen logo path between the logo buttons, ShowData and SaveData.
Imports System.Globalization
Imports System.IO

Public Class CenterInfo

    Dim machine As Machine
    Private PatternName As String = ""
    Dim ExportPattern(226) As String
    Dim mWait As Threading.Thread
    Dim mErrors As String
    ''' <summary>
    ''' An empty value means the built-in logo is shown. It is set from the file dialog or from
    ''' settings, cleared by loadOriginalLogo, and stored as CustomLogo by SaveData.
    ''' </summary>
    Dim strCustomLogo As String = ""

    Dim msg As String = ""
    ''' <summary>
    ''' Created once in Load and dropped on FormClosing; only the write-center-name button uses it.
    ''' </summary>
    Dim mSender As PLCTC

#Region "group_logo_methods"
    ''' <summary>
    ''' Does nothing when the path is empty. The remove button is shown even if the file is missing.
    ''' A missing file only raises a message and the path is kept, so a later SaveData still stores
    ''' it.
    ''' </summary>
    Private Sub loadCustomLogo()
        Try

            If Len(strCustomLogo) > 0 Then
                cmdRemoveCustomLogo.Visible = True
                If File.Exists(strCustomLogo) Then
                    PicCenterLogo.ImageLocation = strCustomLogo
                    PicCenterLogo.Load()
                Else
                    msg = ml_string(835, "Logo file cannot be found.")
                    MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
                End If
            End If
        Catch ex As Exception
            msg = ml_string(836, "Error occurred while loading custom logo. ")
            MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the path first, so a later OK or Apply stores an empty CustomLogo. The image is
    ''' reloaded from the form's own resources under the key PicCenterLogo.InitialImage.
    ''' </summary>
    Private Sub loadOriginalLogo()
        Dim mResources As System.ComponentModel.ComponentResourceManager
        Try
            strCustomLogo = ""
            mResources = New System.ComponentModel.ComponentResourceManager(GetType(CenterInfo))
            PicCenterLogo.Image = DirectCast(mResources.GetObject("PicCenterLogo.InitialImage"), System.Drawing.Image)
            PicCenterLogo.Refresh()
            cmdRemoveCustomLogo.Visible = False

        Catch ex As Exception
            msg = ml_string(836, "Error occurred while loading custom logo. ")
            MessageBoxEx.Show(msg, "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1, fMessageBox.enuLanguage.English, 5, "")
        Finally
            mResources = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' ToString returns NativeName, so the language combo lists each culture under its own native
    ''' name.
    ''' </summary>
    Private Class CultureListInfo
        Inherits System.Globalization.CultureInfo
        Public Sub New(Name As String)
            MyBase.New(Name)
        End Sub
        Public Overrides Function ToString() As String
            Return Me.NativeName
        End Function

    End Class
    Public Enum enumStartupMode
        UseDefaultCulture
        UseSavedCulture
        ShowDialog
    End Enum

    ''' <summary>
    ''' LoadLanguageCombo compares these with "&gt;", so declaration order sets the ranking: None
    ''' &lt; Language &lt; Neutral &lt; Region. A neutral culture therefore outranks a specific
    ''' culture of the same language.
    ''' </summary>
    Private Enum enumCultureMatch
        None
        Language
        Neutral
        Region
    End Enum
    ''' <summary>
    ''' Treats every subfolder of the executable's directory as a culture name. A folder that is not
    ''' a valid culture name throws in the constructor and is skipped by the empty Catch. The
    ''' selected item is the best match to common.SelectedCulture. Example: with en-US selected and
    ''' folders en-GB, en and en-US, the ranks are Language, Neutral and Region, so en-US is picked
    ''' whatever the folder order. On a tie the first item keeps the selection.
    ''' </summary>
    Private Sub LoadLanguageCombo()
        cboLanguage.Items.Clear()
        Dim CurrentStartSetting As String = My.Settings.Lang
        Dim CurrentMatchLevel As enumCultureMatch = enumCultureMatch.None

        For Each LocaleDir As String In System.IO.Directory.GetDirectories(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location))
            Dim newCulture As CultureListInfo
            Try

                'figure out the ci and add it to the combo box
                Dim strDirName As String = System.IO.Path.GetFileName(LocaleDir)
                newCulture = New CultureListInfo(strDirName)
                ' Each valid culture is added whether or not it matches, so all languages stay
                ' selectable.
                Dim thisItem As Integer = cboLanguage.Items.Add(newCulture)

                'Match as best we can
                Dim thisMatch As enumCultureMatch
                If common.SelectedCulture.Equals(newCulture) Then
                    thisMatch = enumCultureMatch.Region
                ElseIf (newCulture.TwoLetterISOLanguageName = common.SelectedCulture.TwoLetterISOLanguageName) Then
                    If (newCulture.IsNeutralCulture) Then
                        thisMatch = enumCultureMatch.Neutral
                    Else
                        thisMatch = enumCultureMatch.Language
                    End If
                End If
                If thisMatch > CurrentMatchLevel Then
                    CurrentMatchLevel = thisMatch
                    cboLanguage.SelectedItem = newCulture
                End If
            Catch

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Shows the chosen picture at once; OK or Apply keeps its path in My.Settings.CustomLogo.
    ''' </summary>
    Private Sub cmdLoadLogo_Click(sender As Object, e As EventArgs) Handles cmdLoadLogo.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Images|*.bmp;*.gif;*.jpg;*.jpeg;*.png|All Files|*.*"
        If dlg.ShowDialog() = DialogResult.OK Then
            strCustomLogo = dlg.FileName
            loadCustomLogo()
        End If
    End Sub

    Private Sub cmdRemoveCustomLogo_Click(sender As Object, e As EventArgs) Handles cmdRemoveCustomLogo.Click
        loadOriginalLogo()
    End Sub

    ''' <summary>
    ''' The culture changes only if a language item is selected. SaveData then stores its Name in
    ''' Lang, and the form gives way to a new Home.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If drpLanes.SelectedIndex <> -1 Then
            If cboLanguage.SelectedItem IsNot Nothing Then
                common.SelectedCulture = DirectCast(cboLanguage.SelectedItem, CultureInfo)
            End If
            SaveData()
            Me.Hide()
            MdiMain.openfromIntance(New Home)
        Else
            common.doBalloon(ml_string(1488, "Invalid Number of Lanes"), 4)
        End If
    End Sub

    ''' <summary>
    ''' Nothing is written to My.Settings here; a logo picked or removed since the last save stays
    ''' only in this form's state.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Hide()
        MdiMain.openfromIntance(New Home)
    End Sub

    ''' <summary>
    ''' Same checks and save as OK, but the form stays open.
    ''' </summary>
    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        If drpLanes.SelectedIndex <> -1 Then
            If cboLanguage.SelectedItem IsNot Nothing Then
                common.SelectedCulture = DirectCast(cboLanguage.SelectedItem, CultureInfo)
            End If
            SaveData()
            common.doBalloon(ml_string(1489, "Information Saved"), 3)
        Else
            common.doBalloon(ml_string(1488, "Invalid Number of Lanes"), 3)
        End If

    End Sub

    Private Sub CenterInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        mSender = Nothing
    End Sub

    Private Sub CenterInfo_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The write button is made visible only for the listed 32-lane models. Other Walker models
        ' keep the button's existing visibility, and every other machine hides it.
        Dim M As MachineAndModel = My.Settings.MT
        machine = Jalmeria.Machines.GetMachine(My.Settings.MT)
        Select Case machine
            Case Machine.Walker, Machine.Walker_32
                If M = MachineAndModel.WalkerM32L _
                    OrElse M = MachineAndModel.Walker_32NE _
                    OrElse M = MachineAndModel.Walker_32NL _
                    OrElse M = MachineAndModel.Walker_32NX _
                    OrElse M = MachineAndModel.AMF81_JOJ_32_LANE _
                    OrElse M = MachineAndModel.AMF82_JOJ_32_LANE _
                    OrElse M = MachineAndModel.AMF90_JOJ_32_LANE Then
                    btnWriteCenterName.Visible = True
                End If
            Case Else
                btnWriteCenterName.Visible = False
        End Select


        ' One sender per form load; each write opens and closes it.
        mSender = New PLCTC(My.Settings.Comm)

        ' Lane counts 1 to 120 are added as text, so the stored Lanes string can match an item.
        For Lanes As Integer = 1 To 120
            drpLanes.Items.Add(Lanes.ToString)
        Next

        ShowData()
        LoadLanguageCombo()
    End Sub

    Private Sub ShowData()

        txtCenter.Text = My.Settings.Center
        lblCenterName.Text = My.Settings.Center
        txtAddress.Text = My.Settings.Address
        txtCity.Text = My.Settings.City
        txtState.Text = My.Settings.State
        txtZIP.Text = My.Settings.Zip
        txtCountry.Text = My.Settings.Country
        txtPhone.Text = My.Settings.Phone
        txtFax.Text = My.Settings.Fax
        txtMail.Text = My.Settings.Email
        drpLanes.Text = My.Settings.Lanes
        txtSerial.Text = My.Settings.Serial
        txtDistributor.Text = My.Settings.Distributor
        txtDContact.Text = My.Settings.Contact
        txtDPhone.Text = My.Settings.CPhone
        txtDAccount.Text = My.Settings.Account


        ' The literal "False" means no custom logo. Any other value, including empty, goes to
        ' loadCustomLogo, which ignores an empty path.
        If My.Settings.CustomLogo <> "False" Then
            strCustomLogo = My.Settings.CustomLogo
            If Len(strCustomLogo) > 0 Then
                cmdRemoveCustomLogo.Visible = True
            End If
            loadCustomLogo()
        End If

    End Sub

    Private Sub SaveData()


        My.Settings.Center = txtCenter.Text
        My.Settings.Address = txtAddress.Text
        My.Settings.City = txtCity.Text
        My.Settings.State = txtState.Text
        My.Settings.Zip = txtZIP.Text
        My.Settings.Country = txtCountry.Text
        My.Settings.Phone = txtPhone.Text
        My.Settings.Fax = txtFax.Text
        My.Settings.Email = txtMail.Text
        My.Settings.Lanes = drpLanes.Text
        My.Settings.Serial = txtSerial.Text
        My.Settings.Distributor = txtDistributor.Text
        My.Settings.Contact = txtDContact.Text
        My.Settings.CPhone = txtDPhone.Text
        My.Settings.Account = txtDAccount.Text
        My.Settings.CustomLogo = strCustomLogo
        ' Stores the culture's name, such as "en-US".
        My.Settings.Lang = common.SelectedCulture.Name
        My.Settings.Save()

        ' Refreshes the heading from the value just saved.
        lblCenterName.Text = My.Settings.Center
    End Sub

    Private Sub btnWriteCenterName_Click(sender As Object, e As EventArgs) Handles btnWriteCenterName.Click
        Dim CenterName As String = txtCenter.Text
        ' Pads the name to at least 20 characters, then cuts it to exactly 20. "Bowl" becomes
        ' "Bowl" plus 16 spaces; a 25-character name keeps its first 20.
        Do While CenterName.Length < 20
            CenterName &= " "
        Loop
        CenterName = CenterName.Substring(0, 20)

        If common.DoQuestionBalloon("Write Center Name " & txtCenter.Text & " To Lane Machine?" & vbCr & "Lane Machine has a 20 character limit." & vbCr & _
                                    "Name will be " & CenterName) = DialogResult.No Then Exit Sub

        ' The on-screen keyboard starts from the padded name. An empty result is treated as a
        ' cancel and nothing is sent. Otherwise the returned text goes into txtCenter and is
        ' written as it stands.
        Dim K As New Keyboard(CenterName)
        K.ShowDialog()
        If K.KeyBoardVal <> "" Then
            txtCenter.Text = K.KeyBoardVal
            ' Opens the port, waits 100 ms, writes the name with "720", waits again and closes.
            mSender.Open()
            Threading.Thread.Sleep(100)
            mSender.WrtiteCenterName("720", txtCenter.Text)
            Threading.Thread.Sleep(100)
            mSender.Close()
            common.doBalloon("Center Name " & txtCenter.Text & " has been written to Lane Machine.", 3)
        End If
    End Sub

End Class
