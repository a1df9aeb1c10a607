' Gathers helpers for a Windows CE program: native window calls for full screen, the taskbar and
' the soft input panel; INI file reading and writing; binary search over sorted fixed-width text
' files; and parsing of HIBCC barcodes. The barcode parsers share module-level fields.
' ItemCodeFromHibcc and BLSFromHibcc reset those fields, split the code at "/", and then
' ParseSecondary and ParseDate fill in expiry, lot and quantity, so the fields describe the last
' barcode parsed. Lookups such as EquipmentOK, GetStocktakeID and GetIPAddress build keys with
' PadIt and call BinFind, which reports a miss as the string "NOT FOUND". StartFullScreen and
' StopFullScreen share bStopping.
Imports System.Runtime.InteropServices 'for hwnd stuff
Imports OpenNETCF.Threading
Imports System.Threading 'sleep
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports OpenNETCF.Win32 'for GetHostName
Imports Symbol.Barcode

Module Utility

#Region " Parse and Clean Barcodes"

    ''' <summary>
    ''' Set by StopFullScreen and never cleared in this module; once it is True, StartFullScreen
    ''' skips its Windows CE window moves.
    ''' </summary>
    Private bStopping As Boolean 'to prevent top menu from showing after unload
    ''' <summary>
    ''' sPrimary and sSecondary hold the two halves of a HIBCC code after its first character is
    ''' dropped and the rest is split at "/". They and the fields below are written by the parse
    ''' methods here and blanked at the start of each ItemCodeFromHibcc or BLSFromHibcc call on
    ''' input of 10 or more characters.
    ''' </summary>
    Private sPrimary As String
    Private sSecondary As String
    Private sLIC As String 'first 4 codes
    Private sPCN As String
    Private sUOM As String
    Private sExpDate As String
    Private sBLS As String 'batch/lot/serial no.
    Private sExpHH As String '(hh is hour of expiration date)
    Private sQTY As String
    ''' <summary>
    ''' Result of IndexOf("/"): -1 when there is no slash; a slash in position 0 is also treated as
    ''' no divider.
    ''' </summary>
    Private iInx As Integer 'index of divider
    Private ccChar As Char 'single character
    ''' <summary>
    ''' True when both halves were present. The parsers then drop one trailing character from each
    ''' segment; otherwise they drop two.
    ''' </summary>
    Private bCombined As Boolean 'for Code 128
    ''' <summary>
    ''' Set by ParseSecondary from sSecondary and used for its substring lengths.
    ''' </summary>
    Private iLS As Integer 'length of secondary code
    ''' <summary>
    ''' Set by ParseDate to the first character of its input, which selects the date format.
    ''' </summary>
    Private s1 As String 'first digit of LOT

#End Region

