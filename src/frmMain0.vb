''' <summary>
''' The main form of a handheld stock-tracking program and the entry point for its workflows. The
''' constructor detects the CE version, caches the host name and goes full screen. Load allows one
''' instance, starts the scanner, finds the data directory, reads the PDS.INI Setup settings and
''' enables buttons for online checking and RF transfer. Each button runs one workflow: operator
''' prompt, store or equipment prompts, then a scan loop. Items are either staged through SQLStuff
''' temp tables and committed after frmProcCheck returns OK, or saved one at a time with
''' currentRec.Save. The workflows share module-level state (currentRec, Op_Inst, Store_Inst,
''' Equip_Inst, Batch_Inst, oDisplayInfo, iLastItemScanned) with the prompt routines, so each
''' workflow resets that state before prompting.
''' </summary>
Public Class frmMain0

    'MaQS.Net

    Private strHN As String

    ''' <summary>
    ''' Sets the platform flags, the version banner and the date label, then switches to full screen
    ''' before Load runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '//add any initialization after the InitializeComponent() call

        IsWINCE = True
        ' IsWINCE5 starts False and is raised only by the version test below, so it reflects only
        ' the running OS.
        IsWINCE5 = False

        ' Only the major version is compared, so an OS reporting 5.x or later sets IsWINCE5 and
        ' one reporting 4.x leaves it False.
        If Environment.OSVersion.Version.Major >= 5 Then
            IsWINCE5 = True
        End If

        ' Cached once here because CheckIP resolves this name again after most workflows.
        strHN = System.Net.Dns.GetHostName()

        ' Load later appends " ** online **" to this same text when online checking is on, so this
        ' line must run first.
        lblDummy.Text = "MaQS.Net v" & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString

        ' Publishes this instance in the shared frmMainInstance variable before the full-screen
        ' call.
        frmMainInstance = Me
        ' lblDummy is passed along with the form; ExitApp calls StopFullScreen to undo this.
        StartFullScreen(Me, lblDummy)
        ' Shows the day, month and four-digit year separated by slashes;
        ' tcMain_SelectedIndexChanged and lbDateTime_Click rewrite it in the same format.
        lbDateTime.Text = Format(Now, "dd/MM/yyyy")

    End Sub

    ''' <summary>
    ''' Entry point: runs the message loop with frmMain0, so closing it or calling Application.Exit
    ''' ends the program.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(frmMain0)
    End Sub

    ''' <summary>
    ''' Shows the first address that DNS returns for the cached host name, or "&lt;n/a&gt;" when
    ''' that address is loopback.
    ''' </summary>
    Private Sub CheckIP()
        lblIPAddr.Text = "IP:" & System.Net.Dns.GetHostEntry(strHN).AddressList(0).ToString

        If lblIPAddr.Text = "IP:" & System.Net.IPAddress.Parse("127.0.0.1").ToString Then
            lblIPAddr.Text = "IP:<n/a>"
        End If

    End Sub

    ''' <summary>
    ''' Startup checks run in order, and each failing check leaves through ExitApp before later
    ''' state exists.
    ''' </summary>
    Private Sub frmMain0_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A second copy exits before the scanner is opened, so it leaves the first copy's scanner
        ' alone.
        If PrevInstance.IsInstanceRunning = True Then
            ExitApp()
            Exit Sub
        End If

        ' The scanner is opened before the data-directory check, so a failed check still reaches
        ' Term_Scanner in ExitApp.
        oPDA = New pda
        oPDA.Init_Scanner()

        ' If this fails, ExitApp runs while PDSIni is still Nothing, which the guard in ExitApp
        ' covers.
        If Not find_data_dir("maqs.net") Then
            MsgBox("Could not find MaQs.NET data directory! Please re-install MaQs.NET. Application will now terminate.", MsgBoxStyle.Critical, Nothing)
            ExitApp()
            Exit Sub
        End If

        ' From here on, slSetup supplies every Setup value read in this form, such as "UNIT ID",
        ' "DEBUG", "RFCOMMS", "SITE" and "SYSTEM PASSWORD".
        PDSIni = New PDSIniRecord()

        ' A blank unit ID is replaced by the first five characters of the device ID; for example,
        ' a 32-character ID keeps its first 5 characters, and an ID of 5 or fewer characters is
        ' kept whole.
        If PDSIni.slSetup.Item("UNIT ID") = "" Then
            Dim strUnitID As String = ""
            strUnitID = OpenNETCF.WindowsCE.DeviceManagement.GetDeviceID.ToString
            If strUnitID.Length > 5 Then
                strUnitID = strUnitID.Substring(0, 5)
            End If
            Utility.SetINISetting("PDS.INI", "Setup", "UNIT ID", strUnitID)
        End If

        ' Only the exact text "YES" turns debug mode on; any other value, blank included, turns it
        ' off.
        If (PDSIni.slSetup.Item("DEBUG") = "YES") Then
            debugMode = True

            If PDSIni.slSetup.Item("DEBUGOPT") = "" Then
                debugOpt = 0
            Else
                ' A blank DEBUGOPT means option 0; a value that is not a number makes
                ' Convert.ToInt16 raise a FormatException here.
                debugOpt = Convert.ToInt16(PDSIni.slSetup.Item("DEBUGOPT"))
            End If
        Else
            debugMode = False
        End If

        ' A missing site only warns; startup goes on, and lbSetup_Click repeats the same check
        ' after setup closes.
        If PDSIni.slSetup.Item("site") = "" Then
            MsgBox("set the SITE for this PDA")
        End If

        ' The flag starts False; the buttons below are decided by Utility.DoingOnlineChecking, not
        ' by this variable.
        onlineChecking = False

        ' These four shared data holders are created once here; each workflow calls clear on the
        ' ones it uses before prompting.
        Op_Inst = New OpData
        Equip_Inst = New EquipData
        Batch_Inst = New BatchData
        Store_Inst = New StoreData

        ' Patient allocation, cancel and report need online checking, so they are enabled only
        ' here; with checking off they keep their designer state.
        If Utility.DoingOnlineChecking Then
            lbPatientAlloc.Enabled = True
            lbPrefCardAlloc.Enabled = True

            ' The two pre-allocation buttons follow UsePreAlloc, and lbSetup_Click re-applies the
            ' same rule after setup changes.
            If UsePreAlloc() Then
                btnPreAllocate.Enabled = True
                btnPreAllocPrefCard.Enabled = True
            Else
                btnPreAllocate.Enabled = False
                btnPreAllocPrefCard.Enabled = False
            End If

            lbPatientCancel.Enabled = True
            lbPatientReport.Enabled = True

            ' The marker is appended to the version text set in the constructor.
            lblDummy.Text &= " ** online **"

        End If

        ' Only the exact text "YES" shows the three transfer labels and enables file receive; all
        ' three labels are wired to lbXfer_Click.
        If PDSIni.slSetup.Item("RFCOMMS") = "YES" Then
            'hide "transfer" button if not set up for rfcomms
            lbXfer1.Visible = True
            lbXfer.Visible = True
            lbXfer2.Visible = True
            lbReceiveFiles.Enabled = True
        Else
            lbXfer1.Visible = False
            lbXfer.Visible = False
            lbXfer2.Visible = False
            lbReceiveFiles.Enabled = False
        End If


        ' Fills the IP label once startup has finished.
        CheckIP()

    End Sub

    ''' <summary>
    ''' Shuts down in a fixed order: scanner, ini record, full screen, then Application.Exit. Any
    ''' exception is swallowed, so shutdown stops silently at the step that failed.
    ''' </summary>
    Private Sub ExitApp()
        Try
            ' Load can end before the scanner or the ini file is opened.
            If oPDA IsNot Nothing Then oPDA.Term_Scanner()
            If PDSIni IsNot Nothing Then PDSIni.dispose()
            StopFullScreen(Me)
            ' Application.Exit ends the message loop that Main started.
            Application.Exit()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records a sterilising run: operator, equipment, cycle and optional load number, then a scan
    ''' loop. Scanned items go into the "processed" temp table and are written only after the batch
    ''' review is accepted.
    ''' </summary>
    Private Sub lbProcessItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbProcessItems.Click

        Dim bScanvalid As Boolean
        Dim bdone As Boolean

        ' The record is stamped once, so every item staged in this run shares the same date and
        ' time.
        currentRec = New BaseRecord("A")
        currentRec.SetDateAndTime()
        currentFunction = ProgramFunction.SterilizingProcess

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Process Items"
        ' The permission code is placed on Op_Inst before the operator prompt, which reads the
        ' shared Op_Inst.
        Op_Inst.permission = "100"

        ' Each prompt that fails or is cancelled clears currentRec and ends the workflow before
        ' anything is staged.
        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If


        Equip_Inst.clear()
        If Not Equipment.GetEquipmentDetailsFF() Then
            currentRec = Nothing
            Exit Sub
        End If

        ' Equip_Inst was filled by the equipment prompt; the cycle prompt below fills its CycleID.
        currentRec.SterilID = Equip_Inst.ID

        If Not EquipCycle.GetEquipCycleFF() Then
            currentRec = Nothing
            Exit Sub
        End If

        currentRec.CycleID = Equip_Inst.CycleID

        ' CycleNo stays empty unless the USER BATCHNO setting is exactly "P", in which case the
        ' operator enters it.
        currentRec.CycleNo = ""
        currentRec.SetDefaultBatch()

        If PDSIni.slSetup.Item("USER BATCHNO") = "P" Then
            'enter Cycle/Run number if required
            Batch_Inst.clear()
            ' The batch prompt takes its title from the chosen equipment and returns the entered
            ' number in Batch_Inst.batchno.
            Batch_Inst.title = Equip_Inst.Equip
            Batch_Inst.instruction = "Input Load/Cycle Number"
            If Not Batch.GetBatchFF() Then
                currentRec = Nothing
                Exit Sub
            Else
                currentRec.CycleNo = Batch_Inst.batchno
            End If

        End If

        Dim sDesc As String = ""
        Dim oIDNoS As New StringList()


        'create the processed file
        SQLStuff.CreateDB("processed")

        ' The outer loop repeats until the review form returns OK; the inner loop runs until a
        ' scan prompt returns False.
        bdone = False
        ' Adds a blank line to the display list and keeps its index in iLastItemScanned for the
        ' scan code to update.
        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        ' Resets the shared scan counters so nothing carries over from an earlier workflow.
        iPartNoInx = 0
        Do Until bdone = True
            ' The first scan fills oIDNoS with keys such as prodcode, serialno, prodtype, proddesc
            ' and stercomb.
            bScanvalid = ScanItem.GetScanItemFF(oIDNoS)
            Do While bScanvalid = True
                'Set the current record
                currentRec.ProductID = oIDNoS.Item("prodcode")
                currentRec.SerialNo = oIDNoS.Item("serialno")

                ' EquipmentOK decides by the item's stercomb value. When it returns False only
                ' type "L" is staged; when it returns True only type "P" is staged; every other
                ' type gets an error.
                If Not Utility.EquipmentOK(oIDNoS.Item("stercomb")) Then
                    If oIDNoS.Item("prodtype") = "L" Then
                        sDesc = oIDNoS.Item("proddesc")
                        ' Staging copies the whole scanned list into the processed temp table.
                        SQLStuff.AddProcessedToTemp(oIDNoS)
                        ' The description and combination keys are blanked right after staging;
                        ' the Clear below then empties the list before the next scan.
                        oIDNoS.Item("proddesc") = ""
                        oIDNoS.Item("stercomb") = ""

                    Else
                        Msg.ShowMsg("Cannot process item in this equipment type", General.MsgType.mtError)
                    End If
                Else
                    If oIDNoS.Item("prodtype") = "P" Then
                        sDesc = oIDNoS.Item("proddesc")


                        SQLStuff.AddProcessedToTemp(oIDNoS)

                        Try
                            oIDNoS.Item("proddesc") = ""
                            oIDNoS.Item("stercomb") = ""
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        Msg.ShowMsg("ITEM CANNOT BE PROCESSED!", General.MsgType.mtError)

                    End If

                End If

                ' Clears the per-item fields so a later record cannot pick up this item's codes.
                currentRec.ProductID = ""
                currentRec.SerialNo = ""

                oIDNoS.Clear()

                bScanvalid = ScanItem.GetScanItemFF(oIDNoS)

            Loop

            ' The review form in "batch" mode is shown each time scanning stops. OK commits and
            ' ends the run; any other result goes back to scanning into the same temp table,
            ' because CreateDB is not called again.
            Dim f As New frmProcCheck

            Try
                f.Init("batch")
                If (f.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    bdone = True
                End If
            Finally
                f.Dispose()
            End Try

            If bdone Then
                ' WriteProcessed runs only after the review returns OK, so a run closed in any
                ' other way writes nothing.
                SQLStuff.WriteProcessed()
            End If

        Loop

        CheckIP()

    End Sub

    ''' <summary>
    ''' Shared by four controls: the sender sets the pre-allocation flag and whether a preference
    ''' card is loaded. Items are staged in the "patient" temp table and written after the patient
    ''' review returns OK.
    ''' </summary>
    Private Sub lbPatientAlloc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPatientAlloc.Click, lbPrefCardAlloc.Click, btnPreAllocate.Click, btnPreAllocPrefCard.Click

        Dim bdone As Boolean
        Dim bscanvalid As Boolean
        Dim bAddit As Boolean
        Dim bAllOK As Boolean
        Dim iReturn As Integer
        Dim strIDNo As String = ""

        currentRec = New BaseRecord("C")

        currentFunction = ProgramFunction.PatientItems

        ' Both pre-allocate buttons set mPreAllocFlag to 1; it later decides whether an existing
        ' pre-allocation blocks an item or only warns.
        If (sender Is btnPreAllocate) Or (sender Is btnPreAllocPrefCard) Then
            currentRec.mPreAllocFlag = 1
        Else
            currentRec.mPreAllocFlag = 0
        End If

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Patient Items"
        Op_Inst.permission = "105"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            ' Each abort clears currentRec and sets this form's DialogResult to OK before
            ' returning.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
        currentRec.OperatorID = Op_Inst.OpCode

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "Issue FROM Store"
        ' The store prompt reads title, detail and sstep from Store_Inst and returns the chosen
        ' account in Store_Inst.accno.
        Store_Inst.sstep = "0"

        ' This workflow passes True to the store prompt; Cancel, Issue, Receive, Stocktake and
        ' Record Stock pass False.
        If Not StoreLoc.GetStoreLocDetailsFF(True) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        currentRec.StoreLoc1 = Store_Inst.accno
        currentRec.PatientSite = PDSIni.slSetup("SITE")

        ' GetTheatreID is given mRoom and returns -1 to cancel; any other value is kept on the
        ' record.
        currentRec.mTheatreID = Theatre.GetTheatreID(currentRec.mRoom)
        If currentRec.mTheatreID = -1 Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        ' Only the two preference-card senders prompt for the card, which fills provider_ref and
        ' proc_id for the lookup below.
        If (sender Is lbPrefCardAlloc) Or (sender Is btnPreAllocPrefCard) Then
            If Not GetPrefCardFF(currentRec.provider_ref, currentRec.proc_id) Then
                currentRec = Nothing
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            End If
        End If

        Dim oInfo2 As New StringList
        ' The procedure date is copied into oInfo2 so that every preference-card row staged below
        ' carries it.
        If Not GetProcDate(currentRec.ProcDate) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        oInfo2.Set("procdate", currentRec.ProcDate)

        If Not GetPatientIDFF(currentRec) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        ' The extra reference prompt is needed only when pre-allocating and the MRN step was
        ' skipped.
        If (currentRec.mPreAllocFlag = 1) And (currentRec.mMRNSkipped = 1) Then
            If Not GetRefFF(currentRec) Then
                currentRec = Nothing
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            End If
        End If

        Dim sDesc As String = ""

        'create the patient file
        SQLStuff.CreateDB("patient")

        ' sqlGetPrefCardDetails returns "NOT FOUND" when the server cannot be reached. Text with
        ' no "^^" means an empty card. Otherwise the text is split on '^', and each non-empty
        ' piece is read as '|' separated fields; for example "X^^Y" splits into "X", "" and "Y",
        ' and the empty middle piece is skipped.
        If (sender Is lbPrefCardAlloc) Or (sender Is btnPreAllocPrefCard) Then
            Dim oPrefInfo As New StringList
            Dim sList As String
            Dim sa() As String
            Dim s As String
            oPrefInfo.Set("prov", currentRec.Provider_ref)
            oPrefInfo.Set("proc", currentRec.Proc_id)
            oPrefInfo.Set("store", currentRec.StoreLoc1)
            sList = ""

            sqlGetPrefCardDetails(oPrefInfo, sList)
            If sList = "NOT FOUND" Then
                Msg.ShowMsg("Could not connect to the wireless network", MsgType.mtError)
            ElseIf sList.IndexOf("^^") = -1 Then
                Msg.ShowMsg("There are no items in this preference card!", MsgType.mtError)
            Else
                sa = sList.Split("^"c)
                For Each s In sa
                    If s <> "" Then
                        oPrefInfo.LoadFromString(s, "|")
                        ' Each card row is staged with an empty serial and lot number, using the
                        ' card's part number, quantity, type and description.
                        oInfo2.Set("prodcode", oPrefInfo("item"))
                        oInfo2.Set("SerialNo", "")
                        oInfo2.Set("PartNo", oPrefInfo("partno"))
                        oInfo2.Set("LotNo", "")
                        oInfo2.Set("qty", oPrefInfo("qty"))
                        oInfo2.Set("prodType", oPrefInfo("itemtype"))
                        oInfo2.Set("proddesc", oPrefInfo("desc"))

                        SQLStuff.AddPatDataToTemp(oInfo2)

                    End If

                Next

                ' This notice is shown with the error style although it reports success.
                Msg.ShowMsg("All Preference Card items not requiring a LotNo/SerialNo have been added to the selected patient", MsgType.mtError)

            End If

        End If
        bdone = False
        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0

        ' bscanvalid starts True so the inner loop is entered at once. The review form sets it
        ' back to True when it does not return OK, which resumes scanning.
        bscanvalid = True
        While Not bdone
            While bscanvalid
                ' oInfo2 is emptied before each scan, which also drops the procdate key set for
                ' the preference-card rows. The lot number and stock type are then reset to their
                ' defaults: "" and "0".
                oInfo2.Clear()
                currentRec.ProductID = ""
                currentRec.SerialNo = ""
                currentRec.PartNo = ""
                currentRec.LotNo = ""
                oInfo2.Set("lotno", "")
                oInfo2.Set("stocktype", "0")
                currentRec.mStocktype = 0

                bscanvalid = ScanItem.GetScanItemFF(oInfo2)
                If Not bscanvalid Then
                    ' A scan that returns False jumps straight to the review step.
                    GoTo lblProcessResults
                End If
                ' iReturn 0 lets the item go on, -1 means the status check could not connect, and
                ' any positive value rejects the item.
                iReturn = 0

                currentRec.ProductID = oInfo2.Item("prodcode")
                currentRec.SerialNo = oInfo2.Item("serialno")
                currentRec.PartNo = oInfo2.Item("partno")

                ' A blank stocktype keeps the default 0 set above; a non-numeric value makes
                ' Convert.ToInt16 raise an exception.
                If oInfo2.Item("stocktype") <> "" Then
                    currentRec.mStocktype = Convert.ToInt16(oInfo2.Item("stocktype"))
                End If

                ' Each item starts at quantity 1; the S, T and C branches below replace it with
                ' the entered quantity.
                currentRec.Quantity = "1"
                oInfo2.Item("qty") = "1"
                currentRec.pType = oInfo2.Item("prodtype")

                If (oInfo2.Item("lotno") <> "") Then
                    currentRec.LotNo = oInfo2.Item("lotno")
                End If

                If oInfo2.Item("partno") <> "" Then
                    currentRec.PartNo = oInfo2.Item("partno")
                End If

                ' Only serialised "P" items are status-checked, and only with online checking on;
                ' Refresh repaints the form before the network call.
                If ((oInfo2.Item("prodtype") = "P") And DoingOnlineChecking()) Then
                    Me.Refresh()
                    strIDNo = ""
                    sqlGetEOC(currentRec.SerialNo, strIDNo)

                    ' sqlGetEOC returns a status code in strIDNo. "USE" goes to a patient check,
                    ' "-1" is a connection failure, "PRO" is unchecked, "REL" goes to a
                    ' pre-allocation check, "DEF" is defective, and any other code is treated as
                    ' unsterile.
                    Select Case strIDNo

                        Case "USE"
                            'message if it was already issued to this patient, i.e. re-issue
                            Dim oPatientUsed As String = ""
                            sqlGetPatientUsed(currentRec.SerialNo, oPatientUsed)
                            ' When the patient lookup cannot connect, only a message is shown and
                            ' iReturn stays 0, so the item still goes on to be added.
                            If oPatientUsed = "-1" Then
                                Msg.ShowMsg("Could not connect to the wireless network", MsgType.mtError)
                            ElseIf oPatientUsed = currentRec.PatientID Then
                                Msg.ShowMsg("Item has already been used by this patient", MsgType.mtError)
                                iReturn = 1 'unable to assign assume not pre-art (inuse) but used by this patient
                                bAddit = False
                            Else
                                Msg.ShowMsg("Item has been used by patient " & oPatientUsed, MsgType.mtError)
                                iReturn = 1 'unable to assign assume not pre-art (inuse) but used by this patient
                                bAddit = False
                            End If

                        Case "-1"
                            iReturn = -1

                        Case "PRO"
                            Msg.ShowMsg("DO NOT assign this item - it has not been CHECKED", MsgType.mtError)
                            iReturn = 1 'unable to assign assume not pre-art (UNCHECKED) - if pre-art (INUSE) then how did it get to storage?
                            bAddit = False
                        Case "REL"
                            'only check for unreleased if we want to add it i.e not already in storage
                            Dim oUnrel As String = ""
                            ' On "-1" the jump skips the pre-allocation decision with iReturn
                            ' still 0, so the item is treated as allowed.
                            sqlCheckPreAlloc(currentRec.SerialNo, oUnrel)
                            If oUnrel = "-1" Then
                                GoTo lblNext
                            End If
                            ' For a normal issue a pre-allocated pack is only flagged as
                            ' reassigned; when pre-allocating, a pack held by another
                            ' pre-allocation is rejected.
                            If currentRec.mPreAllocFlag = 0 Then
                                If oUnrel <> "" Then
                                    Msg.ShowMsg("Pack will be removed from Pre-Allocation (" & oUnrel & ") and reassigned", MsgType.mtError)
                                End If
                            Else
                                If oUnrel <> "" Then
                                    iReturn = 1
                                    Msg.ShowMsg("Can''t assign this pack. It is pre-allocated to " & oUnrel, MsgType.mtError)
                                End If

                            End If

                        Case "DEF"
                            Dim sDefReas As String = ""
                            sqlGetDefReason(currentRec.SerialNo, sDefReas)
                            ' A defective item is always rejected; a failed reason lookup only
                            ' changes the message.
                            iReturn = 1
                            If sDefReas = "-1" Then
                                MessageBox.Show("Could not connect to the wireless network")
                            Else
                                Msg.ShowMsg("DO NOT assign this item, it is defective: " & sDefReas, MsgType.mtError)
                            End If


                        Case Else
                            Msg.ShowMsg("DO NOT assign this item - it is UNSTERILE", MsgType.mtError)
                            iReturn = 1
                            bAddit = False

                    End Select

                End If

' All status paths meet here to turn iReturn into bAllOK.
lblNext:

                bAllOK = True

                ' With iReturn -1 the operator chooses: No rejects the item, Yes keeps it. Any
                ' positive code rejects it with no question.
                If iReturn < 0 Then
                    Msg.ShowMsg("Could not check item status!", MsgType.mtError)
                    If MsgBox("Online checking failed. Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = vbNo Then
                        bAllOK = False
                    Else
                        bAllOK = True
                    End If
                ElseIf iReturn > 0 Then
                    bAllOK = False
                End If


                If bAllOK Then

                    sDesc = oInfo2.Item("proddesc")
                    ' bAddit is cleared again so that only a type branch that accepts the item
                    ' stages it.
                    bAddit = False

                    Select Case oInfo2.Item("prodtype")
                        Case "P"
                            ' With online checking on, a "P" item must pass OKtoAssign; store
                            ' ownership is only warned about. With checking off it is accepted as
                            ' scanned.
                            If DoingOnlineChecking() Then
                                If OKtoAssign(currentRec.SerialNo) Then
                                    If Not StoreOwnsItem(currentRec.StoreLoc1, currentRec.SerialNo) Then
                                        Msg.ShowMsg("Item " & oInfo2.Item("prodcode") & " is not owned by the Store Location but will be assigned to the Patient", MsgType.mtError)
                                    End If
                                    bAddit = True
                                Else
                                    Msg.ShowMsg("DO NOT assign this item - it is UNSTERILE", MsgType.mtError)
                                End If
                            Else
                                bAddit = True
                            End If

                        Case "S"
                            ' Cancelling the quantity prompt ends scanning and goes to the review
                            ' step with what has been staged so far.
                            If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                                GoTo lblProcessResults
                            End If
                            ' Appends "  Qty:n" to the display line kept at iLastItemScanned; for
                            ' example, entering 3 appends "  Qty:3".
                            oDisplayInfo.Items.Item(iLastItemScanned) = oDisplayInfo.Items.Item(iLastItemScanned) + "  Qty:" + currentRec.Quantity
                            oInfo2.Item("qty") = currentRec.Quantity
                            If DoingOnlineChecking() Then
                                ' For "S" items no lot is passed and False is given in the expiry
                                ' position; a failed ownership or stock check only warns, and the
                                ' item is still added.
                                If StoreOwnsBuyIn("S", currentRec.StoreLoc1, currentRec.ProductID, "", currentRec.LotNo, Convert.ToInt32(currentRec.Quantity), False) Then
                                    bAddit = True
                                Else
                                    Msg.ShowMsg("Item " & oInfo2.Item("prodcode") & " is not owned by the Store Location or there is not enough stock but will be assigned to the patient", MsgType.mtError)
                                    bAddit = True
                                End If
                            Else
                                bAddit = True
                            End If

                        Case "T"
                            'could be a batch (Lot) reelected item
                            If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                                GoTo lblProcessResults
                            End If
                            oInfo2.Item("lotno") = currentRec.LotNo
                            If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                                GoTo lblProcessResults
                            End If
                            oDisplayInfo.Items.Item(iLastItemScanned) = oDisplayInfo.Items.Item(iLastItemScanned) + "  Qty:" + currentRec.Quantity
                            oInfo2.Item("qty") = currentRec.Quantity

                            Dim bExp As Boolean
                            If DoingOnlineChecking() Then
                                ' bExp is passed to StoreOwnsBuyIn and read after it returns; when
                                ' True the operator must confirm expired stock, and No leaves the
                                ' item out.
                                If StoreOwnsBuyIn("T", currentRec.StoreLoc1, currentRec.ProductID, "", currentRec.LotNo, Convert.ToInt32(currentRec.Quantity), bExp) Then
                                    If bExp Then
                                        If Msg.ShowMsg("The stock is expired! Use anyway?", MsgType.mtConfirm) = vbYes Then
                                            bAddit = True
                                        Else
                                            bAddit = False
                                        End If
                                    Else
                                        bAddit = True
                                    End If
                                Else
                                    Msg.ShowMsg("Item " & oInfo2.Item("prodcode") & " is not owned by the Store Location or there is not enough stock but will be assigned to the patient", MsgType.mtError)
                                    bAddit = True
                                End If
                            Else
                                bAddit = True
                            End If

                        ' "C" items take a quantity and are added without any online check.
                        Case "C"
                            If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                                GoTo lblProcessResults
                            End If
                            oInfo2.Item("qty") = currentRec.Quantity
                            bAddit = True
                        Case Else
                            Msg.ShowMsg("Cannot process item in this equipment type", MsgType.mtError)

                    End Select

                    ' Only accepted items reach the temp table; rejected ones have been reported
                    ' through a message.
                    If bAddit Then
                        SQLStuff.AddPatDataToTemp(oInfo2)
                    End If

                    ' Blanks the description and combination keys right after staging; the Clear
                    ' at the top of the loop empties oInfo2 before the next scan.
                    oInfo2.Item("proddesc") = ""
                    oInfo2.Item("stercomb") = ""

                End If


            End While

' Reached when a scan returns False or a type branch's prompt is cancelled.
lblProcessResults:

            ' The review form in "patient" mode is shown here; OK commits and ends the workflow,
            ' and any other result sets bscanvalid so scanning resumes into the same temp table.
            Dim f As New frmProcCheck
            Try
                f.Init("patient")
                If (f.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    bdone = True
                Else
                    bscanvalid = True
                End If
            Finally
                f.Dispose()
            End Try

            If bdone Then
                ' WritePatData runs only after an OK review.
                SQLStuff.WritePatData()
            End If
        End While

        ' With online checking on, the upload form opens at once by calling the transfer handler
        ' directly.
        If DoingOnlineChecking() Then
            lbXfer_Click(Nothing, Nothing)
        End If
        CheckIP()

    End Sub

    ''' <summary>
    ''' Cancels items issued to a patient. Each accepted item is saved at once with currentRec.Save,
    ''' so there is no temp table or review step.
    ''' </summary>
    Private Sub lbPatientCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPatientCancel.Click
        Dim bAddit As Boolean
        Dim iReturn As Integer
        Dim bscanvalid As Boolean
        ' oInfo keeps the store, patient, episode and procedure date across scans; only the
        ' per-item keys are removed at the end of each pass.
        Dim oInfo As New StringList
        Dim strIDNo As String = ""

        currentRec = New BaseRecord("G")
        currentFunction = ProgramFunction.CancelPatientItem

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Cancel Patient Item"
        Op_Inst.permission = "105"


        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        currentRec.OperatorID = Op_Inst.OpCode

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "Cancel From Store"
        Store_Inst.sstep = "0"

        If Not GetStoreLocDetailsFF(False) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
        currentRec.StoreLoc1 = Store_Inst.accno
        oInfo.Set("storeloc", currentRec.StoreLoc1)
        currentRec.PatientSite = PDSIni.slSetup("SITE")

        ' The patient prompt fills PatientID and Episode on currentRec, which are then copied into
        ' oInfo.
        If Not GetPatientIDFF(currentRec) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        oInfo.Set("patientid", currentRec.PatientID)
        oInfo.Set("episode", currentRec.Episode)

        If Not GetProcDate(currentRec.ProcDate) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        oInfo.Set("procdate", currentRec.ProcDate)

        Dim sDesc As String = ""

        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0
        ' The first scan happens before the loop, and each later scan happens at the end of the
        ' loop body.
        bscanvalid = ScanItem.GetScanItemFF(oInfo)
        While bscanvalid
            iReturn = 0

            currentRec.ProductID = oInfo.Item("prodcode")
            currentRec.SerialNo = oInfo.Item("serialno")
            currentRec.pType = oInfo.Item("prodtype")
            currentRec.Quantity = "1"
            currentRec.LotNo = ""
            currentRec.PartNo = oInfo.Item("partno")

            ' The fixed keys are written again for each item so the lookup below always has them.
            oInfo.Item("patientid") = currentRec.PatientID
            oInfo.Item("episode") = currentRec.Episode
            oInfo.Item("procdate") = currentRec.ProcDate
            oInfo.Item("storeloc") = currentRec.StoreLoc1
            oInfo.Item("lotno") = ""
            oInfo.Item("qty") = "1"

            ' For "P" items the status must be "USE" to be cancelled. "-1" means the check could
            ' not connect, and any other status is refused. With online checking off, iReturn
            ' stays 0 and the item is accepted without a patient check.
            If ((oInfo.Item("prodtype") = "P")) Then
                If DoingOnlineChecking() Then
                    strIDNo = ""
                    sqlGetEOC(currentRec.SerialNo, strIDNo)
                    Select Case strIDNo
                        Case "USE"
                            'message if it was already issued to this patient, i.e. re-issue
                            iReturn = 0
                        Case "-1"
                            iReturn = -1
                        Case Else
                            iReturn = 1
                    End Select
                End If

                bAddit = True


                If iReturn < 0 Then
                    Msg.ShowMsg("Could not check item status!", MsgType.mtError)
                    If MsgBox("Online checking failed. Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = vbNo Then
                        bAddit = False
                    Else
                        bAddit = True
                    End If
                ElseIf iReturn > 0 Then
                    Msg.ShowMsg("Item was NOT assigned to this patient!", MsgType.mtError)
                    bAddit = False
                Else
                    ' A used item is cancelled only when it belongs to this patient; if the
                    ' patient lookup returns "-1", the cancel goes ahead.
                    If DoingOnlineChecking() Then
                        'do something here to check if it was issued to this pat
                        Dim sIsPatID As String
                        sIsPatID = ""
                        sqlGetPatientUsed(currentRec.SerialNo, sIsPatID)
                        If sIsPatID <> "-1" And sIsPatID <> currentRec.PatientID Then
                            Msg.ShowMsg("Item was NOT assigned to this patient!", MsgType.mtError)
                            bAddit = False
                        End If

                    End If

                End If

                ' Accepted "P" items are marked "P", the operator is asked where the item returns
                ' to, and the record is saved; the return prompt's own result is not checked.
                If bAddit Then
                    currentRec.ProcessedItem = "P"
                    currentRec.ReturnTo = ""
                    ReturnWhere.GetReturnToFF(currentRec.ReturnTo)
                    currentRec.Save()
                End If
            End If

            sDesc = oInfo.Item("proddesc")

            ' Cancelling the quantity prompt ends the whole cancel workflow with no upload.
            If (oInfo.Item("prodtype") = "S") Then
                currentRec.ProcessedItem = "S"
                If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                    currentRec = Nothing
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If

                oInfo.Set("qty", currentRec.Quantity)

                ' sqlPatientItemFound reads the keys in oInfo and writes its answer to the
                ' "result" key.
                sqlPatientItemFound(oInfo)
                ' For "S" items, "0" saves, "-1" and "-2" give messages, "-3" is a connection
                ' failure, and any other code does nothing.
                Select Case oInfo.Item("result")
                    Case "0"
                        currentRec.ReturnTo = ""
                        ReturnWhere.GetReturnToFF(currentRec.ReturnTo)
                        currentRec.Save()
                    Case "-1"
                        Msg.ShowMsg("Item was NOT assigned to this patient!", MsgType.mtError)
                    Case "-3"
                        MessageBox.Show("could not connect to the wireless network")
                    Case "-2"
                        Msg.ShowMsg("Incorrect quantity", MsgType.mtError)
                End Select

            End If

            If (oInfo.Item("prodtype") = "T") Then
                ' Lot items are also saved with ProcessedItem "S"; a lot number is needed before
                ' the quantity.
                currentRec.ProcessedItem = "S"
                If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                    currentRec = Nothing
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
                oInfo.Set("lotno", currentRec.LotNo)
                If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                    currentRec = Nothing
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
                oInfo.Set("qty", currentRec.Quantity)

                sqlPatientItemFound(oInfo)
                ' "-3" is a connection failure, and every other code except "0" and "-1" is
                ' reported as a wrong quantity.
                Select Case oInfo.Item("result")
                    Case "0"
                        currentRec.ReturnTo = ""
                        ReturnWhere.GetReturnToFF(currentRec.ReturnTo)
                        currentRec.Save()
                    Case "-1"
                        Msg.ShowMsg("Item/Lot was NOT assigned to this patient!", MsgType.mtError)
                    Case "-3"
                        MessageBox.Show("could not connect to the wireless network")
                    Case Else
                        Msg.ShowMsg("Incorrect quantity", MsgType.mtError)
                End Select

            End If

            ' Consumable packs cannot be cancelled, and nothing is saved for them.
            If (oInfo.Item("prodtype") = "C") Then
                Msg.ShowMsg("Cannot cancel a Consumable Pack", MsgType.mtError)
            End If


            currentRec.ProductID = ""
            currentRec.SerialNo = ""

            ' Removing only the per-item keys keeps the patient, episode, date and store for the
            ' next scan.
            oInfo.Remove("prodtype")
            oInfo.Remove("prodcode")
            oInfo.Remove("serialno")
            oInfo.Remove("lotno")
            oInfo.Remove("result")
            oInfo.Remove("qty")
            oInfo.Remove("partno")


            bscanvalid = ScanItem.GetScanItemFF(oInfo)
        End While


        ' currentRec is dropped before the upload so no later code uses this cancel record.
        currentRec = Nothing

        If DoingOnlineChecking() Then
            lbXfer_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Records one patient report entry (operator, patient and procedure date), saves it and
    ''' uploads it when online checking is on.
    ''' </summary>
    Private Sub lbPatientReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPatientReport.Click
        currentRec = New BaseRecord("P")

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Patient Report"
        Op_Inst.permission = "110"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        currentRec.OperatorID = Op_Inst.OpCode

        If Not GetPatientIDFF(currentRec) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        If Not GetProcDate(currentRec.ProcDate) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        ' A single Save writes the report record; no items are scanned.
        currentRec.Save()

        If DoingOnlineChecking() Then
            lbXfer_Click(Nothing, Nothing)
        End If

        CheckIP()

    End Sub

    ''' <summary>
    ''' Moves stock from one store to another. Each item is status-checked when online and saved at
    ''' once with currentRec.Save.
    ''' </summary>
    Private Sub lbIssueItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbIssueItems.Click

        Dim bScanvalid As Boolean
        Dim bAddit As Boolean
        Dim iReturn As Integer
        Dim strIDNo As String = ""

        currentRec = New BaseRecord("B")
        currentRec.SetDateAndTime()
        currentFunction = ProgramFunction.StoreIssue

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Stores Issue"
        Op_Inst.permission = "103"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If

        currentRec.OperatorID = Op_Inst.OpCode

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "Issue FROM Store"
        ' sstep "1" and then "2" mark the two store prompts: the source first, then the
        ' destination.
        Store_Inst.sstep = "1"
        If Not GetStoreLocDetailsFF(False) Then
            currentRec = Nothing
            Exit Sub
        End If
        currentRec.StoreLoc1 = Store_Inst.accno

        ' The second prompt's title comes from the cc value the first prompt left in Store_Inst.
        Store_Inst.title = Store_Inst.cc
        Store_Inst.detail = "Issue TO Store"
        Store_Inst.sstep = "2"
        If Not GetStoreLocDetailsFF(False) Then
            currentRec = Nothing
            Exit Sub
        End If
        currentRec.StoreLoc2 = Store_Inst.accno


        Dim sDesc As String = ""
        Dim oIDNoS As New StringList()
        currentRec.SerialNo = ""

        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0
        'create the processed file
        SQLStuff.CreateDB("processed")

        bScanvalid = ScanItem.GetScanItemFF(oIDNoS)
        Do While bScanvalid = True
            iReturn = 0
            currentRec.ProductID = oIDNoS.Item("prodcode")
            currentRec.SerialNo = oIDNoS.Item("serialno")
            currentRec.Quantity = "1"
            currentRec.LotNo = ""
            currentRec.pType = oIDNoS.Item("prodtype")

            bAddit = True
            ' For online "P" items only "REL" passes. "-1" asks the operator, "PRO" is refused as
            ' unchecked, and any other code is refused as unsterile.
            If ((oIDNoS.Item("prodtype") = "P") And DoingOnlineChecking()) Then
                Me.Refresh()
                strIDNo = ""
                sqlGetEOC(currentRec.SerialNo, strIDNo)
                Select Case strIDNo
                    Case "REL"
                        iReturn = 0
                    Case "-1"
                        iReturn = -1
                    Case "PRO"
                        iReturn = 2
                    Case Else
                        iReturn = 1
                End Select
            End If

            ' With iReturn -1, answering Yes leaves bAddit True, so the item is issued without a
            ' status check.
            If iReturn < 0 Then
                Msg.ShowMsg("Could not check item status!", MsgType.mtError)
                If MsgBox("Online checking failed. Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = vbNo Then
                    bAddit = False
                End If
            ElseIf iReturn = 1 Then
                Msg.ShowMsg("You are trying to issue an UNSTERILE item!", MsgType.mtError)
                bAddit = False
            ElseIf iReturn = 2 Then
                Msg.ShowMsg("You are trying to issue an UNCHECKED item!", MsgType.mtError)
                bAddit = False
            End If

            If bAddit Then
                sDesc = oIDNoS.Item("proddesc")

                Select Case oIDNoS.Item("prodtype")
                    Case "P"

                        ' Here an online "P" item is saved only if the source store owns it;
                        ' otherwise only a message is shown.
                        If DoingOnlineChecking() Then
                            If StoreOwnsItem(currentRec.StoreLoc1, currentRec.SerialNo) Then
                                currentRec.Save()
                            Else
                                Msg.ShowMsg("Item " & oIDNoS.Item("prodcode") & " is not owned by the Store Location", MsgType.mtError)
                            End If
                        Else
                            currentRec.Save()
                        End If

                    Case "S"
                        ' Cancelling a quantity or lot prompt ends the whole issue workflow at
                        ' once, without CheckIP.
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        If DoingOnlineChecking() Then
                            ' "S" items pass an empty lot, and "T" items pass the entered lot, so
                            ' the stock check matches the right batch.
                            If StoreOwnsBuyIn("S", currentRec.StoreLoc1, currentRec.ProductID, "", "", Convert.ToInt32(currentRec.Quantity), False) Then
                                currentRec.Save()
                            Else
                                Msg.ShowMsg("Item " & oIDNoS.Item("prodcode") & " is not owned by the Store Location or there is not enough stock", MsgType.mtError)
                            End If
                        Else
                            currentRec.Save()
                        End If

                    Case "T"
                        If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If

                        If DoingOnlineChecking() Then
                            If StoreOwnsBuyIn("T", currentRec.StoreLoc1, currentRec.ProductID, "", currentRec.LotNo, Convert.ToInt32(currentRec.Quantity), False) Then
                                currentRec.Save()
                            Else
                                Msg.ShowMsg("Item " & oIDNoS.Item("prodcode") & " is not owned by the Store Location or there is not enough stock", MsgType.mtError)
                            End If
                        Else
                            currentRec.Save()
                        End If

                    ' Consumable packs are refused here with a message box.
                    Case "C"
                        MsgBox("Cannot issue Consumable Packs", MsgBoxStyle.Exclamation, Nothing)

                    Case Else
                        MsgBox("Cannot process item in this equipment type", MsgBoxStyle.Exclamation, Nothing)
                End Select
            End If

            currentRec.ProductID = ""
            currentRec.SerialNo = ""

            oIDNoS.Clear()
            bScanvalid = ScanItem.GetScanItemFF(oIDNoS)

        Loop

        currentRec = Nothing
        CheckIP()

    End Sub

    ''' <summary>
    ''' Receives items into one store, with both store fields set to it. Online "P" items must be
    ''' "REL", and accepted items are saved at once.
    ''' </summary>
    Private Sub lbReceiveItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbReceiveItems.Click

        Dim bScanvalid As Boolean
        Dim bAddit As Boolean
        Dim iReturn As Integer
        Dim strIDNo As String = ""

        currentRec = New BaseRecord("D")
        currentRec.SetDateAndTime()
        currentFunction = ProgramFunction.StoreReceipt

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Receive Items"
        Op_Inst.permission = "104"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If

        currentRec.OperatorID = Op_Inst.OpCode

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "Receive Into Store"
        Store_Inst.sstep = "0"
        If Not GetStoreLocDetailsFF(False) Then
            currentRec = Nothing
            Exit Sub
        End If
        currentRec.StoreLoc2 = Store_Inst.accno

        ' The receiving store is copied into StoreLoc1 so the record has the same store in both
        ' fields.
        currentRec.StoreLoc1 = currentRec.StoreLoc2

        Dim sDesc As String = ""
        Dim oIDNoS As New StringList()
        currentRec.SerialNo = ""


        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0
        'create the processed file
        SQLStuff.CreateDB("processed")

        bScanvalid = ScanItem.GetScanItemFF(oIDNoS)
        Do While bScanvalid = True
            iReturn = 0
            currentRec.ProductID = oIDNoS.Item("prodcode")
            currentRec.SerialNo = oIDNoS.Item("serialno")
            currentRec.Quantity = "1"
            currentRec.LotNo = ""
            currentRec.pType = oIDNoS.Item("prodtype")
            bAddit = True
            If ((oIDNoS.Item("prodtype") = "P") And DoingOnlineChecking()) Then
                Me.Refresh()
                strIDNo = ""
                sqlGetEOC(currentRec.SerialNo, strIDNo)
                ' Only "REL" passes; "-1" lets the operator continue, and every other code is
                ' refused as unsterile.
                Select Case strIDNo
                    Case "REL"
                        iReturn = 0
                    Case "-1"
                        iReturn = -1
                    Case Else
                        iReturn = 1
                End Select
            End If

            If iReturn < 0 Then
                Msg.ShowMsg("Could not check item status!", MsgType.mtError)
                If MsgBox("Online checking failed. Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = vbNo Then
                    bAddit = False
                End If
            ElseIf iReturn > 0 Then
                Msg.ShowMsg("You are trying to receive an UNSTERILE item!", MsgType.mtError)
                bAddit = False
            End If

            If bAddit Then
                sDesc = oIDNoS.Item("proddesc")

                Select Case oIDNoS.Item("prodtype")
                    ' Unlike Issue, received "P" items are saved with no store-ownership check.
                    Case "P"
                        currentRec.Save()

                    Case "S"
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        currentRec.Save()

                    Case "T"
                        If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If

                        currentRec.Save()

                    Case "C"
                        MsgBox("Cannot receive Consumable Packs", MsgBoxStyle.Exclamation, Nothing)

                    Case Else
                        MsgBox("Cannot process item in this equipment type", MsgBoxStyle.Exclamation, Nothing)
                End Select
            End If

            currentRec.ProductID = ""
            currentRec.SerialNo = ""
            oIDNoS.Clear()
            bScanvalid = ScanItem.GetScanItemFF(oIDNoS)

        Loop

        currentRec = Nothing

        CheckIP()

    End Sub

    ''' <summary>
    ''' Receives stock against a purchase order. Each scanned product must be on the order with an
    ''' outstanding quantity, and the entered quantity may not exceed that amount.
    ''' </summary>
    Private Sub btnReceiptPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReceiptPO.Click
        currentRec = New BaseRecord("R")
        currentRec.SetDateAndTime()
        currentFunction = ProgramFunction.POReceipt

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "PO Receipt"
        Op_Inst.permission = "112"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If

        Dim ret As Boolean
        Dim o As New frmInputBox("Enter Purchase Order No.", "Purchase Order No.")
        o.ShowDialog()
        o.Dispose()
        ' An empty entry ends the workflow before any lookup.
        If o.Result = "" Then
            Exit Sub
        End If

        Dim sPONo As String = o.Result

        Dim lPoID As Integer

        ' SqlPOExists returns the order's ID in lPoID and sets currentRec.StoreLoc1; an unknown
        ' number ends the workflow.
        If Not SQLServerStuff.SqlPOExists(sPONo, lPoID, currentRec.StoreLoc1) Then
            Msg.ShowMsg("The Purchase Order No. does not exist", MsgType.mtError)
            Exit Sub
        End If

        Dim oInfo As New StringList

        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0

        ret = ScanItem.GetScanItemFF(oInfo)

        Dim strTemp As String
        Dim iTempID As Integer
        Dim iTempQty As Integer
        Dim iTempLotReq As Integer

        While ret
            currentRec.ProductID = oInfo.Item("prodcode")

            ' SqlItemInPO returns the order line's ID, its lot flag, a text for the quantity
            ' prompt and the outstanding quantity in iTempQty.
            If Not SqlItemInPO(currentRec.ProductID, lPoID, iTempID, iTempLotReq, strTemp, iTempQty) Then
                Msg.ShowMsg("The item is not in the Purchase Order", MsgType.mtError)
                GoTo lblNext
            End If

            ' An outstanding quantity of 0 or less means the line is fully receipted, and the item
            ' is skipped.
            If iTempQty < 1 Then
                Msg.ShowMsg("The item has been fully receipted", MsgType.mtError)
                GoTo lblNext
            End If

            ' PartNo and LotNo are cleared for each item. LotNo is set only when the PO line
            ' needs a lot.
            currentRec.PartNo = ""
            currentRec.LotNo = ""

            ' A lot number is asked for only when sqlLotNoReqd says the line needs one; cancelling
            ' skips the item.
            If sqlLotNoReqd(iTempID, iTempLotReq) Then
                If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                    GoTo lblNext
                End If
            End If

' Target of the retry jump below, so a quantity that is too large brings the prompt back.
Qty_Get:
            If Not Qty.GetQuantityFF(currentRec.Quantity, strTemp, iTempQty.ToString) Then
                GoTo lblNext
            End If

            ' For example, with 5 outstanding an entry of 7 shows the limit and asks again, while
            ' 5 is accepted; Convert.ToInt32 raises an exception on non-numeric text.
            If Convert.ToInt32(currentRec.Quantity) > iTempQty Then
                Msg.ShowMsg("The quantity must not be more than " & iTempQty.ToString, MsgType.mtError)
                GoTo Qty_Get
            End If

            currentRec.mPONumber = sPONo
            currentRec.ProductID = oInfo.Item("prodcode")
            ' mMaQSId takes the order line ID from SqlItemInPO, tying the saved record to that
            ' line.
            currentRec.mMaQSId = iTempID
            currentRec.Save()

' Every skip path and the normal path meet here to clear oInfo and scan the next item.
lblNext:
            oInfo.Clear()
            ret = ScanItem.GetScanItemFF(oInfo)
        End While

    End Sub

    ''' <summary>
    ''' Builds a shopping cart for one store: each scanned item gets a quantity, which defaults from
    ''' sqlGetBOQty, and goes into the "cart" temp table. The cart is written when scanning stops.
    ''' </summary>
    Private Sub lbCart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbCart.Click

        currentRec = New BaseRecord("O")
        currentFunction = ProgramFunction.ShoppingCart

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "shopping Cart"
        Op_Inst.permission = "112"

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        Dim sStoreID As String = ""
        Dim bScanvalid As Boolean
        Dim bDone As Boolean
        Dim oInfo As StringList
        Dim sBOQty As String

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "For Store"
        Store_Inst.sstep = "0"
        If Not GetStoreLocDetailsFF(True) Then
            currentRec = Nothing
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
        currentRec.StoreLoc1 = Store_Inst.accno

        oDisplayInfo.Items.Clear()
        ' After the store is chosen, the display shows the operator and store above the scan line.
        oDisplayInfo.Items.Add("OpID: " & Op_Inst.OpCode)
        oDisplayInfo.Items.Add("Store: " & currentRec.StoreLoc1)

        oInfo = New StringList()
        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        bdone = False

        'create the cart file
        SQLStuff.CreateDB("cart")

        bScanvalid = ScanItem.GetScanItemFF(oInfo)
        While bScanvalid
            ' Items whose maqsid is "-1" are skipped with no message.
            If oInfo("maqsid") <> "-1" Then
                ' A maqsid already in the cart is refused, so each item appears in the cart only
                ' once.
                If (CartItemExists(Convert.ToInt32(oInfo("maqsid")))) Then
                    'this has already been entered
                    MsgBox("This item has already been scanned")
                Else

                    Dim s As New StringList

                    s.Set("prodcode", oInfo("prodcode"))
                    s.Set("storeloc", currentRec.StoreLoc1)

                    ' The value from sqlGetBOQty is passed to the quantity prompt along with the
                    ' item's uom.
                    sBOQty = sqlGetBOQty(CInt(oInfo("maqsid")), Store_Inst.storeid)


                    currentRec.ProductID = oInfo("prodcode")

                    If Not Qty.GetQuantityFF(currentRec.Quantity, oInfo("uom"), sBOQty.ToString) Then
                        GoTo lblNext
                    End If

                    ' Adds the quantity and staff ID to the scanned list before it is staged.
                    oInfo.Set("qty", currentRec.Quantity)
                    oInfo.Set("staffid", currentRec.mStaffID)

                    SQLStuff.AddCartDataToTemp(oInfo)

                End If
            End If
lblNext:
            oInfo.Clear()

            bScanvalid = ScanItem.GetScanItemFF(oInfo)

        End While

        ' Runs once scanning stops, with no review form, so everything staged is written.
        SQLStuff.WriteCartData()


    End Sub

    ''' <summary>
    ''' After a Yes and the system password, the device is reset through SetSystemPowerState and
    ''' ExitApp runs. An empty entry does nothing, and a wrong one shows a message.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        If MsgBox("Exit the program - are you sure?", MsgBoxStyle.YesNo, "Confirm") = vbYes Then
            Dim o As New frmInputBox("Enter system password.", "System password required")
            o.ShowDialog()
            o.Dispose()
            If o.Result <> "" Then
                If o.Result = PDSIni.slSetup("SYSTEM PASSWORD") Then
                    Call API.SetSystemPowerState(vbNullString, API.POWER_STATE_RESET, 0)
                    ExitApp()
                Else
                    MsgBox("Password incorrect!", MsgBoxStyle.Exclamation, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the stores-issue workflow with the same sender and arguments.
    ''' </summary>
    Private Sub lbPatIssue_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs)
        lbIssueItems_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Downloads each file listed in frmTransfer.downloadFiles in index order. A failed file can be
    ''' retried until it arrives, and Cancel moves on to the next file.
    ''' </summary>
    Private Sub lbReceiveFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbReceiveFiles.Click

        If MsgBox("Overwrite existing files?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = vbYes Then


            ' Declining the overwrite question skips every download, and CheckIP still runs.
            For iCtr As Integer = 0 To frmTransfer.downloadFiles.Length - 1
                Dim bGotFile As Boolean = False
                Dim bRetry As Boolean = True
                While Not bGotFile And bRetry
                    Dim o As New frmTransfer
                    ' The loop index tells the transfer form which entry of downloadFiles to
                    ' fetch.
                    o.Init(TransferMode.Download, iCtr)
                    o.ShowDialog()
                    bGotFile = o.GotFile
                    o.Dispose()
                    If Not bGotFile Then
                        If MsgBox("Error in transfer! Try again?", MsgBoxStyle.RetryCancel, Nothing) = vbRetry Then
                            bRetry = True
                        Else
                            bRetry = False
                        End If
                    End If
                End While
            Next
        End If
        CheckIP()
    End Sub

    ''' <summary>
    ''' Stocktake: needs the system password and then one or two operators. It picks a store that
    ''' has a stocktake record, stages "S" and "T" quantities in the "stock" temp table and writes
    ''' them after the review returns OK.
    ''' </summary>
    Private Sub lbStockTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbStockTake.Click

        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Stocktake"
        Op_Inst.permission = "107"
        currentFunction = ProgramFunction.StockTake

        MsgBox("Ensure the lookup files have been refreshed recently", MsgBoxStyle.Information, Nothing)

        Dim bscanvalid As Boolean
        Dim bdone As Boolean


        Dim o As New frmInputBox("Enter system password.", "System password required")
        o.ShowDialog()
        o.Dispose()
        ' An empty or wrong password ends the workflow with no message.
        If o.Result = "" Then
            Exit Sub
        End If
        If o.Result <> PDSIni.slSetup("SYSTEM PASSWORD") Then
            Exit Sub
        End If


        currentRec = New BaseRecord("L")
        currentRec.SetDateAndTime()

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If

        Dim sTempOpCode As String
        Dim sTempOpName As String

        ' The first operator is saved in local variables because the second prompt overwrites
        ' Op_Inst.
        sTempOpCode = Op_Inst.OpCode
        sTempOpName = Op_Inst.OpName

        ' The second operator prompt is called with True; when it fails or is cancelled, OpID2
        ' stays empty and the workflow goes on.
        If Not [Operator].GetOperatorDetails(True) Then
            currentRec.OpID2 = ""
        Else
            currentRec.OpID2 = Op_Inst.OpCode
        End If

        currentRec.OperatorID = sTempOpCode
        Store_Inst.clear()
        Store_Inst.title = sTempOpName
        Store_Inst.detail = "Stocktake Store Location"
        Store_Inst.sstep = "1"

        bdone = False
        ' Repeats the store prompt until a store with a stocktake record is chosen, or the prompt
        ' is cancelled, which sets currentRec to Nothing.
        While Not bdone

            If Not GetStoreLocDetailsFF(False) Then
                currentRec = Nothing
                bdone = True

            Else
                ' GetStocktakeID returns "NOT FOUND" when the store has no stocktake record; the
                ' operator is then asked for another store.
                currentRec.StocktakeID = GetStocktakeID(Store_Inst.accno)
                If (currentRec.StocktakeID = "NOT FOUND") Then
                    MsgBox("No Stocktake Record found for the store", MsgBoxStyle.Exclamation, Nothing)
                Else
                    bdone = True
                End If
            End If
        End While

        If currentRec Is Nothing Then
            Exit Sub
        End If

        currentRec.StoreLoc1 = Store_Inst.accno

        oDisplayInfo.Items.Clear()
        oDisplayInfo.Items.Add("OpID: " & sTempOpCode)
        oDisplayInfo.Items.Add("Store: " & currentRec.StoreLoc1)


        Dim oIDNoS As New StringList()

        'create the stock file
        SQLStuff.CreateDB("stock")

        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0
        bdone = False
        Dim f As frmProcCheck

        While Not bdone
            bscanvalid = ScanItem.GetScanItemFF(oIDNoS)

            ' Only "S" and "T" items are counted. A cancelled quantity skips that item, and any
            ' other type gets a message.
            While bscanvalid
                currentRec.ProductID = oIDNoS.Item("prodcode")
                ' The whole number 1 is given to Quantity and to the "qty" key as the default
                ' before the quantity prompt.
                currentRec.Quantity = 1
                oIDNoS.Item("qty") = 1
                currentRec.pType = oIDNoS.Item("prodtype")
                Select Case oIDNoS.Item("prodtype")
                    Case "S", "T"
                        If Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            oIDNoS.Item("qty") = currentRec.Quantity
                            SQLStuff.AddStockToTemp(oIDNoS)
                        End If
                    Case Else
                        MsgBox("Cannot stocktake this item", MsgBoxStyle.Exclamation, Nothing)
                End Select

                oIDNoS.Clear()
                bscanvalid = ScanItem.GetScanItemFF(oIDNoS)

            End While
            ' The review form in "stock" mode is shown each time scanning stops; any result but OK
            ' goes back to scanning into the same temp table.
            f = New frmProcCheck
            Try
                f.Init("stock")
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    bdone = True
                End If
            Finally
                f.Dispose()
            End Try

            If bdone Then
                SQLStuff.WriteStock()
            End If
        End While

        CheckIP()

    End Sub

    ''' <summary>
    ''' Opens setup after the correct system password. Whatever the password result, it then checks
    ''' the site again and re-applies the pre-allocation button rule.
    ''' </summary>
    Private Sub lbSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSetup.Click

        Dim o As New frmInputBox("Enter system password.", "System password required")
        o.ShowDialog()
        o.Dispose()
        If o.Result <> "" Then
            If o.Result = PDSIni.slSetup("SYSTEM PASSWORD") Then
                frmSetupInstance = New frmSetup()
                frmSetupInstance.Init()

                Try
                    frmSetupInstance.ShowDialog()
                Finally
                    frmSetupInstance.Dispose()
                End Try
            Else
                MsgBox("Password incorrect!", MsgBoxStyle.Exclamation, Nothing)
            End If
        End If

        ' Runs after the dialog, so site and pre-allocation changes made in setup take effect at
        ' once.
        If PDSIni.slSetup.Item("site") = "" Then
            MsgBox("set the SITE for this PDA")
        ElseIf UsePreAlloc() Then
            btnPreAllocate.Enabled = True
            btnPreAllocPrefCard.Enabled = True
        Else
            btnPreAllocate.Enabled = False
            btnPreAllocPrefCard.Enabled = False
        End If
        CheckIP()

    End Sub

    ''' <summary>
    ''' Records a stock count for one store in the "stocktake" temp table and writes it after the
    ''' review returns OK. A cancelled lot or quantity prompt ends the workflow without writing.
    ''' </summary>
    Private Sub lbRecordStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbRecordStock.Click

        Dim bscanvalid As Boolean
        Dim bdone As Boolean


        Op_Inst.clear()
        oDisplayInfo.Items.Clear()
        sProcedure = "Record Stock Count"
        Op_Inst.permission = "107"
        currentFunction = ProgramFunction.StockTake

        currentRec = New BaseRecord("M")
        currentRec.SetDateAndTime()

        If Not [Operator].GetOperatorDetails(False) Then
            currentRec = Nothing
            Exit Sub
        End If
        currentRec.OperatorID = Op_Inst.OpCode

        Store_Inst.clear()
        Store_Inst.title = Op_Inst.OpName
        Store_Inst.detail = "Record Stock for Store Location"
        Store_Inst.sstep = "1"

        If Not GetStoreLocDetailsFF(False) Then
            currentRec = Nothing
            Exit Sub
        End If
        currentRec.StoreLoc1 = Store_Inst.accno

        oDisplayInfo.Items.Clear()
        oDisplayInfo.Items.Add("OpID: " & Op_Inst.OpCode)
        oDisplayInfo.Items.Add("Store: " & currentRec.StoreLoc1)

        Dim oIDNoS As New StringList()

        'create the stocktake file
        SQLStuff.CreateDB("stocktake")

        iLastItemScanned = oDisplayInfo.Items.Add(" ")
        sLastDescScanned = ""
        iPartNoInx = 0
        bdone = False
        Dim f As frmProcCheck
        While Not bdone
            bscanvalid = ScanItem.GetScanItemFF(oIDNoS)
            While bscanvalid
                currentRec.ProductID = oIDNoS.Item("prodcode")
                currentRec.SerialNo = oIDNoS.Item("serialno")
                currentRec.Quantity = 1
                oIDNoS.Item("qty") = 1
                currentRec.LotNo = ""
                ' The lot and part keys are blanked for each item so "P" rows are staged without
                ' them.
                oIDNoS.Item("lotno") = ""
                oIDNoS.Item("partno") = ""
                currentRec.pType = oIDNoS.Item("prodtype")

                ' "P" items are staged as scanned, "S" needs a quantity, and "T" needs a lot and a
                ' quantity. "C" gets a message, and any other type is skipped with no message.
                Select Case oIDNoS.Item("prodtype")
                    Case "P"
                        SQLStuff.AddSTakeToTemp(oIDNoS)
                    Case "S"
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        oIDNoS.Item("qty") = currentRec.Quantity
                        SQLStuff.AddSTakeToTemp(oIDNoS)

                    Case "T"
                        If Not LotNo.GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                            currentRec = Nothing
                            ' This workflow also sets the main form's DialogResult when the lot or
                            ' quantity prompt is cancelled.
                            DialogResult = Windows.Forms.DialogResult.OK
                            Exit Sub
                        End If
                        oIDNoS.Item("lotno") = currentRec.LotNo
                        If Not Qty.GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            DialogResult = Windows.Forms.DialogResult.OK
                            Exit Sub
                        End If
                        oIDNoS.Item("qty") = currentRec.Quantity
                        SQLStuff.AddSTakeToTemp(oIDNoS)

                    Case "C"
                        MsgBox("Cannot stocktake Consumable Packs", MsgBoxStyle.Exclamation, Nothing)

                End Select
                oIDNoS.Clear()
                bscanvalid = ScanItem.GetScanItemFF(oIDNoS)

            End While
            f = New frmProcCheck
            Try
                ' The review uses "stock" mode, and WriteSTake commits only after it returns OK.
                f.Init("stock")
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    bdone = True
                End If
            Finally
                f.Dispose()
            End Try

            If bdone Then
                SQLStuff.WriteSTake()
            End If
        End While

    End Sub

    ''' <summary>
    ''' Refreshes the date label whenever the tab change leaves TabPage1 visible.
    ''' </summary>
    Private Sub tcMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcMain.SelectedIndexChanged
        If TabPage1.Visible = True Then
            lbDateTime.Text = Format(Now, "dd/MM/yyyy")
        End If

    End Sub

    ''' <summary>
    ''' Forwards with the same sender, so lbPatientAlloc_Click takes the preference-card branch when
    ''' the sender is lbPrefCardAlloc.
    ''' </summary>
    Private Sub lbPrefCardAlloc_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        lbPatientAlloc_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Opens the upload form at index 0. Patient allocation, cancel and report also call this
    ''' directly when online checking is on.
    ''' </summary>
    Private Sub lbXfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbXfer.Click, lbXfer1.Click, lbXfer2.Click
        Dim o As New frmTransfer
        o.Init(TransferMode.Upload, 0)
        o.ShowDialog()
        o.Dispose()
        CheckIP()

    End Sub


    Private Sub lbDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbDateTime.Click

        ' Starts the Control Panel with the applet argument shown; Process.Start returns without
        ' waiting for it to close.
        System.Diagnostics.Process.Start("\windows\ctlpnl.exe", "cplmain.cpl,13")

        ' The label is refreshed right after the applet starts, so a date changed in the applet
        ' appears only after a later refresh.
        lbDateTime.Text = Format(Now, "dd/MM/yyyy")

    End Sub


End Class
