''' <summary>
''' Takes a store location code, typed or delivered by the oPDA read callback, and checks it either
''' online through SQLServerStuff or offline against stores.txt. Init must run before the form is
''' shown, because it fills the labels and info list and starts reading. A code that is found is
''' written into Store_Inst, a labelled line is added to oDisplayInfo, and the dialog closes with
''' OK. A miss keeps the dialog open for another try.
''' </summary>
Public Class frmInputStoreLoc

    Inherits System.Windows.Forms.Form

    Private issueItemStep As Integer = 1

    ''' <summary>
    ''' Chooses the lookup path in cmdOK_LinkClicked: True queries SQL Server, and False searches
    ''' the local stores file.
    ''' </summary>
    Private bOnline As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        StartFullScreen(Me, Me.lblDummy)
    End Sub

    Public Sub Init(ByVal pOnline As Boolean)

        lblTitle.Text = sProcedure
        bOnline = pOnline

        lblInstructions.Text = lblInstructions.Text + vbNewLine + Store_Inst.detail

        Dim i As Integer
        For i = 0 To oDisplayInfo.Items.Count - 1


            mInfo.Items.Add(oDisplayInfo.Items(i))
        Next


        issueItemStep = CInt(Store_Inst.sstep)


        ' Scans are routed to DataRcvd, so a scanned code goes through the same checks as typed
        ' input.
        oPDA.SetSendData = AddressOf DataRcvd
        oPDA.StartRead()
        txtInput.Text = ""
        txtInput.Focus()

        
    End Sub
    Private Sub DataRcvd(ByVal value As String)
        ' Show the data on the GUI
        txtInput.Text = value
        ' simulate a press of the OK button
        cmdOK_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked

        txtInput.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel


    End Sub


    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked


        ' Empty input is ignored, and the dialog stays open.
        If txtInput.Text.Length > 0 Then

            Store_Inst.accno = txtInput.Text
            txtInput.Text = ""
            ' This is preset so that an online lookup that does not set cc is still reported as
            ' not found.
            Store_Inst.cc = "NOT FOUND"

            If bOnline Then
                SQLServerStuff.sqlGetStoreData(Store_Inst)
                If (Store_Inst.cc = "NOT FOUND") Then
                    MsgBox("STORE LOCATION NOT FOUND", MsgBoxStyle.Exclamation)

                    txtInput.Focus()

                    ' Returning without setting DialogResult keeps the dialog open.
                    ' Store_Inst.accno still holds the rejected code.
                    Return
                End If
            Else

                Store_Inst.cc = GetAccount(Store_Inst.accno).Trim

                If (Store_Inst.cc = "NOT FOUND") Then
                    MsgBox("STORE LOCATION NOT FOUND", MsgBoxStyle.Exclamation)

                    txtInput.Focus()

                    Return
                End If

            End If

            If InStr(Store_Inst.detail, "Into") Then oDisplayInfo.Items.Add("Rcv into: " & Store_Inst.accno)
            If InStr(Store_Inst.detail, "For Store") Then oDisplayInfo.Items.Add("Rcv into: " & Store_Inst.accno)
            ' InStr returns a position, so any nonzero result combined with Or counts as true.
            ' More than one of these checks can add a line for the same detail text.
            If (InStr(Store_Inst.detail, "Issue FROM") Or InStr(Store_Inst.detail, "From")) Then oDisplayInfo.Items.Add("Issue from: " & Store_Inst.accno)
            If InStr(Store_Inst.detail, "Issue TO") Then oDisplayInfo.Items.Add("Issue to: " & Store_Inst.accno)
            ' Drops the last character of the code that was looked up.
            Store_Inst.cc = Store_Inst.cc.Substring(0, Store_Inst.cc.Length - 1)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If


    End Sub

    Function GetAccount(ByVal Account As String) As String
        Dim fstr As String
        fstr = BinFind(dataDir & "stores.txt", Account, 20, 43)
        If fstr = "NOT FOUND" Then
            Return fstr
        Else
            ' Mid is 1-based, so the code is characters 21 through 41 of the record, trimmed.
            Return Trim(Mid(fstr, 21, 21))
        End If
    End Function


    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown

        ' Make sure that the ENTER key was pressed.
        ' I am told on the iPAQ that the enter key does not produce a shift
        If e.KeyCode = Keys.Enter Then
            ' The enter key was pressed.
            cmdOK_LinkClicked(sender, Nothing)
        End If

    End Sub


End Class
