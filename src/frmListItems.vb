' Lists the rows of the temp table in the grid dbg1 and lets the user delete them one at a time.
' Init picks the column layout and must run before the form loads, because the Load handler calls
' FillList, which reads iTable. FillList and the remove handler each open and close the shared
' connection mcConn around their own work, and a removal refills the grid. When the table holds no
' rows, the form closes itself with OK.
Imports System.Data.SqlServerCe
Imports OpenNETCF.Windows.Forms
Public Class frmListItems
    ''' <summary>
    ''' 0 selects the serial-number layout; any other value adds part, lot and quantity columns
    ''' instead.
    ''' </summary>
    Dim iTable As Integer
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Utility.StartFullScreen(Me, lblDummy)
        lblDummy.Text = "Items Scanned"
    End Sub

    Public Sub Init(ByVal pTable As Integer)
        iTable = pTable
    End Sub

    Private Sub FillList()
        Dim tsProcessed As New DataGridTableStyle
        dim iMax as integer
        Dim tb As DataGridTextBoxColumn

        ' fID stays the first column because the remove handler reads column 0 as the row key.
        tb = New DataGridTextBoxColumn : tb.MappingName = "fID" : tb.HeaderText = "#" : tb.Width = 17
        tsProcessed.GridColumnStyles.Add(tb)
        tb = New DataGridTextBoxColumn : tb.MappingName = "fProdCode" : tb.HeaderText = "Item Code" : tb.Width = 62
        tsProcessed.GridColumnStyles.Add(tb)
        If iTable = 0 Then
            tb = New DataGridTextBoxColumn : tb.MappingName = "fSerialNo" : tb.HeaderText = "Serial No" : tb.Width = 77
            tsProcessed.GridColumnStyles.Add(tb)
        Else
            tb = New DataGridTextBoxColumn : tb.MappingName = "fPartNo" : tb.HeaderText = "Part No" : tb.Width = 62
            tsProcessed.GridColumnStyles.Add(tb)
            tb = New DataGridTextBoxColumn : tb.MappingName = "fLotNo" : tb.HeaderText = "Lot/Serial" : tb.Width = 77
            tsProcessed.GridColumnStyles.Add(tb)
            tb = New DataGridTextBoxColumn : tb.MappingName = "fQty" : tb.HeaderText = "Qty" : tb.Width = 20
            tsProcessed.GridColumnStyles.Add(tb)
        End If
        tb = New DataGridTextBoxColumn : tb.MappingName = "fDesc" : tb.HeaderText = "Description" : tb.Width = 250
        tsProcessed.GridColumnStyles.Add(tb)
        mcConn.Open()
        scCmd = mcConn.CreateCommand
        scCmd.CommandText = "select max(fID) as maxid from temp"
        ' On an empty table max returns NULL, so CInt throws and iMax falls back to 0.
        Try
            iMax = CInt(scCmd.ExecuteScalar)
        Catch
            iMax = 0
        End Try
        Try
            dsTemp = New DataSet("tmp")
            daTemp = New SqlCeDataAdapter("select * from temp", mcConn)
            daTemp.Fill(dsTemp, "temp")

            dbg1.TableStyles.Clear()
            dbg1.TableStyles.Add(tsProcessed)
            dbg1.DataSource = dsTemp.Tables(0)
	        ' The style's MappingName must match the bound table name, temp, or the grid ignores
	        ' the style and shows its default columns.
	        dbg1.TableStyles(0).MappingName = dsTemp.Tables(0).TableName
	
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            mcConn.Close()
        End Try
        ' After the last row is removed, the refill lands here and the dialog closes itself.
        If iMax = 0 Then
            DialogResult = DialogResult.OK
        End If
   End Sub
    Private Sub frmListItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillList()
    End Sub

    Private Sub cmdRemove_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdRemove.LinkClicked
        ' Column 0 holds fID, so this is the key of the highlighted row.
        Dim lID As Integer = dbg1.Item(dbg1.CurrentRowIndex, 0)

        mcConn.Open()
        scCmd = mcConn.CreateCommand
        scCmd.CommandText = "delete from temp where fID = ?"
        scCmd.Parameters.Clear()
        ' The ? placeholder is positional, so the single parameter's name only labels it.
        scCmd.Parameters.Add(New SqlCeParameter("fID", SqlDbType.Int)).Value = lID
        Try
            scCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            mcConn.Close()
        End Try
        FillList()
    End Sub

    Private Sub cmdClose_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdClose.LinkClicked
        DialogResult = DialogResult.OK
    End Sub

    Private Sub dbg1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dbg1.MouseUp
        ' The remove link is enabled once a row is tapped, so there is a current row to delete.
        cmdRemove.Enabled = True
        dbg1.Select(dbg1.CurrentRowIndex)
    End Sub
End Class
