' Keeps a scratch SQL Server Compact database file on the device that holds one table, temp, whose
' columns depend on the kind of data being gathered. CreateDB deletes and rebuilds the file with a
' chosen layout, the Add methods each insert one row taken from a StringList, the count and
' existence functions query it, and the Write methods read every row back into currentRec and call
' Save once per row. All methods share the module-level connection and command: each opens with
' OpenConn and closes with CloseConn in a Finally block. Add and Write methods only work against
' the layout CreateDB last built, since each names its own columns.
Option Strict Off
Option Explicit On
Imports System
Imports System.Windows.Forms
Imports System.Data

Public Module SQLStuff

    ''' <summary>
    ''' Used only by CreateDB to create the database file.
    ''' </summary>
    Public mcEngine As SqlServerCe.SqlCeEngine = Nothing
    ''' <summary>
    ''' Shared connection; OpenConn replaces it with a new object each time it runs.
    ''' </summary>
    Public mcConn As SqlServerCe.SqlCeConnection = Nothing
    ''' <summary>
    ''' Shared command, usable only between OpenConn and CloseConn because CloseConn sets it to
    ''' Nothing. OpenConn makes a new command each time, so its parameter list starts empty.
    ''' </summary>
    Public scCmd As SqlServerCe.SqlCeCommand = Nothing

    Public dsTemp As DataSet = Nothing
    Public daTemp As SqlServerCe.SqlCeDataAdapter = Nothing

    ''' <summary>
    ''' Connects to the same file path that CreateDB builds, so the file must already exist when
    ''' this runs.
    ''' </summary>
    Public Sub OpenConn()
        mcConn = New SqlServerCe.SqlCeConnection("data Source = \diskonchip\maqs.net\temp.sdf")
        mcConn.Open()
        scCmd = mcConn.CreateCommand()
    End Sub

    ''' <summary>
    ''' The connection object is kept and reopened by the next OpenConn; only the command is
    ''' dropped.
    ''' </summary>
    Public Sub CloseConn()
        mcConn.Close()
        scCmd = Nothing
    End Sub

    ''' <summary>
    ''' sWhich picks the table layout and must exactly match one of "processed", "patient", "stock",
    ''' "stocktake" or "cart"; any other value sets no table definition.
    ''' </summary>
    Public Sub CreateDB(ByVal sWhich As String)

        ' Removing the old file discards every row from an earlier session and leaves the path
        ' free for CreateDatabase.
        If System.IO.File.Exists("\diskonchip\maqs.net\temp.sdf") Then
            System.IO.File.Delete("\diskonchip\maqs.net\temp.sdf")
        End If

        mcEngine = New SqlServerCe.SqlCeEngine("Data Source = \diskonchip\maqs.net\temp.sdf")
        mcEngine.CreateDatabase()

        OpenConn()

        ' Processed layout holds product code, serial and a description of up to 60 characters,
        ' which AddProcessedToTemp trims to fit.
        If sWhich = "processed" Then
            scCmd.CommandText = "create table temp(fID int identity not null primary key, " + _
                                "fProdCode nvarchar(25) not null, " + _
                                "fSerialNo nvarchar(12) default '', " + _
                                "fDesc nvarchar(60) not null) "
        End If

        ' Patient layout adds quantity, lot, type, part number and stock type; AddPatDataToTemp
        ' and WritePatData use all of these columns.
        If sWhich = "patient" Then
            scCmd.CommandText = "create table temp(fID int identity not null primary key, " + _
                                "fProdCode nvarchar(25) not null, " + _
                                "fSerialNo nchar(12) default '', " + _
                                "fDesc nvarchar(60) not null, " + _
                                "fQty smallint, fLotNo nvarchar(20), fProdType nchar(1), fPartNo nvarchar(35) default '',fStockType smallint)"
        End If

        ' Stock layout has no serial column; its description holds up to 100 characters.
        If sWhich = "stock" Then
            scCmd.CommandText = "create table temp(fID int identity not null primary key, " + _
                                "fProdCode nvarchar(25) not null, " + _
                                "fDesc nvarchar(100) not null, " + _
                                "fQty smallint, fProdType nchar(1) )"
        End If

        ' Stocktake layout matches the columns that AddSTakeToTemp and WriteSTake use, with a
        ' 100-character description.
        If sWhich = "stocktake" Then
            scCmd.CommandText = "create table temp(fID int identity not null primary key, " + _
                                "fProdCode nvarchar(25) not null, " + _
                                "fSerialNo nvarchar(12) default '', " + _
                                "fDesc nvarchar(100) not null, " + _
                                "fQty smallint, fLotNo nvarchar(20), fProdType nchar(1) )"
        End If

        ' Cart layout holds only integer ids and a quantity, which CartItemExists and
        ' AddCartDataToTemp rely on.
        If sWhich = "cart" Then
            scCmd.CommandText = "create table temp(fID int identity not null primary key, " + _
                                "fStaffId int not null, " + _
                                "fMaqsId int not null, " + _
                                "fStoreId int not null, " + _
                                "fQty smallint, fSupplierListId int not null, " + _
                                "fStoreCatalogueId int not null )"
        End If

        ' A failed CREATE is shown to the user and not rethrown, and the connection is closed
        ' either way.
        Try
            scCmd.ExecuteNonQuery()

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Matches with LIKE, so text without % or _ matches one serial exactly, while "AB%" would also
    ''' match "AB12". Any failure in the query is caught by the inner handler, leaving the result at
    ''' False.
    ''' </summary>
    Public Function SerialNoExists(ByRef pSerialno As String) As Boolean

        OpenConn()

        Dim dr As SqlServerCe.SqlCeDataReader

        scCmd.CommandText = "select count(*) as cnt from temp where fSerialno like ?"

        scCmd.Parameters.Clear()
        ' The single ? in the query is filled by position from this parameter.
        scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fSerialNo", System.Data.SqlDbType.NText)).Value = pSerialno

        Try
            Try

                dr = scCmd.ExecuteReader()
                dr.Read()

                If dr("cnt") > 0 Then
                    SerialNoExists = True
                Else
                    SerialNoExists = False
                End If

            Catch ex As Exception

            Finally
                CloseConn()

            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Function

    ''' <summary>
    ''' Only meaningful for the cart layout, the one with an fMaqsId column. The id is an Integer,
    ''' so its text adds only digits and an optional minus sign to the SQL. A failed query leaves
    ''' the result at False.
    ''' </summary>
    Public Function CartItemExists(ByVal pMaqsId As Integer) As Boolean

        OpenConn()

        Dim dr As SqlServerCe.SqlCeDataReader

        scCmd.CommandText = "select count(*) as cnt from temp where fMaqsId = " + pMaqsId.ToString

        Try
            Try

                dr = scCmd.ExecuteReader()
                dr.Read()

                If dr("cnt") > 0 Then
                    CartItemExists = True
                Else
                    CartItemExists = False
                End If

            Catch ex As SqlServerCe.SqlCeException
                MessageBox.Show(ex.Message)

            Finally
                CloseConn()

            End Try

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        End Try

    End Function


    ''' <summary>
    ''' Returns the row count for any layout; any exception while reading, such as a missing temp
    ''' table, gives 0.
    ''' </summary>
    Public Function DBRecCount() As Integer

        OpenConn()

        Dim dr As SqlServerCe.SqlCeDataReader

        scCmd.CommandText = "select count(*) as cnt from temp"

        Try
            Try

                dr = scCmd.ExecuteReader()
                dr.Read()

                DBRecCount = dr("cnt")

            Catch ex As Exception
                DBRecCount = 0

            End Try

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Function


    ''' <summary>
    ''' Inserts one row in the processed layout from the "prodcode", "serialno" and "proddesc"
    ''' entries. Because sl is ByRef, a trimmed description is written back into the caller's list.
    ''' </summary>
    Public Sub AddProcessedToTemp(ByRef sl As StringList)

        OpenConn()

        scCmd.CommandText = "insert into temp(fProdCode, fSerialNo, fDesc) values(?,?,?)"
        'Truncate long descriptions
        If sl("proddesc").Length > 60 Then
            ' A 75-character description is stored as its first 60 characters, the width of fDesc.
            sl("proddesc") = sl("proddesc").Substring(0, 60)
        End If

        scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdCode", System.Data.SqlDbType.NVarChar)).Value = sl("prodcode")
        scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fSerialNo", System.Data.SqlDbType.NVarChar)).Value = sl("serialno")
        scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fDesc", System.Data.SqlDbType.NVarChar)).Value = sl("proddesc")

        Try

            scCmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one cart row. Each entry is converted to a number first, so the text must be numeric
    ''' and "qty" must fit in a 16-bit integer (−32768 to 32767). A conversion error is not a
    ''' SqlCeException, so it passes to the caller after the connection closes.
    ''' </summary>
    Public Sub AddCartDataToTemp(ByRef sl As StringList)

        OpenConn()
        Try

            scCmd.CommandText = "insert into temp(fStaffId,fMaqsId,fStoreId,fQty,fSupplierListId,fStoreCatalogueId) values(?, ?, ?, ?, ?, ?)"

            scCmd.Parameters.Clear()

            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fStaffId", System.Data.SqlDbType.Int)).Value = Convert.ToInt32(sl("staffid"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fMaqsId", System.Data.SqlDbType.Int)).Value = Convert.ToInt32(sl("maqsid"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fStoreId", System.Data.SqlDbType.Int)).Value = Convert.ToInt32(sl("storeid"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fQty", System.Data.SqlDbType.SmallInt)).Value = Convert.ToInt16(sl("qty"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fSupplierListId", System.Data.SqlDbType.Int)).Value = Convert.ToInt32(sl("supplierlistid"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fStoreCatalogueId", System.Data.SqlDbType.Int)).Value = Convert.ToInt32(sl("storecatalogueid"))

            scCmd.ExecuteNonQuery()

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.HResult.ToString + " " + ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one patient row after filling in missing entries: lot and part number become empty
    ''' and stock type becomes "0".
    ''' </summary>
    Public Sub AddPatDataToTemp(ByRef sl As StringList)

        If sl.Get("lotno") Is Nothing Then
            sl("lotno") = ""
        End If

        If sl.Get("partno") Is Nothing Then
            sl("partno") = ""
        End If

        If sl.Get("stocktype") Is Nothing Then
            sl.Set("stocktype", "0")
        End If

        ' For type "P", a serial already in temp is not added a second time. SerialNoExists opens
        ' and closes its own connection, which is why it runs before OpenConn below; calling it
        ' later would replace the shared connection and command in the middle of this insert.
        If sl("prodtype") = "P" Then
            If SerialNoExists(sl("serialno")) Then
                'Don't add again
                Exit Sub
            Else
                ' For type "P" the serial is also stored as the lot number.
                sl("lotno") = sl("serialno")
            End If
        End If

        OpenConn()
        Try


            scCmd.CommandText = "insert into temp(fProdCode, fSerialNo, fDesc, " +
                                       "fQty, fLotNo, fProdType, fPartNo, fStockType) " +
                                " values(?, ?, ?, ?, ?, ?, ?, ?)"

            scCmd.Parameters.Clear()
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdCode", System.Data.SqlDbType.NText)).Value = sl("prodcode")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fSerialNo", System.Data.SqlDbType.NText)).Value = sl("serialno")
            'Description is too long
            If sl("proddesc").Length > 60 Then
                ' Trimmed to 60 characters to fit fDesc in the patient layout.
                sl("proddesc") = sl("proddesc").Substring(0, 60)
            End If
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fDesc", System.Data.SqlDbType.NText)).Value = sl("proddesc")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fQty", System.Data.SqlDbType.SmallInt)).Value = Convert.ToInt16(sl("qty"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fLotNo", System.Data.SqlDbType.NText)).Value = sl("lotno")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdType", System.Data.SqlDbType.NText)).Value = sl("prodtype")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fPartNo", System.Data.SqlDbType.NText)).Value = sl("partno")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fStockType", System.Data.SqlDbType.SmallInt)).Value = Convert.ToInt16(sl("stocktype"))

            scCmd.ExecuteNonQuery()

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one stocktake row. Unlike the patient path, it sets no default for "lotno" and does
    ''' no duplicate check.
    ''' </summary>
    Public Sub AddSTakeToTemp(ByRef sl As StringList)

        OpenConn()
        Try

            scCmd.CommandText = "insert into temp(fProdCode, fSerialNo, fDesc, " +
                                       "fQty, fLotNo, fProdType) " +
                           " values(?, ?, ?, ?, ?, ?)"
            scCmd.Parameters.Clear()
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdCode", System.Data.SqlDbType.NText)).Value = sl("prodcode")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fSerialNo", System.Data.SqlDbType.NText)).Value = sl("serialno")
            'Description is too long
            If sl("proddesc").Length > 100 Then
                ' 100 characters matches fDesc in the stocktake layout.
                sl("proddesc") = sl("proddesc").Substring(0, 100)
            End If
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fDesc", System.Data.SqlDbType.NText)).Value = sl("proddesc")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fQty", System.Data.SqlDbType.SmallInt)).Value = Convert.ToInt16(sl("qty"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fLotNo", System.Data.SqlDbType.NText)).Value = sl("lotno")
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdType", System.Data.SqlDbType.NText)).Value = sl("prodtype")

            scCmd.ExecuteNonQuery()

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one stock row from the product code, description, quantity and type entries.
    ''' </summary>
    Public Sub AddStockToTemp(ByRef sl As StringList)

        OpenConn()
        Try

            scCmd.CommandText = "insert into temp(fProdCode, fDesc, fQty, fProdType) values(?, ?, ?, ?)"

            scCmd.Parameters.Clear()

            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdCode", System.Data.SqlDbType.NText)).Value = sl("prodcode")

            'Description is too long
            If sl("proddesc").Length > 60 Then
                ' Cut to 60 characters before it is bound, while the stock fDesc column holds 100.
                sl("proddesc") = sl("proddesc").Substring(0, 60)
            End If

            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fDesc", System.Data.SqlDbType.NText)).Value = sl("proddesc")

            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fQty", System.Data.SqlDbType.SmallInt)).Value = Convert.ToInt16(sl("qty"))
            scCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("fProdType", System.Data.SqlDbType.NText)).Value = sl("prodtype")

            scCmd.ExecuteNonQuery()

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()

        End Try

    End Sub

    ''' <summary>
    ''' Copies each row's product code and serial into the shared currentRec and saves it once per
    ''' row. The Finally block sets currentRec to Nothing, so a new record must be assigned before
    ''' any later Write call.
    ''' </summary>
    Public Sub WriteProcessed()

        OpenConn()

        scCmd.CommandText = "select fProdCode, fSerialNo from temp"
        Try
            Dim dr As SqlServerCe.SqlCeDataReader

            dr = scCmd.ExecuteReader()

            Do While dr.Read
                currentRec.ProductID = dr("fProdCode")
                currentRec.SerialNo = dr("fSerialNo")
                currentRec.Save()
            Loop

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()
            ' Cleared even when reading fails, so no Write method can reuse the same record
            ' object.
            currentRec = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Saves one record per stock row. currentRec is reused for every row, so each Save sees only
    ''' the values set in that loop pass.
    ''' </summary>
    Public Sub WriteStock()

        OpenConn()

        scCmd.CommandText = "select * from temp"
        Try
            Dim dr As SqlServerCe.SqlCeDataReader

            dr = scCmd.ExecuteReader()

            Do While dr.Read
                currentRec.ProductID = dr("fProdCode")
                ' Quantity takes text; Convert.ToString turns a NULL fQty into an empty string.
                currentRec.Quantity = Convert.ToString(dr("fQty"))
                currentRec.pType = dr("fProdType")
                currentRec.Save()
            Loop

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()
            currentRec = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Sets every field from the row with Quantity "1", then lets the product type override it. A
    ''' type "C" row with fQty 5 saves Quantity "5", while a type "N" row with fQty 5 saves "1".
    ''' Type "P" saves an empty part number, and any other type keeps the defaults.
    ''' </summary>
    Public Sub WritePatData()

        OpenConn()

        scCmd.CommandText = "select * from temp"
        Try
            Dim dr As SqlServerCe.SqlCeDataReader

            dr = scCmd.ExecuteReader()

            Do While dr.Read
                currentRec.ProductID = dr("fProdCode")
                currentRec.SerialNo = dr("fSerialNo")
                currentRec.Quantity = "1"
                currentRec.LotNo = dr("flotno")
                currentRec.pType = dr("fProdType")
                currentRec.PartNo = dr("fPartNo")
                currentRec.mStocktype = dr("fStockType")

                ' "N" and "B" rows reassign the lot already set above, so only quantity and part
                ' number actually differ by type.
                Select Case dr("fProdType")

                    Case "S", "C"
                        currentRec.Quantity = Convert.ToString(dr("fQty"))

                    Case "N", "B"
                        currentRec.LotNo = dr("fLotNo")

                    Case "T"
                        currentRec.LotNo = dr("fLotNo")
                        currentRec.Quantity = Convert.ToString(dr("fQty"))

                    Case "P"
                        currentRec.PartNo = ""

                End Select

                currentRec.Save()

            Loop

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()
            currentRec = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Copies each cart row's ids and quantity into currentRec, with the store id going into
    ''' StoreLoc1.
    ''' </summary>
    Public Sub WriteCartData()

        OpenConn()

        scCmd.CommandText = "select * from temp"
        Try
            Dim dr As SqlServerCe.SqlCeDataReader

            dr = scCmd.ExecuteReader()

            Do While dr.Read
                currentRec.mStaffid = dr("fStaffId")
                currentRec.mMaQSId = dr("fMaqsId")
                currentRec.Quantity = Convert.ToString(dr("fQty"))
                currentRec.StoreLoc1 = dr("fStoreid")
                currentRec.mSupplierListId = dr("fSupplierListId")
                currentRec.mStoreCatalogueId = dr("fStoreCatalogueId")
                currentRec.Save()

            Loop

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()
            currentRec = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Saves each stocktake row with product, serial, quantity, lot and type; then currentRec is
    ''' cleared like the other Write methods.
    ''' </summary>
    Public Sub WriteSTake()

        OpenConn()

        scCmd.CommandText = "select * from temp"
        Try
            Dim dr As SqlServerCe.SqlCeDataReader

            dr = scCmd.ExecuteReader()

            Do While dr.Read
                currentRec.ProductID = dr("fProdCode")
                currentRec.SerialNo = dr("fSerialNo")
                currentRec.Quantity = Convert.ToString(dr("fQty"))
                currentRec.LotNo = dr("fLotNo")
                currentRec.pType = dr("fProdType")
                currentRec.Save()
            Loop

        Catch ex As SqlServerCe.SqlCeException
            MessageBox.Show(ex.Message)

        Finally
            CloseConn()
            currentRec = Nothing

        End Try

    End Sub

End Module