#Region " Misc Functions"

    ''' <summary>
    ''' Values for SHFullScreen's state argument; StartFullScreen passes HideStartIcon and
    ''' StopFullScreen passes ShowStartIcon.
    ''' </summary>
    Public Enum FullScreenFlags As Integer
        SwHide = 0 'Hidden window
        ShowTaskbar = 1
        HideTaskbar = 2
        ShowSipButton = 4
        HideSipButton = 8
        SwRestore = 9 'Shown (no flags) on restore for Task Manager
        ShowStartIcon = 16
        HideStartIcon = 32
    End Enum

    ''' <summary>
    ''' GetHWnd uses GetCapture and SetCapture to obtain a control's native window handle.
    ''' </summary>
    Private Declare Function GetCapture Lib "coredll.dll" () As IntPtr
    Private Declare Function SetCapture Lib "coredll.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function SHFullScreen Lib "aygshell.dll" (ByVal hwnd As IntPtr, _
        ByVal state As Integer) As Boolean
    Private Declare Function FindWindowW Lib "coredll.dll" (ByVal lpClass As String, _
        ByVal lpWindow As String) As IntPtr
    Private Declare Function MoveWindow Lib "coredll.dll" (ByVal hwnd As IntPtr, _
        ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, _
        ByVal l As Integer, ByVal repaint As Integer) As IntPtr

    ''' <summary>
    ''' ShowSip and HideSip pass 1 and 0 and keep SipOn in step with the panel.
    ''' </summary>
    Public Declare Function SipShowIM Lib "coredll.dll" (ByVal IPStatus As Int32) As Int32
    Private Declare Function GetSystemMetrics Lib "Coredll" (ByVal nIndex As Integer) As Integer
    Private Declare Function SetForegroundWindow Lib "Coredll" (ByVal hwnd As Integer) As Boolean

    Public Function ToDateTime(ByVal theDate As String) As DateTime
        'This function converts a 5-digit Julian date YYddd to a .NET datetime value.
        'ddd is day of the year. Code not tested with leap years.
        '
        Dim yy As Integer = CInt("20" & theDate.Substring(0, 2))
        Dim startDate As New DateTime(yy, 1, 1)
        Dim ddd As Integer = CInt(theDate.Substring(2, 3))
        ' ddd counts from 1, so one day is subtracted: "24032" gives 1 January 2024 plus 31 days,
        ' which is 1 February 2024. The century is fixed at 20, and non-digit text makes CInt
        ' throw.
        Return startDate.AddDays(ddd - 1)
    End Function

    ''' <summary>
    ''' Shows the text, prefixed with "DBUG: ", only when debugMode is on.
    ''' </summary>
    Public Sub dbsay(ByVal s As String)
        If debugMode Then
            ShowMsg("DBUG: " & s, MsgType.mtError)
        End If
    End Sub

    Public Sub ShowSip()
        SipShowIM(1)
        SipOn = True
    End Sub

    Public Sub HideSip()
        SipShowIM(0)
        SipOn = False
    End Sub

    Public Function IsAddrIP(ByVal s As String) As Boolean
        Dim iLen As Integer
        iLen = InStr(s, ".")
        If iLen = 0 Then Return False
        Dim arr As String() = s.Split(New [Char]() {"."c})
        If IsNumeric(arr(0)) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Keeps only ASCII letters, digits, hyphen and slash: "+A12 3/4*" becomes "A123/4".
    ''' </summary>
    Public Function fnCleanCode(ByVal pData As String) As String
        Return Regex.Replace(pData, "[^A-Za-z0-9\-/]", "")
    End Function

    Public Function Quoted(ByVal s As String) As String
        Return ("'" + s + "'")
    End Function

    ''' <summary>
    ''' Saves the current capture window and makes the control capture the mouse, so that GetCapture
    ''' returns the control's handle. It then releases capture and restores the previous holder, so
    ''' the caller's capture state is left as it was.
    ''' </summary>
    Public Function GetHWnd(ByVal c As Control) As IntPtr
        Dim hWnd As IntPtr
        Dim prev As IntPtr
        prev = GetCapture()
        c.Capture = True
        hWnd = GetCapture()
        c.Capture = False
        SetCapture(prev)
        Return hWnd
    End Function

    ''' <summary>
    ''' The taskbar height is the screen height minus the working area height. With a 320-pixel
    ''' screen and a 294-pixel working area the bar is 26 pixels high and is moved to y=320, just
    ''' below the visible screen.
    ''' </summary>
    Public Sub HideTaskbar()
        Dim hTaskBar As IntPtr
        Dim iWORKAREAX As Integer
        hTaskBar = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow("HHTaskBar", Nothing))
        iWORKAREAX = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        MoveWindow(hTaskBar, 0, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, iWORKAREAX, 1)
    End Sub

    ''' <summary>
    ''' Reverses HideTaskbar: with the same 320/294 figures the bar goes back to y=294.
    ''' </summary>
    Public Sub ShowTaskBar()
        Dim hTaskBar As IntPtr
        Dim iWORKAREAX As Integer
        hTaskBar = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow("HHTaskBar", Nothing))
        iWORKAREAX = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        MoveWindow(hTaskBar, 0, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - iWORKAREAX, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, iWORKAREAX, 1)
    End Sub

    ''' <summary>
    ''' Removes the form's menu and copies lblDummy's text into L on every platform. On Windows CE
    ''' the form is found by its caption, so frm.Text must match its window title. On other
    ''' platforms the form is made borderless and maximized instead.
    ''' </summary>
    Public Sub StartFullScreen(ByVal frm As Form, ByRef L As Label)
        Dim hMainForm As IntPtr
        Dim hTaskBar As IntPtr
        Dim iWORKAREAX As Integer

        frm.Menu = Nothing
        L.Text = frmMainInstance.lblDummy.Text
        If IsWINCE Then
            ' After StopFullScreen has run, this exits early, but the menu removal and label
            ' update above have already taken effect.
            If bStopping Then Exit Sub
            frm.WindowState = FormWindowState.Normal
            hMainForm = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow(Nothing, frm.Text))
            SHFullScreen(hMainForm, FullScreenFlags.HideStartIcon)
            iWORKAREAX = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            ' The form is moved up by the taskbar height and grown by the same amount. With a
            ' 26-pixel bar on a 320-pixel screen it is placed at y=-26 with height 346.
            MoveWindow(hMainForm, 0, -iWORKAREAX, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height + iWORKAREAX, 1)
            hTaskBar = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow("HHTaskBar", Nothing))
            ' The taskbar is then pushed off the bottom of the screen, as HideTaskbar does.
            MoveWindow(hTaskBar, 0, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, iWORKAREAX, 1)
        Else
            frm.ControlBox = False
            frm.FormBorderStyle = FormBorderStyle.None
            frm.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Sets bStopping before anything else so that later StartFullScreen calls leave the window
    ''' alone. On platforms other than Windows CE the flag is the only effect.
    ''' </summary>
    Public Sub StopFullScreen(ByVal frm As Form)
        Dim hMainForm As IntPtr
        Dim hTaskBar As IntPtr
        Dim iWORKAREAX As Integer
        bStopping = True
        If IsWINCE Then
            hMainForm = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow(Nothing, frm.Text))
            SHFullScreen(hMainForm, FullScreenFlags.ShowStartIcon)
            iWORKAREAX = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
            ' Puts the form back below the taskbar area, at y equal to the bar height, with the
            ' full screen height, and restores the bar to its normal position.
            MoveWindow(hMainForm, 0, iWORKAREAX, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height, 1)
            hTaskBar = New IntPtr(OpenNETCF.Win32.Win32Window.FindWindow("HHTaskBar", Nothing))
            MoveWindow(hTaskBar, 0, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - iWORKAREAX, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, iWORKAREAX, 1)
        End If
    End Sub

    ''' <summary>
    ''' handy for debugging without disturbing other info
    ''' </summary>
    Public Sub dbug(ByVal msg As String, ByVal iOpt As Integer)

        Dim sr As StreamWriter

        If Not debugMode Then Exit Sub 'skip if not in debug mode
        'iOpt = 3 for a message every time; = debugOpt for data file
        If iOpt = 3 Then
            ShowMsg(msg, MsgType.mtError)
        ElseIf iOpt = debugOpt Then
            ' Opens debug.txt in dataDir in append mode for each message and closes it straight
            ' away, so lines build up across runs. An iOpt other than 3 or debugOpt writes
            ' nothing.
            sr = New StreamWriter(dataDir & "debug.txt", True)
            sr.WriteLine(msg)
            sr.Close()
        End If
    End Sub

    ''' <summary>
    ''' Right-pads with spaces up to iLen; longer strings are returned whole, not cut. For example,
    ''' PadIt("AB", 4) gives "AB  ".
    ''' </summary>
    Public Function PadIt(ByVal s As String, ByVal iLen As Integer) As String
        Dim sTemp As String
        sTemp = s
        While sTemp.Length < iLen
            sTemp = sTemp & " "
        End While
        Return sTemp
    End Function

    ''' <summary>
    ''' Polls the first address of this host up to five times, waiting 2 seconds after each loopback
    ''' result, so a failure takes about 10 seconds. Success means the first address is anything
    ''' other than 127.0.0.1. A message box is shown on failure.
    ''' </summary>
    Public Function ConnectedToLAN()
        Cursor.Current = Cursors.WaitCursor

        Dim count As Integer
        Dim success As Boolean
        Dim hostName As String
        Dim addrs As String

        hostName = Dns.GetHostName()
        count = 0

        success = False
        While count < 5 And Not success
            addrs = Dns.GetHostEntry(hostName).AddressList(0).ToString()
            If addrs = IPAddress.Parse("127.0.0.1").ToString Then
                count += 1
                Threading.Thread.Sleep(2000)
            Else
                success = True
            End If
        End While

        If Not (success) Then
            MsgBox("Cannot connect to the wireless network")
        End If
        Cursor.Current = Cursors.Default
        Return (success)
    End Function

    Public Function DoingOnlineChecking() As Boolean
        Dim bOnlineChecking As Boolean
        ' Online checking is on whenever the DBConnstr setup entry is not blank.
        If Trim(PDSIni.slSetup.Item("DBConnstr")) <> "" Then
            bOnlineChecking = True
        Else
            bOnlineChecking = False
        End If
        Return bOnlineChecking
    End Function

    Public Function EquipmentOK(ByVal sComboID As String) As Boolean
        Dim bEOK As Boolean
        Dim sKey As String
        Dim sData As String
        ' The key is the combo ID padded to 10 characters followed by the cycle ID padded to 2.
        ' BinFind trims the outer spaces, so "AB" with cycle "1" searches for "AB" plus eight
        ' spaces plus "1". Records are 14 bytes long.
        sKey = PadIt(sComboID, 10) & PadIt(Equip_Inst.CycleID, 2)
        sData = BinFind(dataDir + "stercomb.txt", sKey, 12, 14)
        If sData = "NOT FOUND" Then
            bEOK = False
        Else
            bEOK = True
        End If
        Return bEOK
    End Function

    ''' <summary>
    ''' Looks up the store ID in stockid.txt using a 20-character key and 32-byte records. On a
    ''' match it returns the trimmed 10 characters that follow the key; otherwise it passes "NOT
    ''' FOUND" through.
    ''' </summary>
    Public Function GetStocktakeID(ByVal storeid As String) As String
        Dim sStocktakeKey As String
        Dim sStocktakeData As String
        Dim sStocktakeID As String
        sStocktakeKey = PadIt(storeid, 20)
        sStocktakeData = BinFind(dataDir + "stockid.txt", sStocktakeKey, 20, 32)
        If sStocktakeData = "NOT FOUND" Then
            sStocktakeID = "NOT FOUND"
        Else
            sStocktakeID = Trim(sStocktakeData.Substring(20, 10))
        End If
        Return (sStocktakeID)
    End Function

    ''' <summary>
    ''' Looks up the PC name in hosts.txt using a 50-character key and 67-byte records. On a match
    ''' it returns the trimmed 15 characters after the key; otherwise it returns "NOT FOUND".
    ''' </summary>
    Public Function GetIPAddress(ByVal sPCName As String) As String
        Dim sHostKey As String
        Dim sHostData As String
        Dim sIPAddress As String
        sHostKey = PadIt(sPCName, 50)
        sHostData = BinFind(dataDir + "hosts.txt", sHostKey, 50, 67)
        If sHostData = "NOT FOUND" Then
            sIPAddress = "NOT FOUND"
        Else
            sIPAddress = Trim(sHostData.Substring(50, 15))
        End If
        Return (sIPAddress)

    End Function

#End Region

#Region "Check Item"

    ''' <summary>
    ''' verify serial number is from this item number
    ''' </summary>
    Public Sub CheckItemAndSerialNo(ByRef slData As StringList)

        ' Without a configured connection string nothing is checked and slData is left as it was.
        If DoingOnlineChecking() Then
            sqlCheckItemSerial(slData)
        End If

    End Sub

