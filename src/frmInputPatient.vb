''' <summary>
''' Dialog that returns a patient ID, an optional episode and a site. It reports OK for a confirmed,
''' unknown or skipped patient.
''' </summary>
Public Class frmInputPatient

    Private sPatientID As String
    Private sEpisode As String
    Private sSite_id As String
    Private iPatientIdInt As Integer
    Private bSkipped As Boolean '// sets if the scan is skipped, used for crf loads - this is optional

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Utility.StartFullScreen(Me, lblDummy)
    End Sub

#Region "Properties"


    Public ReadOnly Property PatientID() As String
        Get
            Return sPatientID
        End Get

    End Property

    Public ReadOnly Property Episode() As String
        Get
            Return sEpisode
        End Get

    End Property

    Public ReadOnly Property Site_id() As String
        Get
            Return sSite_id
        End Get

    End Property

    Public ReadOnly Property PatientIdInt() As Integer
        Get
            Return iPatientIdInt
        End Get

    End Property

    Public ReadOnly Property PatType() As String
        Get
            Return IIf(cbPrivPat.Checked, "Y", "N")
        End Get

    End Property

    Public ReadOnly Property Skipped() As Boolean
        Get
            Return bSkipped
        End Get
    End Property
#End Region

    Public Sub Init()

        Dim i As Integer

        lblTitle.Text = sProcedure

        For i = 0 To oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(oDisplayInfo.Items(i))

        Next i

        ' set the last line visible
        mInfo.SelectedIndex = mInfo.Items.Count - 1

        ' attach PDA to form specific subroutine
        oPDA.SetSendData = AddressOf DataRcvd
        ' start the read process on the pda
        oPDA.StartRead()

        If PDSIni.slSetup("NOEPISODE") = "YES" Then
            lbEpisode.Text = "Show Episode information"
            lbEpiText.Visible = False
            txtEpisode.Visible = False
        Else
            lbEpisode.Text = "Don't show Episode information"
            lbEpiText.Visible = True
            txtEpisode.Visible = True
        End If

        ' initialise the txtInput textbox
        ' additionally give it the focus for the input
        If currentrec.mPreAllocFlag = 1 Then
            cmdOK.Text = "Skip"
        End If

        ' Reset on every Init so a reused form does not report an earlier skip.
        bSkipped = False
        txtInput.Text = ""
        txtInput.Focus()

    End Sub

