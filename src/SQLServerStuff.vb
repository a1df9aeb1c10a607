' Keeps one SQL Server connection, command and data reader at module level and answers the
' program's lookups against them: staff permission, store, product, stock, patient, serial,
' purchase order, preference card and theatre data. Each query method first calls SetSQL. SetSQL
' makes sure the network and the connection are up, retrying while the user agrees, closes any
' reader still open, and loads the statement text with an empty parameter list. The query then
' adds named parameters, runs ExecuteReader into the shared ssRdr, and copies columns into ByRef
' arguments, a StringList or a return value. Because ssCmd and ssRdr are shared, a method must
' finish reading its reader before it or any method it calls runs the next statement. Misses and
' failures are mostly reported as sentinel values such as "NOT FOUND" or "-1" rather than
' exceptions.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Globalization

Public Module SQLServerStuff
    ''' <summary>
    ''' Set only inside DBIsConnected when building or opening the connection fails; it is reset to
    ''' False before each new attempt.
    ''' </summary>
    Private bConnError As Boolean
    ''' <summary>
    ''' The single connection used by every query; Nothing means the next DBIsConnected call builds
    ''' a new one from the DBConnStr setting.
    ''' </summary>
    Private ssConn As SqlConnection = Nothing
    ''' <summary>
    ''' Replaced by a new command from ssConn on each successful DBIsConnected, so the query methods
    ''' always work on a command bound to the current connection.
    ''' </summary>
    Private ssCmd As SqlCommand = Nothing
    ''' <summary>
    ''' Reader of the most recent query; SetSQL closes it before loading the next statement, because
    ''' an open reader blocks further commands on the same connection unless multiple active result
    ''' sets are enabled.
    ''' </summary>
    Private ssRdr As SqlDataReader = Nothing

    ''' <summary>
    ''' Returns True only when ssConn ends up Open, and then hands out a fresh ssCmd. A connection
    ''' found in any state other than Open is discarded and rebuilt. Errors while constructing or
    ''' opening are shown in a message box and give False.
    ''' </summary>
    Public Function DBIsConnected() As Boolean

        If Not ssConn Is Nothing Then
            ' Dropping a closed or broken connection forces the full rebuild below instead of
            ' trying to reopen the old object.
            If ssConn.State <> ConnectionState.Open Then ssConn = Nothing
        End If

        If ssConn Is Nothing Then
            dbsay("connecting to database")
            bConnError = False
            ' The SqlConnection constructor parses the connection string, so a malformed DBConnStr
            ' value is caught here before any Open is tried.
            Try
                ssConn = New SqlConnection(PDSIni.slSetup("DBConnStr"))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ssConn = Nothing
                bConnError = True
            End Try

            If bConnError Then
                Return False
            End If

            Try
                ' Only SqlException is caught at this point; any other exception from Open
                ' propagates to the caller.
                ssConn.Open()
            Catch ex As SqlException
                MessageBox.Show(ex.Message)
                ssConn = Nothing
                bConnError = True
            End Try
            If bConnError Then
                Return False
            End If
        End If
        If ssConn.State <> ConnectionState.Open Then
            ssConn.Open()
        End If
        If ssConn.State = ConnectionState.Open Then
            ' A new command on every successful check means no text or parameters from earlier
            ' statements carry over.
            ssCmd = Nothing
            ssCmd = ssConn.CreateCommand()
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Closes the connection and drops it; the next DBIsConnected call builds and opens a new
    ''' connection.
    ''' </summary>
    Public Sub CloseSQLConn()
        If Not ssConn Is Nothing Then ssConn.Close()
        ssConn = Nothing
    End Sub

    ''' <summary>
    ''' Prepares ssCmd for pSQL and returns False when the caller must not execute it: online
    ''' checking is off, or the user declined to retry after a connection failure. True means the
    ''' connection is open, any old reader is closed and the parameter list is empty.
    ''' </summary>
    Private Function SetSQL(ByVal pSQL As String) As Boolean
        Dim fOK As Boolean
        If Not DoingOnlineChecking() Then
            MessageBox.Show("No network connection to database")
            Return False
        End If

        fOK = True
        ' fOK means "still needs a retry". It becomes False only when NWisConnected is True and
        ' DBIsConnected succeeds. For example, if NWisConnected is False, fOK stays True, the user
        ' is asked, and answering Yes waits 2000 ms before looping again.
        Do While fOK
            Try
                Cursor.Current = Cursors.WaitCursor
                If PDSIni.NWisConnected Then
                    fOK = False
                    If Not DBIsConnected() Then fOK = True
                End If
            Finally
                Cursor.Current = Cursors.Default
            End Try
            If fOK Then
                ' The taskbar is shown for the Yes/No prompt and hidden again after a Yes, before
                ' the next attempt; a No answer returns before HideTaskbar runs.
                ShowTaskBar()
                If MessageBox.Show("Network connection error - try again?", "Error", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) = 6 Then '6 = yes
                    Threading.Thread.Sleep(2000)
                Else
                    fOK = False
                    Return False
                End If
                HideTaskbar()
            End If
        Loop

        ' Closing the previous reader is required before the same connection can execute the
        ' command loaded below.
        If Not ssRdr Is Nothing Then
            If Not ssRdr.IsClosed Then ssRdr.Close()
        End If
        ssCmd.CommandText = pSQL
        ' Parameters are cleared here, so callers must add theirs after SetSQL returns; any added
        ' before the call would be lost.
        ssCmd.Parameters.Clear()
        ' In debug mode the raw statement text is shown through ShowMsg as an error-type message.
        If debugMode Then ShowMsg(ssCmd.CommandText, MsgType.mtError)
        Return True
    End Function

    Private Sub AddSQLParam(ByVal pName As String, ByVal pValue As String)
        ' A Nothing value is sent as an empty string, so each parameter always carries a value; a
        ' string value makes SqlParameter infer a text type.
        ssCmd.Parameters.Add(New SqlParameter(pName, If(pValue, "")))
    End Sub

    ''' <summary>
    ''' Looks up Op_Inst.OpCode through ufn_getstaffallow for the current permission and the SITE
    ''' setting, and reads only the first row. OpName gets the staff name and StaffID is filled when
    ''' AddAllow is true; every other outcome, including exceptions, sets OpName to "NOT FOUND".
    ''' StaffID is written only on the allowed path.
    ''' </summary>
    Public Sub sqlCheckOpIDPermission()
        Try
            ' The permission value is formatted straight into the statement text, while the
            ' operator code and site go in as parameters.
            If Not SetSQL("select AddAllow, Staffname, staffid from ufn_getstaffallow(@op," & Op_Inst.permission.ToString & ", @site)") Then
                Op_Inst.OpName = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@op", Op_Inst.OpCode)
            AddSQLParam("@site", PDSIni.slSetup("SITE"))
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                If ssRdr("StaffName") Is Nothing Then
                    Op_Inst.OpName = "NOT FOUND"
                    Exit Sub
                End If
                If (Not ssRdr("AddAllow")) Then
                    Op_Inst.OpName = "NOT FOUND"
                Else
                    Op_Inst.OpName = ssRdr("StaffName")
                    Op_Inst.StaffID = ssRdr("staffid")
                End If
                Exit Sub
            End If
            'Not found 
            Op_Inst.OpName = "NOT FOUND"
        Catch ex As Exception
            Op_Inst.OpName = "NOT FOUND"
        End Try
    End Sub

    ''' <summary>
    ''' Finds the store whose code equals accno within a non-deleted site matching the SITE setting.
    ''' On a hit it writes the store name to cc, and overwrites storeid and accno with the stored
    ''' values. A miss or any exception sets only cc to "NOT FOUND" and leaves the other fields as
    ''' they were.
    ''' </summary>
    Public Sub sqlGetStoreData(ByRef storerec As StoreData)
        Try
            If Not SetSQL("select storeid, storecode, storename from store where storecode=@acc and siteid in (select siteid from site where deleted=0 and sitecode=@site)") Then
                storerec.cc = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@acc", storerec.accno)
            AddSQLParam("@site", PDSIni.slSetup("SITE"))
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                storerec.cc = ssRdr("StoreName")
                storerec.storeid = ssRdr("storeid")
                storerec.accno = ssRdr("storecode")
                Exit Sub
            End If
            'Not found
            storerec.cc = "NOT FOUND"
        Catch ex As Exception
            storerec.cc = "NOT FOUND"
        End Try

    End Sub

    ''' <summary>
    ''' Returns the total qtyonbackorder over all purchase order lines for this store and maqsid.
    ''' For example, two lines with 3 and 5 back-ordered give 8. The aggregate without GROUP BY
    ''' yields one row, and coalesce turns "no lines" into 0 rather than null. The two integer ids
    ''' are formatted into the statement text.
    ''' </summary>
    Public Function sqlGetBOQty(ByVal pMAQSID As Integer, ByVal pStoreID As Integer) As Integer
        Try
            If Not SetSQL("select cast(coalesce(sum(pod.qtyonbackorder),0) as int) as boqty from purchaseorderdetail pod inner join purchaseorderheader poh on poh.purchaseorderheaderid=pod.purchaseorderheaderid where poh.storeid=" + pStoreID.ToString() + " and pod.maqsid=" + pMAQSID.ToString()) Then
                Return -1
            End If
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                Return Convert.ToInt32(ssRdr("boqty"))
            End If
            'Not found
            Return -1
        Catch ex As Exception
            'do nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps the supplier part number held in "prodcode", plus the original supplier code, to an
    ''' itemcode stocked at the store in "storeloc". It writes that itemcode back to "prodcode" and
    ''' then lets sqlGetProductData fill the remaining product fields. A miss or any exception sets
    ''' "prodcode" to "NOT FOUND".
    ''' </summary>
    Public Sub sqlGetProductFromPartno(ByRef pParams As StringList)
        Dim partno As String

        ' The part number is captured before "prodcode" is overwritten with the found itemcode or
        ' the "NOT FOUND" marker.
        partno = pParams("prodcode")
        Try
            If Not SetSQL("select pc.itemcode from storestockitem ssi left join productcatalogue pc on pc.maqsid=ssi.maqsid where ssi.storeid in (select storeid from store where storecode=@sl)and pc.maqsid in (select maqsid from productsupplieritem where partnumber=@pn and originalsupplierid in (select supplierlistid from supplierlist where suppliercode=@os)) ") Then
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@sl", pParams("storeloc"))
            AddSQLParam("@pn", partno)
            AddSQLParam("@os", pParams("orig_supplier"))
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pParams("prodcode") = ssRdr("itemcode")
                ' sqlGetProductData reuses ssCmd and ssRdr, so nothing from this reader may be
                ' read after this call.
                sqlGetProductData(pParams)
                Exit Sub
            End If
            'Not found
            pParams("prodcode") = "NOT FOUND"
        Catch ex As Exception
            pParams("prodcode") = "NOT FOUND"
        End Try

    End Sub

    ''' <summary>
    ''' Finds the product in the store catalogue of Store_Inst.storeid, joined to its default PO
    ''' supplier item and unit of measure. It tries an exact itemcode match first and then the
    ''' fnCleanCode form of the same code against cleanpartnumber. A hit fills seven keys from the
    ''' first row. A miss sets a placeholder description and maqsid "-1". An exception sets only
    ''' maqsid.
    ''' </summary>
    Public Sub sqlCheckActivation(ByRef pParams As StringList)
        Dim bFound As Boolean

        'Check if product in stock file or catalog at this store
        Try
            If Not SetSQL("select pc.maqsid, sc.storeid, sc.productdescription, sc.storecatalogueid, sc.defaultposupplierlistid, psi.partnumber, u.code" & _
            " from productcatalogue pc" & _
            " inner join storecatalogue sc on pc.maqsid=sc.maqsid" & _
            " inner join productsupplieritem psi on psi.maqsid=sc.maqsid  and psi.supplierlistid=sc.defaultposupplierlistid" & _
            " inner join store s on s.storeid=sc.storeid" & _
            " inner join uom u on u.uomid=psi.uomid" & _
            " where pc.itemcode=@pc and s.storeid=" & Store_Inst.storeid.ToString) Then
                pParams("proddesc") = "*** Description not found ***"
                pParams("maqsid") = "-1"
                Exit Sub
            End If
            AddSQLParam("@pc", pParams("prodcode"))
            ssRdr = ssCmd.ExecuteReader
            ' bFound holds the result of whichever query ran last, and ssRdr points at that
            ' query's reader, so the copy block below reads from the right row.
            bFound = ssRdr.Read
            If Not bFound Then
                ' The fallback query returns the same column list as the first, so the copy below
                ' works whichever lookup matched; SetSQL closes the first reader before it runs.
                If Not SetSQL("select pc.maqsid, sc.storeid, sc.productdescription, sc.storecatalogueid, sc.defaultposupplierlistid, psi.partnumber, u.code" & _
                " from productcatalogue pc" & _
                " inner join storecatalogue sc on pc.maqsid=sc.maqsid" & _
                " inner join productsupplieritem psi on psi.maqsid=sc.maqsid  and psi.supplierlistid=sc.defaultposupplierlistid" & _
                " inner join store s on s.storeid=sc.storeid" & _
                " inner join uom u on u.uomid=psi.uomid" & _
                " where pc.cleanpartnumber=@cp and s.storeid=" & Store_Inst.storeid.ToString) Then
                    bFound = False
                Else
                    AddSQLParam("@cp", fnCleanCode(pParams("prodcode")))
                    ssRdr = ssCmd.ExecuteReader
                    bFound = ssRdr.Read
                End If
            End If

            If bFound Then
                pParams("proddesc") = ssRdr("productdescription")
                pParams("maqsid") = ssRdr("maqsid")
                pParams("storeid") = ssRdr("storeid")
                pParams("supplierlistid") = ssRdr("defaultposupplierlistid")
                pParams("partno") = ssRdr("partnumber")
                pParams("storecatalogueid") = ssRdr("storecatalogueid")
                pParams("uom") = ssRdr("code")
                Exit Sub
            End If
            pParams("proddesc") = "*** Description not found ***"
            pParams("maqsid") = "-1"

        Catch ex As Exception
            pParams("maqsid") = "-1"
        End Try
    End Sub

    ''' <summary>
    ''' Collects candidate products into numbered keys desc1.., supp1.., itemcode1.., rebatecode1..
    ''' and is_buyin1.., plus "count", for the store in General.currentRec.StoreLoc1. Pass one adds
    ''' every distinct catalogue row whose cleaned part number matches, marked is_buyin "N". Pass
    ''' two adds at most one row whose itemcode equals prodcode but differs from the supplier part
    ''' number, marked "Y". For example, two hits then one hit give count "3" with suffixes 1 to 3.
    ''' </summary>
    Public Sub sqlGetAllDescsForPartNo(ByRef pParams As StringList)
        Dim fndcount As Integer = 0

        Try
            If Not SetSQL("select distinct pc.maqsid, pc.itemcode, sc.productdescription, psi.partnumber, sc.rebatecode, si.suppliercode" & _
                          " from storecatalogue sc" & _
                          " inner join productcatalogue pc on pc.maqsid=sc.maqsid" & _
                          " inner join productsupplieritem psi on pc.maqsid=psi.maqsid and (psi.deleted <> 1)" & _
                          " inner join supplierlist si on si.supplierlistid=psi.supplierlistid" & _
                          " where pc.cleanpartnumber =@cp" & _
                          " and sc.storeid in (select storeid from store where storecode=@sl )") Then
                pParams("count") = "0"
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@cp", fnCleanCode(pParams("prodcode")))
            AddSQLParam("@sl", General.currentRec.StoreLoc1)
            ssRdr = ssCmd.ExecuteReader
            While ssRdr.Read
                fndcount = fndcount + 1
                pParams.Set("desc" & fndcount.ToString, ssRdr("productdescription"))
                pParams.Set("supp" & fndcount.ToString, ssRdr("suppliercode"))
                pParams.Set("itemcode" & fndcount.ToString, ssRdr("itemcode"))
                pParams.Set("rebatecode" & fndcount.ToString, ssRdr("rebatecode"))
                pParams.Set("is_buyin" & fndcount.ToString, "N")
            End While

            ' Numbering continues from fndcount, so the pass-two entry follows the pass-one
            ' entries instead of overwriting them.
            If Not SetSQL("select distinct pc.maqsid, pc.itemcode, sc.productdescription, psi.partnumber, sc.rebatecode, si.suppliercode" & _
            " from storecatalogue sc" & _
                " inner join productcatalogue pc on pc.maqsid=sc.maqsid" & _
                " inner join productsupplieritem psi on pc.maqsid=psi.maqsid and (psi.deleted <> 1)" & _
                " inner join supplierlist si on si.supplierlistid=psi.supplierlistid" & _
                " where pc.itemcode=@pc" & _
             " and pc.itemcode <> psi.partnumber and sc.storeid in (select storeid from store where storecode=@sl )") Then
                pParams("count") = "0"
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@pc", pParams("prodcode"))
            AddSQLParam("@sl", General.currentRec.StoreLoc1)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                fndcount = fndcount + 1
                pParams.Set("desc" & fndcount.ToString, ssRdr("productdescription"))
                pParams.Set("supp" & fndcount.ToString, ssRdr("suppliercode"))
                pParams.Set("itemcode" & fndcount.ToString, ssRdr("itemcode"))
                pParams.Set("rebatecode" & fndcount.ToString, ssRdr("rebatecode"))
                pParams.Set("is_buyin" & fndcount.ToString, "Y")
            End If

            pParams("count") = fndcount.ToString
            ' With no hits, "prodcode" is also set to "NOT FOUND", so callers can test either key.
            If fndcount = 0 Then pParams("prodcode") = "NOT FOUND"
        Catch ex As Exception
            pParams("count") = "0"
            pParams("prodcode") = "NOT FOUND"
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether a patient procedure on the given day, at the store in "storeloc", recorded
    ''' prodcode in at least the requested qty, optionally narrowed by episode and lot. "result" is
    ''' "-3" when SetSQL fails, "-1" when no line matches, "-2" when the first matching line's qty
    ''' is smaller than requested, and "0" otherwise. An exception leaves "result" unchanged.
    ''' </summary>
    Public Sub sqlPatientItemFound(ByRef pParams As StringList)

        Try
            If Not SetSQL("select ppd.qty from patientproceduredetail ppd" & _
             " left join patientprocedureheader pph on pph.patientprocedureheaderid=ppd.patientprocedureheaderid" & _
             " where pph.proceduredate >= @d1 and pph.proceduredate < @d2" & _
             " and pph.mrn = @pi and ppd.storeid in (select storeid from store where storecode=@sa)" & _
             " and ppd.itemcode = @it ") Then
                pParams("result") = "-3"
                Exit Sub

            End If
            Dim startdate As Date
            ' The French culture reads day/month text day first, so "procdate" must be in
            ' day-month-year order; with no time part it parses to midnight.
            startdate = Date.Parse(pParams("procdate"), New CultureInfo("fr-FR", False))

            ssCmd.Parameters.Add(New SqlParameter("@d1", startdate))
            ' @d1 and @d2 form a half-open window from midnight to the next midnight, so a
            ' procedure at any time on that day matches and nothing from the following day does.
            startdate = startdate.AddDays(1)
            ssCmd.Parameters.Add(New SqlParameter("@d2", startdate))
            ssCmd.Parameters.Add(New SqlParameter("@pi", pParams("patientid")))
            ssCmd.Parameters.Add(New SqlParameter("@sa", pParams("storeloc")))
            ssCmd.Parameters.Add(New SqlParameter("@it", pParams("prodcode")))
            If Not (pParams("episode") = "") Then
                ' Optional filters are appended after the base parameters were added; this works
                ' because SQL Server matches parameters by name, not by position.
                ssCmd.CommandText = ssCmd.CommandText & " and pph.casenumber=@ep "
                ssCmd.Parameters.Add(New SqlParameter("@ep", pParams("episode")))
            End If
            If Not (pParams("lotno") = "") Then
                ssCmd.CommandText = ssCmd.CommandText & " and ppd.seriallotnumber=@lt"
                ssCmd.Parameters.Add(New SqlParameter("@lt", pParams("lotno")))
            End If

            ssRdr = ssCmd.ExecuteReader
            If Not ssRdr.Read Then
                pParams("result") = "-1"
                Exit Sub
            End If
            ' Only the first matching line is compared; for example, a recorded qty of 2 against a
            ' requested 3 gives "-2".
            If (Convert.ToInt32(ssRdr("qty")) < Convert.ToInt32(pParams("qty"))) Then
                pParams("result") = "-2"
                Exit Sub
            End If
            'OK
            pParams("result") = "0"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets "prodcode" to "NOT FOUND" when SetSQL fails or no processed row has both this itemcode
    ''' and serial. On a match pParams is left untouched, so callers detect success by "prodcode"
    ''' keeping its value.
    ''' </summary>
    Public Sub sqlCheckItemSerial(ByRef pParams As StringList)
        Try
            If SetSQL("select itemcode, serialno from processed where itemcode =@pc and serialno =@sn") Then
                AddSQLParam("@pc", pParams("prodcode"))
                AddSQLParam("@sn", pParams("serialno"))
                ssRdr = ssCmd.ExecuteReader
                If Not ssRdr.Read Then
                    pParams("prodcode") = "NOT FOUND"
                    Exit Sub
                End If
            Else
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives the endofcycle value of the first processed row for the serial, or "-1" when there is
    ''' none or SetSQL fails; an exception leaves pResult as the caller passed it.
    ''' </summary>
    Public Sub sqlGetEOC(ByVal pSerialno As String, ByRef pResult As String)
        Try
            If Not SetSQL("select endofcycle from processed where serialno =@sn") Then
                pResult = "-1"
            Else
                AddSQLParam("@sn", pSerialno)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pResult = ssRdr("endofcycle")
                Else
                    pResult = "-1"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives the patientid of the first used row for the serial, or "-1" when there is none or
    ''' SetSQL fails; an exception leaves pResult unchanged.
    ''' </summary>
    Public Sub sqlGetPatientUsed(ByVal pSerialno As String, ByRef pResult As String)
        Try
            If Not SetSQL("select patientid from used where serialno =@sn") Then
                pResult = "-1"
            Else
                AddSQLParam("@sn", pSerialno)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pResult = ssRdr("patientid")
                Else
                    pResult = "-1"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a non-deleted detail line with itemtypefromid 0, a positive qty and this
    ''' serial/lot number, under a non-deleted header. It returns that header's mrn or refnumber, or
    ''' "-1" when there is no such line. When SetSQL fails, pResult is not touched.
    ''' </summary>
    Public Sub sqlCheckPreAlloc(ByVal pSerialno As String, ByRef pResult As String)
        Try
            If SetSQL("select h.mrn, h.refnumber, h.statusid from patientprocedureheader h inner join patientproceduredetail d on d.patientprocedureheaderid = h.patientprocedureheaderid where d.seriallotnumber=@sn and d.itemtypefromid=0 and h.deleted=0 and d.deleted=0 and d.qty>0") Then
                AddSQLParam("@sn", pSerialno)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    'a patient number defined as status=1, else OR
                    If Convert.ToInt32(ssRdr("statusid")) = 1 Or ssRdr("mrn") <> "" Then
                        pResult = ssRdr("mrn")
                    Else
                        pResult = ssRdr("refnumber")
                    End If
                Else
                    pResult = "-1"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub sqlGetDefReason(ByVal pSerialno As String, ByRef pResult As String)
        Try
            ' top 1 with order by seq desc returns the detail of the serial's row with the highest
            ' seq; "-1" means the serial has no serialtrans rows.
            If SetSQL("select top 1 detail from serialtrans where serialno= @sn order by seq desc") Then
                AddSQLParam("@sn", pSerialno)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pResult = ssRdr("detail")
                Else
                    pResult = "-1"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Translates a GTIN into the part_number stored in the gs1 table; every failure path,
    ''' including exceptions, yields "-1".
    ''' </summary>
    Public Sub sqlGetPartNoFromGTIN(ByVal pGTIN As String, ByRef pResult As String)
        Try
            If SetSQL("select part_number from gs1 where gtin=@gt") Then
                AddSQLParam("@gt", pGTIN)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pResult = ssRdr("part_number")
                Else
                    pResult = "-1"
                End If
            Else
                pResult = "-1"
            End If
        Catch ex As Exception
            pResult = "-1"
        End Try
    End Sub

    ''' <summary>
    ''' Sets pResult to True when any itemowner row exists for this account and serial. Only
    ''' existence is tested, so the selected columns are never read.
    ''' </summary>
    Public Sub sqlGetStoreOwnsItem(ByVal pLoc As String, ByVal pSer As String, ByRef pResult As Boolean)
        'pre-booked items
        Try

            If SetSQL("select * from itemowner where accountno=@acc and serialno=@sn") Then
                AddSQLParam("@acc", pLoc)
                AddSQLParam("@sn", pSer)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pResult = True
                Else
                    pResult = False
                End If
            Else
                pResult = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the store in "storeloc" may supply the requested qty of "productid" and sets
    ''' "result" to "1" or "0". Settings are read first, and a noinventory value of "T" or "Y" gives
    ''' "1" at once. Otherwise the first stock row with positive qty is checked; for ptype "T" it
    ''' must also match the lot. The method also records storestockitemid and an "expired" flag when
    ''' a row is found. Only SqlException is caught, and its message is shown.
    ''' </summary>
    Public Sub sqlGetStoreOwnsBuyin(ByRef pParams As StringList)
        Dim bFound As Boolean
        Dim uid As String
        Dim bNostrict As Boolean
        Dim reqqty As Integer
        Dim ptype As String
        Dim stockqty As Integer
        Dim strSelect As String

        Try
            ptype = pParams("ptype")
            reqqty = Convert.ToInt32(pParams("qty"))

            If Not SetSQL("select noinventory, strict_assigns from settings") Then
                pParams.Set("result", "1")
                Exit Sub
            End If
            ssRdr = ssCmd.ExecuteReader
            ssRdr.Read()
            ' bNostrict is True when strict_assigns is "T" or "Y"; the branches below give "1" for
            ' ptype "B", "N" or "T" only when it is False.
            bNostrict = CBool(ssRdr("strict_assigns") = "T" Or ssRdr("strict_assigns") = "Y")

            ' This inner Try makes a noinventory value that cannot be compared fall through to the
            ' stock check instead of ending the method.
            Try
                If ssRdr("noinventory") = "T" Or ssRdr("noinventory") = "Y" Then
                    pParams.Add("result", "1")
                    Exit Sub
                End If
            Catch
            End Try

            ' from nov13, combined stock files.
            strSelect = "select qty, storestockitemid, isnull(expirydate, 99999) as exdate, convert(nvarchar(10), getdate(), 103) as today from storestockitem where (qty>0) and maqsid in (select maqsid from productcatalogue where itemcode=@i) "
            ' ptype "T" adds the lot filter; "S" and any other ptype query by item and store only.
            Select Case ptype
                Case "S"
                    strSelect = strSelect & ""
                Case "T"
                    strSelect = strSelect & " and lotnumber=@l"
            End Select
            strSelect = strSelect & " and storeid in (select storeid from store where storecode = @s)"
            If Not SetSQL(strSelect) Then
                pParams.Set("result", "1")
                Exit Sub
            End If
            uid = fnCleanCode(pParams("productid"))
            ssCmd.Parameters.Add(New SqlParameter("@s", pParams("storeloc")))
            ssCmd.Parameters.Add(New SqlParameter("@i", pParams("productid")))
            If ptype = "T" Then
                ssCmd.Parameters.Add(New SqlParameter("@l", pParams("lotno")))
            End If
            ssRdr = ssCmd.ExecuteReader
            bFound = False
            ' Only the first stock row is examined, and a qty that cannot convert to an integer
            ' counts as not found.
            If ssRdr.Read Then
                Try
                    stockqty = Convert.ToInt32(ssRdr("qty"))
                    bFound = True
                Catch
                    bFound = False
                End Try
            End If
            If bFound Then
                'got sufficient stock?
                pParams.Set("storestockitemid", Convert.ToInt32(ssRdr("storestockitemid")))
                pParams.Set("expired", "0")
                If ptype = "T" AndAlso Convert.ToDateTime(ssRdr("exdate")) < Convert.ToDateTime(ssRdr("today")) Then pParams.Set("expired", "1")    ' check expiry date

                ' For example, requesting 5 against a stock qty of 3 with ptype "B" and
                ' strict_assigns "N" gives "1", while ptype "S" gives "0".
                If reqqty <= Convert.ToInt32(ssRdr("qty")) Then
                    pParams.Set("result", "1")
                Else
                    If Not bNostrict And (ptype = "B" Or ptype = "N" Or ptype = "T") Then
                        pParams.Set("result", "1")
                    Else
                        pParams.Set("result", "0")
                    End If
                End If
                Exit Sub
            Else
                'nothing left- go sale
                If Not bNostrict And (ptype = "B" Or ptype = "N" Or ptype = "T") Then
                    pParams.Set("result", "1")
                Else
                    pParams.Set("result", "0")
                End If
                Exit Sub
            End If
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the serial has no row in used and its processed row has endofcycle
    ''' "REL".
    ''' </summary>
    Public Function sqlOKToAssign(ByVal pSerialno As String) As Boolean
        Try
            If Not SetSQL("select * from used where serialno=@sn") Then
                Return False
            End If
            AddSQLParam("@sn", pSerialno)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                Return False
            End If

            SetSQL("select endofcycle from processed where serialno = @sn")
            AddSQLParam("@sn", pSerialno)
            ssRdr = ssCmd.ExecuteReader
            ' If processed has no row for the serial, reading the column after a failed Read
            ' throws, and the method ends in the final Return False.
            ssRdr.Read()
            ' found -check its eoc = REL
            If ssRdr("endofcycle") = "REL" Then
                Return True
            End If
            Return False

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds one string from the preference card matching the procedure, provider and store,
    ''' keeping only auto-assign categories and skipping tracked items. Records are joined by "^^"
    ''' and fields by "|": item, desc (at most 60 characters), qty, itemtype ("M" when nonsterile,
    ''' else "S") and partno. The string ends with "|eof=eof". For example, two untracked rows give
    ''' "item=A|desc=..|qty=2|itemtype=S|partno=X^^item=B|..|partno=|eof=eof".
    ''' </summary>
    Public Sub sqlGetPrefCardDetails(ByRef pParams As StringList, ByRef pResult As String)
        Dim rowcnt As Integer
        Dim qty As Integer
        Dim itemdesc As String
        Dim pctype As String
        Try
            If Not SetSQL("select pcd.itemcode, sc.istrack, sc.productdescription, pc.nonsterile, pcd.qty, pc.lastpartnumber" & _
                " from preferencecarddetail pcd" & _
                " left join preferencecardheader pch on pch.preferencecardheaderid=pcd.preferencecardheaderid" & _
                " inner join storecatalogue sc on sc.storeid=pch.storeid and sc.maqsid=pcd.maqsid" & _
                " left join preferencecategory pt on pt.preferencecategoryid=pcd.preferencecategoryid" & _
                " left join productcatalogue pc on pc.maqsid=pcd.maqsid" & _
                " where pch.procedurelistid in (select procedurelistid from procedurelist where procedurecode=@pc" & _
                ") and pch.surgeonlistid in (select surgeonlistid from surgeonlist where providerref=@pr" & _
                ") and pch.storeid in (select storeid from store where storecode=@st" & _
                ") and pt.autoassign=1") Then
                'Not found
                pResult = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@pc", pParams("proc"))
            AddSQLParam("@pr", pParams("prov"))
            AddSQLParam("@st", pParams("store"))
            rowcnt = 0
            ssRdr = ssCmd.ExecuteReader
            pResult = ""
            While ssRdr.Read
                If Not ssRdr("istrack") Then
                    rowcnt = rowcnt + 1
                    If ssRdr("nonsterile") Then pctype = "M" Else pctype = "S"
                    ' The separator goes before each counted row after the first, so skipped
                    ' tracked rows leave no empty records.
                    If rowcnt > 1 Then pResult = pResult & "^^"
                    itemdesc = ssRdr("productdescription")
                    If itemdesc.Length > 60 Then itemdesc = itemdesc.Substring(0, 60)
                    qty = Convert.ToInt32(ssRdr("qty"))
                    pResult = pResult + "item=" + ssRdr("itemcode") + "|desc=" + itemdesc + "|qty=" + qty.ToString + "|itemtype=" + pctype
                    If ssRdr("lastpartnumber").ToString <> "" Then
                        pResult = pResult + "|partno=" + ssRdr("lastpartnumber")
                    Else
                        pResult = pResult & "|partno="
                    End If
                End If
            End While
            ' The end marker is added even when no row qualified, giving just "|eof=eof".
            pResult = pResult & "|eof=eof"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches the whole product catalogue, with no store filter. It matches the cleaned "partno"
    ''' when one is given and "prodcode" otherwise. Only the first row is used, and the left join
    ''' can return several rows per product. A hit overwrites prodcode, rebatecode, proddesc and
    ''' partno, and sets prodtype to "S".
    ''' </summary>
    Public Sub sqlSearchProductCatalogue(ByRef pParams As StringList)
        Try
            Dim prodid As String
            Dim pcleanpartno As String
            Dim sqlstr As String
            prodid = pParams("prodcode")
            pcleanpartno = ""

            sqlstr = "select pc.itemcode, pc.productdescription, pc.lastpartnumber, isnull(psi.rebatecode, '') as rebatecode from productcatalogue pc left join productsupplieritem psi on pc.maqsid=psi.maqsid "
            If Not pParams("partno") = "" Then
                pcleanpartno = fnCleanCode(pParams("partno"))
                sqlstr = sqlstr + "where pc.cleanpartnumber = @v"
            Else
                sqlstr = sqlstr + "where pc.itemcode = @v"
            End If

            If Not SetSQL(sqlstr) Then
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            ' The value uses the same test on "partno" as the where clause built above, so the
            ' parameter always matches the column being compared.
            AddSQLParam("@v", If(pParams("partno") = "", prodid, pcleanpartno))
            ssRdr = ssCmd.ExecuteReader
            If Not ssRdr.Read Then
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            prodid = ssRdr("itemcode")
            pParams("prodcode") = prodid
            pParams("rebatecode") = ssRdr("rebatecode")
            pParams("proddesc") = ssRdr("productdescription")
            pParams("partno") = ssRdr("lastpartnumber")
            pParams("prodtype") = "S"                                'default

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Classifies "prodcode" with dbo.getitemtype and branches. "W" gives NOT FOUND. "C" reads the
    ''' consumable pack. "P" reads the pack and its template and counts special-proc instruments.
    ''' Any other type reads the store catalogue by cleaned part number or itemcode and sets
    ''' prodtype "T" or "S" from istrack. Any exception sets "prodcode" to -1.
    ''' </summary>
    Public Sub sqlGetProductData(ByRef pParams As StringList)

        Dim storeloc As String
        Dim s As String
        Dim serialno As String
        Dim prodid As String
        Dim pcleanpartno As String
        Dim sqlstr As String

        'Called with product data in pParams - 
        'Gets productcode, productdescription, (prodtype), rebatecode and partno
        'prodtype: S- stock item, T- track item, C- consumable, P- pack item
        'changed 02/11/08: Here, pParam("prodtype") holds item type returned from getitemtype function- S, T, C, P or W
        '    and comparison of prodcode with siru data has to do the job of finding if the item is a stock item or a set item.
        'Note- storestock itemcodes can match patient item on siru file...
        Try
            ' The inputs are captured before any branch overwrites "prodcode" or "partno".
            storeloc = pParams("storeloc")
            serialno = pParams("serialno")
            prodid = pParams("prodcode")
            pcleanpartno = ""

            If Not SetSQL("select dbo.getitemtype(@pi) as itemtype") Then
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            AddSQLParam("@pi", prodid)
            ssRdr = ssCmd.ExecuteReader
            ssRdr.Read()
            s = ssRdr("itemtype")
            If s = "W" Then 'NOT FOUND
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            End If
            If s = "C" Then
                pParams("prodtype") = "C"
                If Not SetSQL("select packcode, packdescription from consumablepack where packcode = @pi") Then
                    pParams("prodcode") = "NOT FOUND"
                    Exit Sub
                End If
                AddSQLParam("@pi", prodid)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    pParams("specialproc") = "0"
                    pParams("proddesc") = ssRdr("packdescription").ToString
                    pParams("stercomb") = ""
                    pParams("biocheck") = ""
                    Exit Sub
                Else
                    pParams("prodcode") = "NOT FOUND"
                    Exit Sub
                End If
            End If

            If s = "P" Then
                If Not SetSQL("select p.itemcode, pt.description, pt.ster_combo, pt.wash_combo, pt.weightingid, pt.tracked, pt.biocheck from pack p left join pack_template pt on p.pt_code=pt.pt_code where p.itemcode = @pi") Then
                    pParams("prodcode") = "NOT FOUND"
                    Exit Sub
                End If
                AddSQLParam("@pi", prodid)
                ssRdr = ssCmd.ExecuteReader
                If Not ssRdr.Read Then
                    pParams("prodcode") = "NOT FOUND"
                    Exit Sub
                End If
                'Got a pack! 
                pParams("specialproc") = "0"
                pParams("prodtype") = "P"
                pParams("proddesc") = ssRdr("description").ToString
                pParams("stercomb") = ssRdr("ster_combo").ToString
                pParams("biocheck") = ssRdr("biocheck").ToString
                ' specialproc for all pack_instruments on this pack? if any, then true. 
                SetSQL("select count(*) as cnt from inst_template where specialproc='Y' and it_code in (Select it_code from pack_instruments where pack_itemcode=@pi)")
                AddSQLParam("@pi", prodid)
                ssRdr = ssCmd.ExecuteReader
                ssRdr.Read()
                ' specialproc holds the count itself, so "0" means no special-proc instruments and
                ' any positive number means at least one.
                pParams("specialproc") = Convert.ToInt32(ssRdr("cnt"))

                Exit Sub
            End If

            ' is regular item-look up in productcatalogue- first try partno if present
            sqlstr = "select pc.itemcode, sc.productdescription, sc.istrack, sc.rebatecode, pc.lastpartnumber from storecatalogue sc left join productcatalogue pc on pc.maqsid=sc.maqsid where sc.storeid in (select storeid from store where storecode=@sl)"
            If Not pParams("partno") = "" Then
                pcleanpartno = fnCleanCode(pParams("partno"))
                ' The base statement ends with the subquery's closing parenthesis, and the
                ' appended filter starts with "and", which T-SQL accepts without a space.
                sqlstr = sqlstr + "and pc.cleanpartnumber = @v"
            Else
                sqlstr = sqlstr + "and pc.itemcode = @v"
            End If

            SetSQL(sqlstr)
            AddSQLParam("@sl", storeloc)
            AddSQLParam("@v", If(pParams("partno") = "", prodid, pcleanpartno))
            ssRdr = ssCmd.ExecuteReader
            If Not ssRdr.Read Then
                pParams("prodcode") = "NOT FOUND"
                Exit Sub
            Else
                prodid = ssRdr("itemcode")
                pParams("rebatecode") = ssRdr("rebatecode")
                pParams("proddesc") = ssRdr("productdescription")
                pParams("partno") = ssRdr("lastpartnumber")
                ' The store catalogue's istrack flag is what separates a track item ("T") from a
                ' stock item ("S") here.
                If ssRdr("istrack") Then
                    pParams("prodtype") = "T"
                Else
                    pParams("prodtype") = "S"
                End If
            End If

        Catch ex As Exception
            pParams("prodcode") = -1
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when settings.usepph is any non-zero number, for example 2. It returns False
    ''' for 0, for a SetSQL failure or for any error.
    ''' </summary>
    Public Function IgnoreSite() As Boolean
        Dim Usepph As Integer

        Try
            If Not SetSQL("select usepph from settings") Then
                Return False
            End If
            ssRdr = ssCmd.ExecuteReader
            ssRdr.Read()
            Usepph = Convert.ToInt32(ssRdr("usepph"))
            Select Case Usepph
                Case 0
                    Return False
                Case Else
                    Return True
            End Select
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns patient records for the mrn in "patientid" as
    ''' "name=..|dob=dd/MM/yyyy|site=..|p_id=..", joined by "^^". The site comes from "patientsite"
    ''' or, when that is empty, from the store's siteid. When IgnoreSite is True, every patient with
    ''' that mrn is listed whatever the site; otherwise only the first one at that site is listed.
    ''' An empty string means no match. "result" is set to "2" only when the site lookup cannot run.
    ''' </summary>
    Public Function sqlCheckPatientValid(ByRef pParams As StringList) As String
        Dim s As String
        Dim rowcnt As Integer
        Dim psite As String
        Dim dtdob As SqlDateTime

        s = ""
        Try
            psite = pParams("patientsite")
            If psite = "" Then
                If Not SetSQL("select siteid from store where storecode=@sl") Then
                    pParams("result") = "2"
                    Return s
                End If
                AddSQLParam("@sl", pParams("storeloc"))
                ssRdr = ssCmd.ExecuteReader
                ssRdr.Read()
                psite = ssRdr("siteid")
            End If
            rowcnt = 0
            If IgnoreSite() Then
                ' isnull(dob, 0) turns a missing dob into the datetime that zero converts to, so
                ' GetSqlDateTime below never meets a null.
                SetSQL("select patientid, name, isnull(dob, 0) as dob, site_id from patient where mrn=@pi")
                AddSQLParam("@pi", pParams("patientid"))
                ssRdr = ssCmd.ExecuteReader
                While ssRdr.Read
                    rowcnt = rowcnt + 1
                    If rowcnt > 1 Then s = s & "^^"
                    ' Ordinal 2 is the dob column in this select list.
                    dtdob = ssRdr.GetSqlDateTime(2)
                    s = s + "name=" + ssRdr("name") + "|" + "dob=" + dtdob.Value.ToString("dd/MM/yyyy") + "|" + "site=" + ssRdr("site_id") + "|" + "p_id=" + ssRdr("patientid").ToString
                End While
            Else
                SetSQL("select patientid, name, isnull(dob, 0) as dob, site_id from patient where (mrn=@pi) and (site_id=@ps)")
                AddSQLParam("@pi", pParams("patientid"))
                AddSQLParam("@ps", psite)
                ssRdr = ssCmd.ExecuteReader
                If ssRdr.Read Then
                    dtdob = ssRdr.GetSqlDateTime(2)
                    s = s + "name=" + ssRdr("name") + "|" + "dob=" + dtdob.Value.ToString("dd/MM/yyyy") + "|" + "site=" + ssRdr("site_id") + "|" + "p_id=" + ssRdr("patientid").ToString
                End If
            End If
            Return s
        Catch ex As Exception
            Return s
        End Try

    End Function

    ''' <summary>
    ''' Finds the first preference card header for the provider, procedure and non-deleted site, and
    ''' stores its ids in General.currentRec. It then fetches the surgeon name and procedure
    ''' description into pName and pDesc. It returns True only when all three lookups find a row.
    ''' The ids are stored even when a later name lookup fails.
    ''' </summary>
    Public Function sqlCheckPrefCardHdr(ByVal pProviderref As String, ByVal pProcCode As String, ByVal pSiteCode As String, ByRef pName As String, ByRef pDesc As String) As Boolean
        Dim pSurgId As Integer
        Dim pProcId As Integer
        Try
            If Not SetSQL("select surgeonlistid, procedurelistid from preferencecardheader" & _
            " where surgeonlistid in (select surgeonlistid from surgeonlist" & _
            " where providerref=@pr)" & _
            " and procedurelistid in (select procedureListid from procedurelist" & _
            " where procedurecode=@pc)" & _
            " and siteid in (select siteid from site where deleted=0" & _
            " and sitecode=@sc)") Then
                Return False
            End If
            AddSQLParam("@pr", pProviderref)
            AddSQLParam("@pc", pProcCode)
            AddSQLParam("@sc", pSiteCode)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pSurgId = Convert.ToInt32(ssRdr("surgeonlistid"))
                pProcId = Convert.ToInt32(ssRdr("procedurelistid"))
                General.currentRec.mSurgeonID = pSurgId
                General.currentRec.mProcedureID = pProcId
            Else
                Return False
            End If
            'Found- get the names
            'surgeon
            SetSQL("select surgeonname from surgeonlist where surgeonlistid=" & pSurgId.ToString)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pName = ssRdr("surgeonname")
            Else
                Return False
            End If
            SetSQL("select proceduredescription from procedurelist where procedurelistid=" & pProcId.ToString)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pDesc = ssRdr("proceduredescription")
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Returns the procedurelistid for the code and puts its description in pDesc; -1 means SetSQL
    ''' failed or the code is unknown.
    ''' </summary>
    Public Function sqlCheckProcedureCode(ByVal pProcCode As String, ByRef pDesc As String) As Integer
        Try
            If Not SetSQL("select procedureListid, proceduredescription from procedurelist" & _
            " where procedurecode=@pc") Then
                Return -1
            End If
            AddSQLParam("@pc", pProcCode)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pDesc = ssRdr("proceduredescription")
                Return ssRdr("procedurelistid")
            Else
                Return -1
            End If

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Returns the id of the first preference card header matching all three ids, or -1 when there
    ''' is none or SetSQL fails.
    ''' </summary>
    Public Function sqlCheckPrefCard(ByVal pSurgId As Integer, ByVal pProcId As Integer, ByVal pStoreId As Integer) As Integer
        Try
            If Not SetSQL("select preferencecardheaderid from preferencecardheader where surgeonlistid=" & _
            pSurgId.ToString & " and procedurelistid=" + pProcId.ToString + " and storeid=" + pStoreId.ToString) Then
                Return -1
            End If
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                Return Convert.ToInt32(ssRdr("preferencecardheaderid"))
            Else
                Return -1
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Finds the purchase order by orderid, sets pPOHID to its header id and pStoreLoc to its
    ''' store's code. A miss sets pPOHID to -1 and leaves pStoreLoc unchanged.
    ''' </summary>
    Public Function sqlPOExists(ByVal pPO As String, ByRef pPOHID As Integer, ByRef pStoreLoc As String) As Boolean
        'Return true if found, purchaseOrderHeaderId in POHID
        Try
            If Not SetSQL("select poh.purchaseorderheaderid, s.storecode from purchaseorderheader poh left join store s on s.storeid=poh.storeid where orderid=@po") Then
                Return False
            End If
            AddSQLParam("@po", pPO)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pPOHID = Convert.ToInt32(ssRdr("purchaseorderheaderid"))
                pStoreLoc = ssRdr("storecode")
                Return True
            Else
                pPOHID = -1
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Finds the line of purchase order pPOHID whose product has this itemcode, and fills maqsid,
    ''' storeid, back-order qty and unit code. The where clause tests pod and pc columns, so only
    ''' headers with a matching detail line return a row. A miss sets pMAQSID and pSTOREID to -1 and
    ''' leaves pUOM and pBOQTY unchanged.
    ''' </summary>
    Public Function sqlItemInPO(ByVal pItemcode As String, ByVal pPOHID As Integer, ByRef pMAQSID As Integer, ByRef pSTOREID As Integer, ByRef pUOM As String, ByRef pBOQTY As Integer) As Boolean
        'if yes, return maqsid, storeid, uom
        Try
            If Not SetSQL("select pod.maqsid, poh.storeid, pc.itemcode, u.code, pod.qtyonbackorder" & _
               " from purchaseorderheader poh" & _
               " left join purchaseorderdetail pod on pod.purchaseorderheaderid=poh.purchaseorderheaderid" & _
               " left join productcatalogue pc on pc.maqsid=pod.maqsid" & _
               " left join uom u on u.uomid=pod.uomid" & _
               " where pod.purchaseorderheaderid=" & pPOHID.ToString & _
                " and pc.itemcode=@ic") Then
                Return False
            End If
            AddSQLParam("@ic", pItemcode)
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                pMAQSID = Convert.ToInt32(ssRdr("maqsid"))
                pSTOREID = Convert.ToInt32(ssRdr("storeid"))
                pBOQTY = Convert.ToInt32(ssRdr("qtyonbackorder"))
                pUOM = ssRdr("code")
                Return True
            Else
                pMAQSID = -1
                pSTOREID = -1
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the store catalogue's istrack flag for this product and store; a missing catalogue
    ''' row or a SetSQL failure gives False.
    ''' </summary>
    Public Function sqlLotNoReqd(ByVal pMAQSID As Integer, ByVal pSTOREID As Integer) As Boolean
        'return true if item is track item (use stock file, select by lotnumber)
        Try
            If Not SetSQL("select istrack from storecatalogue where maqsid=" + pMAQSID.ToString + " and storeid=" + pSTOREID.ToString) Then
                Return False
            End If
            ssRdr = ssCmd.ExecuteReader
            If ssRdr.Read Then
                Return Convert.ToBoolean(ssRdr("istrack"))
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Clears pParams, then adds id1/rm1, id2/rm2 and so on for each theatre at the SITE setting's
    ''' non-deleted site, plus "count". For example, two theatres give four numbered keys and count
    ''' "2". It returns True whenever the query runs, with count "0" when no theatre exists. A False
    ''' return leaves pParams empty.
    ''' </summary>
    Public Function sqlGetTheatresForSite(ByRef pParams As StringList) As Boolean
        'return true if records found
        Try
            Dim rowcnt As Integer = 0

            pParams.Clear()
            If Not SetSQL("select theatreid, theatreroom from theatre where siteid in (select siteid from site where deleted=0 and sitecode=@site)") Then
                Return False
            End If
            AddSQLParam("@site", PDSIni.slSetup("SITE"))
            ssRdr = ssCmd.ExecuteReader()
            While ssRdr.Read
                rowcnt = rowcnt + 1
                pParams.Add("id" & rowcnt.ToString, Convert.ToString(ssRdr("theatreid")))
                pParams.Add("rm" & rowcnt.ToString, ssRdr("theatreroom"))
            End While
            pParams.Add("count", CStr(rowcnt))
            Return True

        Catch ex As Exception
        End Try
    End Function
End Module