#End Region

#Region " IniFile Functions"

    ''' <summary>
    ''' Returns null string if error
    ''' </summary>
    Public Function GetINISetting(ByVal IniFileName As String, ByVal Section As String, _
            ByVal SettingName As String) As String

        Dim Sr As StreamReader = Nothing
        Dim sLine As String = ""
        Dim iEa As Integer
        Dim sKey As String
        Dim bDone As Boolean
        Dim bSet As Boolean
        ' Returns "" when the file, the section or the key is missing, and also after the
        ' IOException message. The section line must equal "[Section]" exactly. The key is the
        ' text before the first "=", uppercased but not trimmed, so callers must pass SettingName
        ' in upper case. The value is everything after the first "=", untrimmed. The key search
        ' runs on to the end of the file and does not stop at the next section header.
        GetINISetting = ""
        Try
            ' The file is read relative to appdir, and the reader detects the encoding from any
            ' byte order mark.
            Sr = New StreamReader(appdir & "\" & IniFileName, True)
            bSet = False
            bDone = False
            While Not bSet 'look for correct section
                sLine = Sr.ReadLine()
                If sLine Is Nothing Then Exit While
                If sLine = ("[" & Section & "]") Then bSet = True
            End While
            If bSet Then
                While Not bDone 'find equal sign
                    sLine = Sr.ReadLine()
                    If sLine Is Nothing Then Exit While
                    iEa = sLine.IndexOf("=")
                    If iEa > -1 Then
                        sKey = sLine.Substring(0, iEa)
                        If sKey.ToUpper = SettingName Then
                            GetINISetting = sLine.Substring(iEa + 1, (sLine.Length - (iEa + 1)))
                            bDone = True
                        End If
                    End If
                End While
            End If
            Sr.Close()

        Catch ex As IOException
            MsgBox("Could not read INI file.", MsgBoxStyle.Exclamation)
        End Try
    End Function

    '<summary>
    'caller MUST specify section
    '</summary>
    Public Sub SetINISetting(ByVal IniFileName As String, ByVal Section As String,
        ByVal SettingName As String, ByVal Value As String)

        ' Loads every line into cLines, edits the list in memory, and then rewrites the whole
        ' file. A missing file raises FileNotFoundException, which is an IOException, so the
        ' message is shown and nothing is written.
        Dim Sr As StreamReader
        Dim sLine As String
        Dim iStart As Integer = 0
        Dim iEa As Integer = 0
        Dim bFound As Boolean
        Dim bSection As Boolean
        Dim cLines As New ArrayList
        Dim Sw As StreamWriter
        '
        Try
            Sr = New StreamReader(appdir & "\" & IniFileName, True)
            Do
                sLine = Sr.ReadLine()
                If sLine IsNot Nothing Then
                    cLines.Add(sLine)

                End If
            Loop Until sLine Is Nothing
            Sr.Close()

            ' ArrayList.IndexOf needs the header line to match "[Section]" exactly, including
            ' case.
            iStart = cLines.IndexOf("[" & Section & "]")
            If iStart > -1 Then
                bSection = True
                For iLoop As Integer = iStart + 1 To cLines.Count - 1
                    sLine = cLines(iLoop)
                    iEa = sLine.IndexOf("=")
                    ' Reaching the next section header ends the search, so only keys inside this
                    ' section are replaced.
                    If sLine.StartsWith("[") Then
                        bFound = False
                        Exit For
                    End If
                    If iEa > -1 Then
                        If sLine.Substring(0, iEa).ToUpper = SettingName Then
                            bFound = True
                            ' The line is rewritten as SettingName=Value using SettingName exactly
                            ' as passed.
                            cLines(iLoop) = SettingName & "=" & Value
                            Exit For
                        End If
                    End If
                Next
            Else
                bSection = False
            End If

            If bSection And Not bFound Then
                ' A new key is inserted directly after the section header rather than at the end
                ' of the section. For example, [Setup] followed by A=1 becomes [Setup], NEW=x,
                ' A=1.
                cLines.Insert(iStart + 1, SettingName & "=" & Value)
            End If

            ' A missing section is appended at the end of the file together with the setting.
            If Not bSection Then
                cLines.Add("[" & Section & "]")
                cLines.Add(SettingName & "=" & Value)
            End If

            ' The StreamWriter is opened without append, so the file is replaced by the contents
            ' of cLines.
            Sw = New StreamWriter(appdir & "\" & IniFileName)
            For Each sLine In cLines
                Sw.WriteLine(sLine)
            Next
            Sw.Flush()
            Sw.Close()

        Catch ex As IOException
            MsgBox("Could not write to INI file.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Removes only the first line in the section whose uppercased key equals SettingName. If the
    ''' section or key is absent, the file is rewritten unchanged. Key matching follows the same
    ''' rules as GetINISetting.
    ''' </summary>
    Public Sub RemoveINISetting(ByVal IniFileName As String, ByVal Section As String, _
            ByVal SettingName As String)


        Dim Sr As StreamReader
        Dim sLine As String
        Dim iStart As Integer = 0
        Dim iEa As Integer = 0
        Dim cLines As New ArrayList
        Dim Sw As StreamWriter

        Try
            Sr = New StreamReader(appdir & "\" & IniFileName, True)
            Do
                sLine = Sr.ReadLine()
                If sLine IsNot Nothing Then
                    cLines.Add(sLine)

                End If
            Loop Until sLine Is Nothing
            Sr.Close()

            iStart = cLines.IndexOf("[" & Section & "]")
            If iStart > -1 Then
                For iLoop As Integer = iStart + 1 To cLines.Count - 1
                    sLine = cLines(iLoop)
                    iEa = sLine.IndexOf("=")
                    If sLine.StartsWith("[") Then Exit For
                    If iEa > -1 Then
                        If sLine.Substring(0, iEa).ToUpper = SettingName Then
                            cLines.RemoveAt(iLoop)
                            Exit For
                        End If
                    End If
                Next
            End If

            Sw = New StreamWriter(appdir & "\" & IniFileName)
            For Each sLine In cLines
                Sw.WriteLine(sLine)
            Next
            Sw.Close()

        Catch ex As IOException
            MsgBox("Could not write to INI file.", MsgBoxStyle.Exclamation)
        End Try

    End Sub

#End Region

#Region "Sequential File Functions"

    ''' <summary>
    ''' Binary search over a file of fixed-length records, numbered from 1 and sorted by their first
    ''' KeyLen characters. LineLen must be the full byte length of a record, line ending included,
    ''' because record positions are found by multiplying. The whole matching record is returned,
    ''' key columns included.
    ''' </summary>
    Public Function BinFindA(ByVal FileName As String, ByVal Key As String, _
            ByVal KeyLen As Integer, ByVal LineLen As Integer) As String

        Dim lPos As Integer
        Dim fs As FileStream
        Dim lLB As Integer
        Dim lUB As Integer
        Dim TestKey As String
        Dim mByte() As Byte
        Dim sBuf As String

        ReDim mByte(LineLen - 1)
        Try
            fs = New FileStream(FileName, FileMode.Open)
            lLB = 1
            ' A 140-byte file with 14-byte records gives 10 records. CInt rounds a remainder to
            ' the nearest whole number, with halves going to the even number.
            lUB = CInt(fs.Length() / LineLen)
            Key = Trim(Key)
            TestKey = ""
            sBuf = ""
            While (lLB <= lUB) And (TestKey <> Key)
                ' CInt rounds halves to even: bounds 1 and 10 give 5.5, which becomes 6, and
                ' bounds 1 and 4 give 2.5, which becomes 2.
                lPos = CInt((lLB + lUB) / 2)
                ' Record 6 of 14-byte records starts at byte 70.
                fs.Seek((lPos - 1) * LineLen, SeekOrigin.Begin)
                fs.Read(mByte, 0, mByte.Length)
                sBuf = System.Text.Encoding.ASCII.GetString(mByte, 0, mByte.Length)
                ' The key columns are trimmed before comparison, and so is the search key, so
                ' padding in the key only matters between words.
                TestKey = sBuf.Substring(0, KeyLen).Trim
                ' Uses VB's string operators, so the file must be sorted in the order those
                ' operators use. Equal keys end the loop through its condition.
                If TestKey < Key Then
                    lLB = lPos + 1
                ElseIf TestKey > Key Then
                    lUB = lPos - 1
                End If
            End While

            fs.Close()
            If TestKey = Key Then
                BinFindA = sBuf
            Else
                BinFindA = "NOT FOUND"
            End If

        Catch ex As IOException
            ' An I/O failure, including a missing file, is reported to the caller only as "NOT
            ' FOUND".
            BinFindA = "NOT FOUND"
        End Try
    End Function

    ''' <summary>
    ''' Same search as BinFindA, but every comparison ignores case.
    ''' </summary>
    Public Function BinFindB(ByVal FileName As String, ByVal Key As String, _
            ByVal KeyLen As Integer, ByVal LineLen As Integer) As String

        Dim lPos As Integer
        Dim fs As FileStream
        Dim lLB As Integer
        Dim lUB As Integer
        Dim TestKey As String
        Dim mByte() As Byte
        Dim sBuf As String

        ReDim mByte(LineLen - 1)
        Try
            fs = New FileStream(FileName, FileMode.Open)
            lLB = 1
            lUB = CInt(fs.Length() / LineLen)
            Key = Trim(Key)
            TestKey = ""
            sBuf = ""
            'same search as BinFindA, but ignoring case
            While (lLB <= lUB) And Not (String.Compare(TestKey, Key, True) = 0)
                lPos = CInt((lLB + lUB) / 2)
                fs.Seek((lPos - 1) * LineLen, SeekOrigin.Begin)
                fs.Read(mByte, 0, mByte.Length)
                sBuf = System.Text.Encoding.ASCII.GetString(mByte, 0, mByte.Length)
                TestKey = sBuf.Substring(0, KeyLen).Trim
                Select Case String.Compare(TestKey, Key, True)
                    Case 1
                        lUB = lPos - 1
                    Case -1
                        lLB = lPos + 1
                End Select
            End While

            fs.Close()
            If String.Compare(TestKey, Key, True) = 0 Then
                BinFindB = sBuf
            Else
                BinFindB = "NOT FOUND"
            End If

        Catch ex As IOException
            BinFindB = "NOT FOUND"
            ' Unlike BinFindA, this reports I/O failures with a message box.
            ShowError("Could not search file.", ex, MsgBoxStyle.Exclamation)
        End Try
    End Function

#End Region

#Region "BinFind"
    Public Function BinFind(ByVal FileName As String, ByVal Key As String, _
           ByVal KeyLen As Integer, ByVal LineLen As Integer) As String

        ' Tries the exact-case search first and falls back to the case-insensitive one only on a
        ' miss. A missing file therefore produces one message, which comes from BinFindB.
        BinFind = BinFindA(FileName, Key, KeyLen, LineLen)
        If BinFind = "NOT FOUND" Then
            BinFind = BinFindB(FileName, Key, KeyLen, LineLen)
        End If

    End Function
#End Region

#Region "error"
    Public Sub ShowError(ByVal message As String, ByVal ex As Exception, _
        ByVal style As MsgBoxStyle)
        ' The exception text is added only in debug mode; users otherwise see just the message.
        If debugMode Then
            message &= " " & ex.Message
        End If
        MsgBox(message, style)
    End Sub

#End Region

#Region "HIBCC code39 Items"

    ''' <summary>
    ''' Fills sExpDate, sExpHH and sBLS from a segment whose first character names the date format;
    ''' fields a branch does not touch keep their earlier values. The lot runs from the end of the
    ''' date to the end of the segment, less one trailing character when combined and two otherwise.
    ''' Any first character other than 0 to 7 only sets s1. Input too short for a branch makes
    ''' Substring throw, and nothing here catches it.
    ''' </summary>
    Public Sub ParseDate(ByVal sParam As String)

        'HIBCC EXPIRATION DATE by first character:
        '   0,1 = MMYY
        '   2,3 = 6-digit date
        '   4 = YYMMDDHH
        '   5 = Julian date YYddd
        '   6 = Julian date YYddd + HH
        '   7 = no date
        'See HIB doc appendix C
        'interesting note - the spec allows for different length dates in the
        'primary, secondary, and 2nd secondary barcodes

        Dim L As Integer = sParam.Length
        Dim sDay As String
        Dim sMonth As String
        Dim sYear As String

        If L = 0 Then Exit Sub
        s1 = sParam.Substring(0, 1)
        If s1 = "0" Or s1 = "1" Then
            ' The first digit is part of the month, so "1225..." gives sExpDate "011225".
            sExpDate = "01" & sParam.Substring(0, 4)
            If bCombined Then
                sBLS = sParam.Substring(4, L - 4 - 1)
            Else
                sBLS = sParam.Substring(4, L - 4 - 2)
            End If

        ElseIf s1 = "2" Or s1 = "3" Then
            ' "2251231LOT1XY" (13 characters, not combined) gives sExpDate "251231" and sBLS
            ' "LOT1".
            sExpDate = sParam.Substring(1, 6)
            If bCombined Then
                sBLS = sParam.Substring(7, L - 7 - 1)
            Else
                sBLS = sParam.Substring(7, L - 7 - 2)
            End If

        ElseIf s1 = "4" Then
            ' Reorders YYMMDD into DDMMYY: "425123108..." gives sExpDate "311225" and sExpHH "08".
            sExpDate = sParam.Substring(5, 2) & sParam.Substring(3, 2) & sParam.Substring(1, 2)
            sExpHH = sParam.Substring(7, 2)
            If bCombined Then
                sBLS = sParam.Substring(9, L - 9 - 1)
            Else
                sBLS = sParam.Substring(9, L - 9 - 2)
            End If

        ElseIf s1 = "5" Then
            sExpDate = sParam.Substring(1, 5)
            sDay = ToDateTime(sExpDate).Day.ToString
            sMonth = ToDateTime(sExpDate).Month.ToString
            sYear = ToDateTime(sExpDate).Year.ToString
            If sDay.Length < 2 Then sDay = "0" & sDay
            If sMonth.Length < 2 Then sMonth = "0" & sMonth
            ' The Julian date becomes DDMMYYYY with a four-digit year, so "524032..." gives
            ' "01022024".
            sExpDate = sDay & sMonth & sYear
            If bCombined Then
                sBLS = sParam.Substring(6, L - 6 - 1)
            Else
                sBLS = sParam.Substring(6, L - 6 - 2)
            End If

        ElseIf s1 = "6" Then
            sExpDate = sParam.Substring(1, 5)
            sDay = ToDateTime(sExpDate).Day.ToString
            sMonth = ToDateTime(sExpDate).Month.ToString
            sYear = ToDateTime(sExpDate).Year.ToString
            If sDay.Length < 2 Then sDay = "0" & sDay
            If sMonth.Length < 2 Then sMonth = "0" & sMonth
            sExpDate = sDay & sMonth & sYear
            sExpHH = sParam.Substring(6, 2)
            If bCombined Then
                sBLS = sParam.Substring(8, L - 8 - 1)
            Else
                sBLS = sParam.Substring(8, L - 8 - 2)
            End If

        ElseIf s1 = "7" Then
            'we don't care about the primary expdate (short life) if we have secondary (full life)
            If bCombined Then
                ' With no date, the lot starts straight after the format digit.
                sBLS = sParam.Substring(1, L - 1 - 1)
            Else
                sBLS = sParam.Substring(1, L - 1 - 2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parse HIBCC code 39 expdate and LOT codes
    ''' </summary>
    ''' <remarks>sExpDate will = MMDDYY (Y,D,M always 2 digits)
    ''' </remarks>
    Public Sub ParseSecondary()

        ' Callers only come here with a non-empty sSecondary, so index 0 exists.
        iLS = sSecondary.Length
        ccChar = sSecondary(0) 'first character
        If ccChar >= "0" And ccChar <= "9" Then
            ' A leading digit means a Julian date; only its first five characters are stored,
            ' unconverted, and no lot is set.
            sExpDate = sSecondary.Substring(0, 5) 'YYddd = Julian date

        ElseIf sSecondary(0) = "$" Then
            ' "$" followed by anything but "$" means the segment carries only a lot, which starts
            ' at index 1.
            If sSecondary(1) <> "$" Then
                If bCombined Then
                    sBLS = sSecondary.Substring(1, iLS - 2)
                Else
                    sBLS = sSecondary.Substring(1, iLS - 3)
                End If
            Else
                ccChar = sSecondary.Chars(2)
                If ccChar >= "0" And ccChar <= "7" Then
                    ' After "$$", a digit from 0 to 7 is the date format, and ParseDate receives
                    ' the rest of the segment from that digit on.
                    ParseDate(sSecondary.Substring(2, iLS - 2))
                End If

                If sSecondary(2) = "8" Then
                    ' "$$8" is followed by a 2-digit quantity and then a date segment: "$$812..."
                    ' gives sQTY "12" and ParseDate starts at index 5.
                    sQTY = sSecondary.Substring(3, 2)
                    ParseDate(sSecondary.Substring(5, iLS - 5))
                End If

                If sSecondary(2) = "9" Then
                    ' "$$9" is followed by a 5-digit quantity, and the date segment starts at
                    ' index 8.
                    sQTY = sSecondary.Substring(3, 5)
                    ParseDate(sSecondary.Substring(8, iLS - 8))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parse HIBCC code 128 expdate and LOT codes
    ''' </summary>
    ''' <param name="sHibc"></param>
    ''' <returns>Returns sPCN (item code)</returns>
    ''' <remarks>sExpDate will = MMDDYY (Y,D,M always 2 digits)
    ''' </remarks>
    Public Function ItemCodeFromHibcc(ByVal sHibc As String) As String

        Dim s As String 'temp string

        ' Codes shorter than 10 characters come back unchanged, and the shared fields keep their
        ' earlier values.
        If sHibc.Length < 10 Then Return (sHibc)
        sPrimary = ""
        sSecondary = ""
        sLIC = ""
        sPCN = ""
        sUOM = ""
        sExpDate = ""
        sBLS = ""
        sExpHH = ""
        sQTY = ""
        bCombined = False
        ' Drops the first character; everything after it is data.
        sHibc = sHibc.Substring(1, sHibc.Length - 1)

        'find index of primary/secondary separator
        iInx = sHibc.IndexOf("/")
        If iInx > 0 Then 'found it
            bCombined = True
            'assign strings
            sPrimary = sHibc.Substring(0, iInx)
            ' Takes everything after the slash.
            sSecondary = sHibc.Substring(iInx + 1, sHibc.Length - sPrimary.Length - 1)
        Else 'no divider
            ccChar = sHibc(0) 'is it primary or secondary?
            ' With no slash, a leading letter marks a primary-only code; anything else is treated
            ' as a secondary-only code.
            If (ccChar >= "A" And ccChar <= "Z") Or (ccChar >= "a" And ccChar <= "z") Then
                'primary starts with a letter, secondary with a number
                sPrimary = sHibc
            Else
                sSecondary = sHibc
            End If
        End If

        If sPrimary <> "" Then 'parse it
            ' For "+A123PROD1A5": after the first character is dropped there is no slash and the
            ' code starts with a letter, so sLIC is "A123". Not combined, sPCN is the 5 characters
            ' "PROD1", sUOM is "A", and the final "5" is dropped.
            sLIC = sPrimary.Substring(0, 4)
            If bCombined Then
                sPCN = sPrimary.Substring(4, sPrimary.Length - 4 - 1)
            Else
                sPCN = sPrimary.Substring(4, sPrimary.Length - 4 - 2)
            End If
            s = sPrimary.Substring(4 + sPCN.Length, 1)
            sUOM = s
        End If

        If sSecondary <> "" Then
            ParseSecondary()
        End If

        Return (sPCN)


    End Function

    ''' <summary>
    ''' Runs the same split and parse as ItemCodeFromHibcc but returns the lot. The result is ""
    ''' when no lot field was found, and the input itself when it is shorter than 10 characters.
    ''' </summary>
    Public Function BLSFromHibcc(ByVal sHibc As String) As String

        Dim s As String 'temp string

        If sHibc.Length < 10 Then Return (sHibc)
        sPrimary = ""
        sSecondary = ""
        sLIC = ""
        sPCN = ""
        sUOM = ""
        sExpDate = ""
        sBLS = ""
        sExpHH = ""
        sQTY = ""
        bCombined = False
        sHibc = sHibc.Substring(1, sHibc.Length - 1)

        'find index of primary/secondary separator
        iInx = sHibc.IndexOf("/")

        If iInx > 0 Then 'found it
            bCombined = True
            'assign strings
            sPrimary = sHibc.Substring(0, iInx)
            sSecondary = sHibc.Substring(iInx + 1, sHibc.Length - sPrimary.Length - 1)
        Else 'no divider
            ccChar = sHibc(0) 'is it primary or secondary? (first character)
            If (ccChar >= "A" And ccChar <= "Z") Or (ccChar >= "a" And ccChar <= "z") Then
                sPrimary = sHibc 'starts with a character so it's primary
            Else
                sSecondary = sHibc 'doesn't start with a character, so it's secondary
            End If
        End If

        If sPrimary <> "" Then 'parse it
            sLIC = sPrimary.Substring(0, 4)
            If bCombined Then
                sPCN = sPrimary.Substring(4, sPrimary.Length - 4 - 1)
            Else
                sPCN = sPrimary.Substring(4, sPrimary.Length - 4 - 2)
            End If
            s = sPrimary.Substring(4 + sPCN.Length, 1)
            sUOM = s
        End If

        If sSecondary <> "" Then
            ParseSecondary()
        End If

        Return (sBLS)

    End Function

#End Region


End Module
