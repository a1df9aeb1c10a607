' Holds the application's shared state and helpers: global form and data instances, record and
' transaction codes, a GS1 barcode parser, INI-backed settings and key/value string lists.
' PDSIniRecord reads the [Setup] section of PDS.INI from appdir into slSetup, which TheHost,
' ThePort and UsePreAlloc then query, so the paths from find_data_dir should be in place before
' PDSIni is built. Get_Value_For_GS1_AI calls Analyse repeatedly; each call strips one application
' identifier and its value from the front of the barcode until the wanted identifier appears.
' StringList is a NameValueCollection that loads from and prints to delimited key=value text, and
' StringListCollection stores copies of such lists.
Imports System.Windows.Forms
Imports System
Imports System.IO


Public Module General

    ''' <summary>
    ''' Callback type for a decoded scan; pda stores one through SetSendData and calls it with the
    ''' text of each good read.
    ''' </summary>
    Public Delegate Sub GotData(ByVal value As String)

    Public frmMainInstance As frmMain0
    Public frmSetupInstance As frmSetup

    ''' <summary>
    ''' find_data_dir replaces both defaults with fixed folders ending in a backslash; UsePreAlloc
    ''' appends a file name to dataDir directly.
    ''' </summary>
    Public dataDir As String = "\"
    Public appdir As String = "\"

    Public oDisplayInfo As New ListBox
    Public currentRec As BaseRecord

    Public operatorid As String
    Public sCommand As String

    ' this variable tells me which process is running.
    Public currentFunction As ProgramFunction
    Public debugMode As Boolean

    Public debugOpt As Integer

    Public usingFTP As Boolean
    ' for online checking
    Public onlineChecking As Boolean

    Public IsWINCE As Boolean
    Public IsWINCE5 As Boolean
    Public SipOn As Boolean
    ''' <summary>
    ''' Symbology source of the current scan, set by pda on each good read and cleared by
    ''' pda.StopRead; GS1CodeWasScanned tests it for EAN.
    ''' </summary>
    Public gBarCodeType As String

    Public Op_Inst As OpData
    Public Equip_Inst As EquipData
    Public Batch_Inst As BatchData
    Public Store_Inst As StoreData
    Public sldata_col As StringListCollection
    Public oPDA As pda
    ''' <summary>
    ''' Settings from the [Setup] section of PDS.INI; TheHost, ThePort and UsePreAlloc read it, so
    ''' it must be constructed before they are called.
    ''' </summary>
    Public PDSIni As PDSIniRecord
    Public iLastItemScanned As Short
    Public sLastDescScanned As String
    Public iPartNoInx As Short
    Public sProcedure As String
    Public gsLastGS1Barcode As String

    Public Const PROCESSRECORD As String = "A"
    Public Const ISSUEITEMRECORD As String = "B"
    Public Const PATIENTITEMRECORD As String = "C"
    Public Const STORERECORD As String = "D"
    Public Const USEDITEMRECORD As String = "E"
    Public Const CHECKRECORD As String = "F"
    Public Const CANCELPATIENTRECORD As String = "G"
    Public Const BATCHCHECKRECORD As String = "H"
    Public Const WASHRECORD As String = "J"
    Public Const WASHCHECKRECORD As String = "K"
    Public Const RESETSTOCKRECORD As String = "L"
    Public Const STOCKTAKERECORD As String = "M"
    Public Const PATIENTREPORT As String = "P"
    Public Const PURCHASEORDER As String = "O"
    Public Const PORECEIPT As String = "R"
    Public Const TCHECKITEMPROCESSING As String = "1001"
    Public Const TCHECKITEMSTATUS As String = "1002"
    Public Const TCHECKOPDETAILS As String = "1003"
    Public Const TGETPRODUCTDATA As String = "1005"
    Public Const TGETCONTROLPARAMS As String = "1006"
    Public Const TSTOREOWNSITEM As String = "1007"
    Public Const TSTOREOWNSBUYIN As String = "1008"
    Public Const TCHECKBATCHNO As String = "1009"
    Public Const TOKTOASSIGN As String = "1010"
    Public Const TGETEOC As String = "1011"
    Public Const TGETPATIENT As String = "1012"
    Public Const TCHECKITEMANDSERIALNO As String = "1013"
    Public Const TPATIENTFOUND As String = "1014"
    Public Const TPATIENTVALID As String = "1015"
    Public Const TGETPRODUCTFROMPARTNO As String = "1021"
    Public Const TGETPREFCARDDETAILS As String = "1023"
    Public Const TGET_ALL_DESCS_FOR_PARTNO As String = "1028"
    Public Const TGET_DESC_FOR_PROD As String = "1029"
    Public Const TGet_BO_QTY As String = "1030"
    Public Const TGET_PARTNO_FROM_GS1 As String = "1031"
    Public Const T_CHECK_ACTIVATION As String = "1040"
    Public Const TDBERROR As String = "99"

    Public Enum ProgramFunction
        SterilizingProcess
        SterilizingCheck
        SterilizingReceive
        StoreIssue
        StoreReceipt
        PatientItems
        CancelPatientItem
        WashingProcess
        StockTake
        WashCheck
        ShoppingCart
        POReceipt
    End Enum

    Public Enum TransferMode
        Upload
        Download
    End Enum

    ''' <summary>
    ''' True when the scan source name contains EAN. pda calls StartRead right after the scan
    ''' callback returns, and StartRead's StopRead clears gBarCodeType, so the answer only reflects
    ''' the current scan while that callback is running.
    ''' </summary>
    Public Function GS1CodeWasScanned() As Boolean
        Return Not (gBarCodeType.IndexOf("EAN") = -1)
    End Function

    ''' <summary>
    ''' Centres a layout built for a 240-pixel-wide screen. Panels at the top edge are stretched to
    ''' the usable width and every other control moves right by half the extra width; a 482-pixel
    ''' screen gives screenWidth 480 and a shift of (480 - 240) \ 2 = 120. Screens under 242 pixels
    ''' are left alone, and only the controls directly in the collection move, so their children
    ''' move with them.
    ''' </summary>
    Public Sub CheckSize(ByRef frm As System.Windows.Forms.Control.ControlCollection, ByVal w As Integer)
        Dim c As Control


        Dim screenWidth As Integer

        screenWidth = Screen.PrimaryScreen.Bounds.Width - 2
        If screenWidth >= 240 Then
            For Each c In frm
                If TypeOf (c) Is Panel And c.Top = 0 Then
                    Dim p As Panel
                    p = CType(c, Panel)
                    p.Width = screenWidth
                Else
                    c.Left = (c.Left + ((screenWidth - 240) \ 2))
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Both read the setup list; ThePort gives 0 when WS REMOTE PORT is absent, because
    ''' Convert.ToInt32 maps Nothing to zero, and throws on a non-numeric value.
    ''' </summary>
    Public Function TheHost() As String
        Return PDSIni.slSetup.Item("REMOTE HOST")
    End Function
    Public Function ThePort() As Integer
        Return Convert.ToInt32(PDSIni.slSetup.Item("WS REMOTE PORT"))
    End Function
    ''' <summary>
    ''' Creates the data folder if needed, points dataDir and appdir at fixed folders and reports
    ''' whether PDS.INI exists in the application folder.
    ''' </summary>
    Public Function find_data_dir(ByVal directory As String) As Boolean

        If Not System.IO.Directory.Exists("\diskonchip\maqs.net") Then System.IO.Directory.CreateDirectory("\diskonchip\maqs.net")
        dataDir = "\diskonchip\maqs.net\"
        appdir = "\application\maqs.net\"
        If File.Exists("\application\maqs.net\PDS.INI") Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Copies the front of s into val, stopping at the first GS or after iMax characters, whichever
    ''' comes first; s is not shortened here. With s = "AB" &amp; Chr(29) &amp; "CD" and iMax 20,
    ''' the limit becomes 5 and val is "AB"; Analyse then skips the separator.
    ''' </summary>
    Private Sub GetVarValue(ByRef s As String, ByRef val As String, ByVal iMax As Integer)
        '// retrieve variable length value - max iMax characters long.
        '// if we read upto iMax characters without finding a GS character,
        '// then field contains exactly iMax characters
        Dim cEdi As Char
        Dim i, j As Integer
        If iMax > (s.Length) Then
            j = s.Length
        Else
            j = iMax
        End If
        val = ""
        For i = 0 To j - 1 Step 1
            cEdi = s.Chars(i)
            '// is this next character a GS charater ?
            If cEdi = Chr(29) Then Exit For
            '// no,Then add it to the string
            val = val & s(i)
        Next i
    End Sub
    ''' <summary>
    ''' Removes the first application identifier and its value from the front of s. It tries a
    ''' 2-character identifier, then 3 characters (23x and the 240 to 421 codes), then 4 characters
    ''' (the 310 to 369 ranges and 8xxx codes), moving on while val is empty, so AI ends up 2, 3 or
    ''' 4 characters long. On success s is advanced past identifier, value and one GS; when nothing
    ''' matches s is cut to one character.
    ''' </summary>
    Private Sub Analyse(ByRef s As String, ByRef AI As String, ByRef val As String)
        Dim i As Integer
        Dim str As String
        Dim x As Exception
        '// get next AI
        AI = s.Substring(0, 2)
        val = ""
        Try
            Select Case AI
                Case "00"
                    ' For "01" followed by 14 digits and then "10" and a lot text, val takes the
                    ' 14 digits and s is advanced 2 + 14 characters, so the next call starts at
                    ' "10".
                    val = s.Substring(2, 18)
                    '// SSCC
                Case "01"
                    val = s.Substring(2, 14)
                    '// Trade Unit Code
                Case "02"
                    val = s.Substring(2, 14)
                    '// Contained Trade Unit Code
                Case "10"
                    str = s.Substring(2)
                    GetVarValue(str, val, 20)
                    '// Batch Number
                Case "11"
                    val = s.Substring(2, 6)
                    '// Packing date YYMMDD
                Case "13"
                    val = s.Substring(2, 6)
                    '// Packing date YYMMDD
                Case "15"
                    val = s.Substring(2, 6)
                    '// Best before date YYMMDD
                Case "17"
                    val = s.Substring(2, 6)
                    '// Expiry date YYMMDD
                Case "20"
                    val = s.Substring(2, 2)
                    '// Variant 
                Case "21"
                    '// Format is 20 digit alpha numeric
                    '// Can be less than 20 digits - if field is terminated
                    '// by a GS(chr(29) character
                    str = s.Substring(2)
                    GetVarValue(str, val, 20)
                    '// Serial Number
                Case "22"
                    '// format is 29 character alphanumeric 
                    '// can be padded with spaces
                    str = s.Substring(2)
                    GetVarValue(str, val, 29)
                    '// cpv volume in Litres
                Case "30"
                    str = s.Substring(2)
                    GetVarValue(str, val, 10)
                    '// # of cpv units
                Case "37"
                    str = s.Substring(2)
                    GetVarValue(str, val, 8)
                    '// Reserved for special vertical applications
                Case "90", "91", "92", "93", "94", "95", "96", "97", "98", "99"
                    str = s.Substring(2)
                    GetVarValue(str, val, 30)
                Case Else
                    val = ""
            End Select
            If val = "" Then
                '// Assume AI is longer than 2 characters
                AI = s.Substring(0, 3)
                '// Get AI's that are strings
                If AI.Substring(0, 2) = "23" Then
                    str = s.Substring(3)
                    GetVarValue(str, val, 19)
                    '// Length Code
                End If
                '// get Length Code
                Select Case AI
                    Case "240"
                        str = s.Substring(3)
                        GetVarValue(str, val, 30)
                        '// assembly variant (alphanumeric)
                    Case "250"
                        str = s.Substring(3)
                        GetVarValue(str, val, 30)
                        '// assembly Serial No 
                    Case "400"
                        str = s.Substring(3)
                        GetVarValue(str, val, 29)
                        '// purchase order number
                    Case "410"
                        val = s.Substring(3, 13)
                        '// global locn #- consign to
                    Case "411"
                        val = s.Substring(3, 13)
                        '// global locn #- bill to
                    Case "412"
                        val = s.Substring(3, 13)
                        '// global locn #- purchased from
                    Case "420"
                        str = s.Substring(3)
                        GetVarValue(str, val, 9)
                        '// US zip code 
                    Case "421"
                        str = s.Substring(3)
                        GetVarValue(str, val, 12)
                        '// int zipcode
                    Case Else
                        ' keeps the value of a 23n AI read above
                        If AI.Substring(0, 2) <> "23" Then val = ""
                End Select
            End If
            ' The first three characters are parsed as a number so the 310 to 369 ranges, whose
            ' fourth character varies, match without listing each code; a non-numeric prefix gives
            ' 0 and falls through to the 8xxx codes. "3103" followed by six digits yields AI
            ' "3103" and a 6-character val.
            If val = "" Then
                AI = s.Substring(0, 4)
                ' // following AI's are only 3 digits long
                Try
                    i = Convert.ToInt16(AI.Substring(0, 3))
                Catch x
                    i = 0
                End Try
                If i >= 310 AndAlso i <= 316 Then
                    val = s.Substring(4, 6)
                    '// number with implied decimal point
                ElseIf i >= 320 AndAlso i <= 336 Then
                    val = s.Substring(4, 6)
                    '// number with implied decimal point
                ElseIf i >= 340 AndAlso i <= 356 Then
                    val = s.Substring(4, 6)
                    '// number with implied decimal point
                ElseIf i >= 360 AndAlso i <= 369 Then
                    val = s.Substring(4, 6)
                    '// number with implied decimal point
                Else
                    val = ""
                End If
                '/// analysis 3
                If val = "" Then
                    Select Case AI
                        Case "8001"
                            '// rolls of products
                            val = s.Substring(4, 14)
                        Case "8002"
                            str = s.Substring(4)
                            GetVarValue(str, val, 20)
                            '// Electronic serial# of mobile telephone
                        Case "8003"
                            str = s.Substring(4)
                            GetVarValue(str, val, 30)
                            '// global returnable asset id and serial no
                        Case "8004"
                            str = s.Substring(4)
                            GetVarValue(str, val, 30)
                            '// global indirect product id
                        Case "8005"
                            '// price per measured unit
                            val = s.Substring(4, 6)
                        Case "8100"
                            val = s.Substring(4, 6)
                            '// extended patient coupon code NSC+encoding format
                        Case "8101"
                            val = s.Substring(4, 10)
                            '// extended patient coupon code NSC+encoding format
                        Case "8102"
                            val = s.Substring(4, 2)
                            '// store coupon code in NSC
                        Case Else
                            val = ""
                    End Select
                End If
            End If
        Catch x
            ' A Substring running past the end of a short barcode lands here, leaving val empty so
            ' s is handled as unrecognised below.
            val = ""
        End Try
        Try
            If val <> "" Then
                ' AI.Length + val.Length skips exactly what was read; a variable value ended by GS
                ' leaves that GS first, which the next check drops.
                s = s.Substring(AI.Length + val.Length)
                If s.Length > 0 Then
                    If s.Chars(0) = Chr(29) Then s = s.Substring(1)
                End If
            Else
                ' Leaving one character makes the caller's Length > 3 test fail, so an
                ' unrecognised identifier ends parsing rather than repeating; with fewer than two
                ' characters this throws and s becomes empty.
                s = s.Substring(1, 1)
            End If
        Catch x
            val = ""
            s = ""
        End Try
    End Sub
    ''' <summary>
    ''' Calls Analyse until it reports pAI or three characters or fewer remain, so pAI must have the
    ''' length Analyse assigns, such as "10" or "3103". Parsing stops at the first match; a field
    ''' lying in the last three characters is never reached. Without a match the literal "NOT FOUND"
    ''' is returned.
    ''' </summary>
    Public Function Get_Value_For_GS1_AI(ByVal pAI As String, ByVal pBarcode As String) As String
        Dim val, tbarcode, ai As String

        ai = ""
        val = ""
        tbarcode = Trim(pBarcode)
        While Not ai = pAI And tbarcode.Length > 3
            Analyse(tbarcode, ai, val)
        End While
        If ai = pAI Then
            Get_Value_For_GS1_AI = val
        Else
            Get_Value_For_GS1_AI = "NOT FOUND"
        End If

    End Function

    ''' <summary>
    ''' Finds the configured SITE in sites.txt, whose lines hold the site name in their first 20
    ''' characters and a flag at index 70, and returns True only when that flag is "Y". If the file
    ''' is missing, ends before a match, or has a line under 20 characters, the exception is
    ''' swallowed and the function returns False.
    ''' </summary>
    Public Function UsePreAlloc() As Boolean
        Dim inputstream As StreamReader = Nothing
        Try

            Dim theSiteFile As String
            inputstream = New StreamReader(dataDir & "sites.txt")
            Dim s As String

            Do
                theSiteFile = inputstream.ReadLine()
            Loop Until PDSIni.slSetup("SITE") = theSiteFile.Substring(0, 20).Trim

            ' Always true once the loop exits normally; a matching line shorter than 71 characters
            ' throws on the flag read and returns False.
            If PDSIni.slSetup("SITE") = theSiteFile.Substring(0, 20).Trim Then
                Try
                    s = (theSiteFile.Substring(70, 1))
                    Return (s = "Y")

                Catch

                    Return False
                End Try
            Else

                Return False
            End If
        Catch
        Finally
            If inputstream IsNot Nothing Then inputstream.Close()
        End Try
    End Function

    Public Function say(ByVal s As String) As Integer
        say = oDisplayInfo.Items.Add(s)
    End Function
    ''' <summary>
    ''' True when ser equals the serialno entry of any stored record; an empty serial or no
    ''' collection yet gives False. Every record is checked even after a match.
    ''' </summary>
    Public Function SerialAlreadyScanned(ByVal ser As String) As Boolean
        Dim sl As StringList
        SerialAlreadyScanned = False
        If sldata_col Is Nothing Then Return False
        If Len(ser) > 0 Then
            For Each sl In sldata_col
                If sl.Item("serialno") = ser Then SerialAlreadyScanned = True
            Next
        End If
    End Function

    Public Enum MsgType
        mtError
        mtConfirm
        mtWarning
    End Enum

    ''' <summary>
    ''' Construction loads PDS.INI into slSetup before creating the network object; NWisConnected
    ''' reads a shared Connected property rather than the net field.
    ''' </summary>
    Public Class PDSIniRecord
        Public slSetup As StringList
        Private net As Atomic.CF.Network
        Public Sub New()
            slSetup = New StringList
            GetIniValues()
            net = New Atomic.CF.Network(True, 5)
        End Sub

        Public Function NWisConnected() As Boolean
            Return Atomic.CF.Network.Connected
        End Function
        ''' <summary>
        ''' Runs Finalize directly, then tells the garbage collector not to run it again for this
        ''' object.
        ''' </summary>
        Public Sub dispose()
            finalize()
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Lines are skipped up to an exact "[Setup]" line, then every later line with "=" is split
        ''' at its first "=", so values may contain "=" and lines of later sections are read too.
        ''' Lines without "=" are ignored and a repeated key becomes a comma-joined value through
        ''' NameValueCollection.Add. No [Setup] line, or an IOException such as a missing file,
        ''' leaves slSetup empty.
        ''' </summary>
        Public Sub GetIniValues()
            Dim s As String
            Try
                slSetup.Clear()
                Dim pos As Integer
                Dim key As String
                Dim Foundsetup As Boolean
                Dim iStream As StreamReader
                ' True lets the reader detect the encoding from a byte order mark.
                iStream = New StreamReader(appdir & "\PDS.INI", True)
                '//read in setup variables
                Foundsetup = False
                While Not Foundsetup
                    s = iStream.ReadLine()
                    If s Is Nothing Then Exit While
                    If s = "[Setup]" Then Foundsetup = True
                End While
                If Foundsetup Then
                    s = iStream.ReadLine()
                    While Not s Is Nothing
                        pos = s.IndexOf("=")
                        If pos > -1 Then
                            key = s.Substring(0, pos)
                            slSetup.add(key, s.Substring(pos + 1, s.Length - (pos + 1)))
                        End If
                        s = iStream.ReadLine()
                    End While
                End If

                iStream.Close()
            Catch e As IOException
                MsgBox("Could not read INI file.", MsgBoxStyle.Exclamation)
            End Try
        End Sub
        ''' <summary>
        ''' Rewrites PDS.INI as a single [Setup] section holding slSetup in its current order, then
        ''' reloads it so memory matches the file. Deleting first means append mode starts an empty
        ''' file; deleting a missing file does not throw.
        ''' </summary>
        Public Sub SaveIniValues()
            Dim idx As Integer = 0
            System.IO.File.Delete(appdir & "\PDS.INI")
            Try
                Dim outf As StreamWriter
                outf = New StreamWriter(appdir & "\PDS.INI", True)
                '// save setup section
                outf.WriteLine("[Setup]")
                For idx = 0 To slSetup.Count - 1
                    outf.WriteLine(slSetup.getkey(idx) & "=" & slSetup.Get(idx))
                Next idx

                outf.Flush()
                outf.Close()
                GetIniValues() 'reread into memory
            Catch e As IOException
                MsgBox("Could not write to INI file.", MsgBoxStyle.Exclamation)
            End Try
        End Sub

    End Class