#Region "Event Handlers"

    ' data received from currently connected PDA
    Private Sub DataRcvd(ByVal value As String)
        ' Scanned data fills whichever box has focus, and the patient box while the episode box is
        ' hidden. The patient box moves on to the episode box, and the episode box submits.
        If txtInput.Focused Or Not txtEpisode.Visible Then
            txtInput.Text = value
            If txtEpisode.Visible Then
                txtEpisode.Focus()
            Else
                cmdOK_LinkClicked(Nothing, Nothing)
            End If

        Else
            txtEpisode.Text = value

            cmdOK_LinkClicked(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtInput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInput.GotFocus
        cmdOK.Enabled = True

    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' change focus to the episode textbox
            ' or do the same as the user clicking on the ok link label
            If txtEpisode.Visible Then
                txtEpisode.Focus()
            Else
                cmdOK_LinkClicked(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        txtInput.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates the entered ID and closes with OK on success. On any rejection it leaves the form
    ''' open with focus back on txtInput.
    ''' </summary>
    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Dim sPat As String

        ' Disabled so a scan and an Enter key cannot run this twice. It is re-enabled when txtInput
        ' gets focus, which is why every path that does not close calls txtInput.Focus(), and at
        ' once for an empty entry, which leaves the focus where it is.
        cmdOK.Enabled = False

        txtInput.Text = RTrim(LTrim(txtInput.Text))

        ' Skipping needs both an empty entry and the "Skip" label. The label is only set when
        ' currentrec.mPreAllocFlag is 1.
        If (txtInput.Text.Length = 0) AndAlso (cmdOK.Text = "Skip") Then
            bSkipped = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        dbug("mrn=" & txtInput.Text, 3)

        If txtInput.Text.Length > 0 Then


            Dim slData As New StringList
            Dim i_len As Short

            Dim sPatSearch As String = txtInput.Text

            '//// If custom serial number is chosen
            '//// StartsWith "a" EndsWith "b"
            '//// Remove these letters and insert zeros in that case until the length is 7 again

            If sPatSearch.StartsWith("a") And sPatSearch.EndsWith("b") Then
                ' Custom serial format: strip the leading "a" and trailing "b", then left-pad with
                ' zeros to 7 characters, e.g. "a1234b" becomes "0001234". The match is
                ' case-sensitive, and longer values are not trimmed.
                sPatSearch = sPatSearch.Substring(1, sPatSearch.Length - 2)
                Do While sPatSearch.Length < 7
                    sPatSearch = "0" + sPatSearch
                Loop
            End If


            txtInput.Text = sPatSearch

            dbug("mrn=" & txtInput.Text, 3)

            slData("patientid") = txtInput.Text
            If cbPrivPat.Checked Then
                slData("private") = "Y"
            Else
                slData("private") = "N"
            End If

            ' we are simply entering the patient for a statistic
            ' and don't need do do more checks
            If sProcedure = "Patient Report" Then
                sPatientID = txtInput.Text
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Exit Sub
            End If

            ' check that the patient is on the file
            slData("storeloc") = currentrec.StoreLoc1
            slData("patientsite") = currentrec.PatientSite

            sPat = sqlCheckPatientValid(slData)
            dbug("sldata.result=" & slData("result"), 3)
            ' Only 2 (unknown patient) and 8 (site choice) are acted on. Any other value goes to
            ' the confirmation. A non-numeric result throws here.
            i_len = Convert.ToInt16(slData("result"))

            ' if find no patients then give error message and refocus
            If sPat = "" Then
                Msg.ShowMsg("This is an invalid Patient ID", MsgType.mtWarning)
                ' Reuse result code 2 as the "not found" marker, so the block below asks whether
                ' to accept the typed number as an unknown patient.
                i_len = 2
                txtInput.Focus()
            End If

            ' if found one patient then check confirm entry with user
            ' if user selects "yes" then set properties and return DialogResult.OK
            ' else do nothing; a site choice (8) is made below instead
            If i_len <> 2 And i_len <> 8 Then
                Dim i_patients() As String
                Dim sp As String
                Dim slr As New StringList
                Dim selected_id As String

                '/// Check if more than one patient was found
                i_patients = sPat.Split("^")
                If i_patients.Length = 1 Then
                    slr.LoadFromString(sPat, "|")
                Else
                    Dim spn As New frmSelectPat
                    Try
                        spn.init(sPat)
                        If spn.ShowDialog = DialogResult.Cancel Then
                            txtInput.Focus()
                            Exit Sub
                        End If
                        selected_id = spn.Pat_ID
                        ' slr is reloaded for each record and keeps the one whose p_id matches the
                        ' chosen id.
                        For Each sp In i_patients
                            If sp <> "" Then
                                slr.LoadFromString(sp, "|")
                                If slr("p_id") = selected_id Then
                                    Exit For
                                End If
                            End If
                        Next
                    Finally
                        spn.Dispose()
                    End Try
                End If

                slData("name") = slr("name")
                slData("dob") = slr("dob")
                slData("p_id") = slr("p_id")
                slData("site") = PDSIni.slSetup("SITE")

                ' confirm correct selection of patient from
                ' selection of available patient
                sp = "Patient: " & slData("name")
                ' This date is treated as "no date of birth" and is not shown.
                If slData("dob") <> "31/12/1899" Then
                    sp = sp & vbCr & "DOB: " & slData("dob")
                End If
                If slData("episode") <> "" Then
                    sp = sp & vbCr & slData("episode")
                End If

                If Msg.ShowMsg(sp, MsgType.mtConfirm) = MsgBoxResult.No Then
                    txtInput.Focus()
                Else
                    sPatientID = txtInput.Text
                    sSite_id = PDSIni.slSetup("SITE")
                    ' Throws if p_id is not numeric.
                    iPatientIdInt = Convert.ToInt32(slData("p_id"))

                    If txtEpisode.Visible Then
                        sEpisode = txtEpisode.Text
                    Else
                        sEpisode = ""
                    End If

                    ' The shared display list is copied into mInfo by Init, so later screens show
                    ' the chosen patient.
                    oDisplayInfo.Items.Add("Patient: " & sPatientID)

                    If sEpisode <> "" Then
                        oDisplayInfo.Items.Add("Episode: " & sEpisode)
                    End If

                    Me.DialogResult = System.Windows.Forms.DialogResult.OK

                End If
            End If

            ' OR is entered a INVALID Patient ID
            If i_len = 2 Then
                If Msg.ShowMsg("Use " & txtInput.Text & " as Patient ID?", MsgType.mtConfirm) = MsgBoxResult.Yes Then

                    sPatientID = txtInput.Text
                    sSite_id = PDSIni.slSetup("SITE")
                    ' -1 marks a patient ID that was accepted without a database match.
                    iPatientIdInt = -1

                    slData("name") = "<n/a>"
                    slData("dob") = ""
                    slData("p_id") = "-1"
                    slData("site") = PDSIni.slSetup("SITE")

                    If txtEpisode.Visible Then
                        sEpisode = txtEpisode.Text
                    Else
                        sEpisode = ""
                    End If

                    oDisplayInfo.Items.Add("Patient: " & sPatientID)

                    If sEpisode <> "" Then
                        oDisplayInfo.Items.Add("Episode: " & sEpisode)
                    End If

                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    txtInput.Focus()
                End If

            End If


            ' if a MRN order was found
            ' open the MRN selection form so that the site can be chosen
            If i_len = 8 Then

                Dim narr As New frmSelectMRN
                Try
                    narr.init(slData)
                    If narr.ShowDialog = DialogResult.Cancel Then
                        txtInput.Focus()
                        Exit Sub
                    End If
                    sSite_id = narr.Site_ID
                    sPatientID = txtInput.Text
                    If txtEpisode.Visible Then
                        sEpisode = txtEpisode.Text
                    Else
                        sEpisode = ""
                    End If

                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Finally
                    narr.Dispose()
                End Try

            End If

        Else
            cmdOK.Enabled = True
        End If
    End Sub

    Private Sub txtEpisode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEpisode.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' same as the user clicking on the ok link label
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub

    Private Sub frmInputPatient_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If SipOn Then
            Utility.HideSip()
        End If
    End Sub


    Private Sub lbEpisode_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles lbEpisode.LinkClicked
        ' The toggle state is the label text, so these strings must match those set in Init. The
        ' choice is saved in NOEPISODE and restored by Init.
        If lbEpisode.Text = "Don't show Episode information" Then
            lbEpisode.Text = "Show Episode information"
            lbEpiText.Visible = False
            txtEpisode.Visible = False
            PDSIni.slSetup("NOEPISODE") = "YES"
        Else
            lbEpisode.Text = "Don't show Episode information"
            lbEpiText.Visible = True
            txtEpisode.Visible = True
            PDSIni.slSetup("NOEPISODE") = "NO"
        End If

    End Sub


    Private Sub btnSip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSip.Click

        If SipOn Then
            Utility.HideSip()
        Else
            Utility.ShowSip()
        End If

    End Sub

    ''' <summary>
    ''' The label text is the skip state tested in cmdOK_LinkClicked, so the "Skip" spelling must
    ''' match there.
    ''' </summary>
    Private Sub txtInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.TextChanged

        If currentrec.mPreAllocFlag = 1 Then

            If (Trim(txtInput.Text).Length = 0) Then
                cmdOK.Text = "Skip"
            Else
                cmdOK.Text = "OK"
            End If
        End If

    End Sub


#End Region

End Class