End Module

Public Class StringList
    Inherits System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Merges key=value pairs separated by delimiter into the list, replacing existing keys. The
    ''' appended delimiter lets the last pair be handled like the others: "a=1|b=2" with "|" yields
    ''' "a=1", then "b=2", then an empty remainder. Line breaks are removed and each pair is split
    ''' at its first "=", so every pair, including one from an empty sVal, must contain "=" or
    ''' Substring throws.
    ''' </summary>
    Public Sub LoadFromStringAdd(ByVal sVal As String, ByVal delimiter As String)
        Dim delimLen As Integer = delimiter.Length
        Dim pos, eqPos As Integer
        Dim pair, key, value As String
        Dim rest As String = sVal & delimiter
        While rest.Length > 0
            pos = rest.IndexOf(delimiter)
            pair = rest.Substring(0, pos)
            pair = Replace(pair, vbCrLf, "")
            eqPos = pair.IndexOf("=")
            key = pair.Substring(0, eqPos)
            value = pair.Substring(eqPos + 1)
            ' Removing first keeps one value per key; Add alone would join values with commas.
            Remove(key)
            Add(key, value)
            rest = rest.Substring(pos + delimLen)
        End While
    End Sub

    ''' <summary>
    ''' Clears the existing entries first, so only the parsed pairs remain.
    ''' </summary>
    Public Sub LoadFromString(ByVal sVal As String, ByVal delimiter As String)
        Clear()
        LoadFromStringAdd(sVal, delimiter)
    End Sub

    ''' <summary>
    ''' Removing before setting re-adds the key at the end of the order instead of updating it in
    ''' place; AddAtFront relies on this.
    ''' </summary>
    Public Overrides Sub [Set](ByVal name As String, ByVal value As String)
        Remove(name)
        MyBase.Set(name, value)
    End Sub

    ''' <summary>
    ''' Joins "key=value" pairs with "|" and none after the last, the form LoadFromString reads back
    ''' with "|"; an empty list gives "".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim i As Integer
        Dim s As String = ""
        For i = 0 To Count - 1
            s = s & GetKey(i) & "=" & Me.Item(i)
            If i < Count - 1 Then
                s &= "|"
            End If
        Next
        Return s
    End Function

    ''' <summary>
    ''' Moves key s to the front with value v: other entries are copied aside without s, the list is
    ''' cleared, s is set, and the copies are appended. {a=1, b=2} with AddAtFront("b", "9") becomes
    ''' {b=9, a=1}.
    ''' </summary>
    Public Sub AddAtFront(ByVal s As String, ByVal v As String)
        Dim temp As New StringList
        temp.Add(Me)
        temp.Remove(s)
        Clear()
        Me.Set(s, v)
        Add(temp)
        temp = Nothing
    End Sub
End Class

''' <summary>
''' Add stores a copy, so later changes to the caller's StringList do not alter the stored record.
''' </summary>
Public Class StringListCollection
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal aSlData As StringList) As Integer
        Dim copy As New StringList
        copy.Add(aSlData)
        Return List.Add(copy)
    End Function

    ''' <summary>
    ''' An out-of-range index shows a message and leaves the list unchanged instead of throwing.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        If index > Count - 1 Or index < 0 Then
            MessageBox.Show("Index not valid!")
        Else
            List.RemoveAt(index)
        End If
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As StringList
        Get
            Return CType(List(index), StringList)
        End Get
    End Property
End Class
