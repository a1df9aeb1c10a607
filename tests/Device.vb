Imports System.Reflection

''' <summary>
''' A fresh device for each test, laid out as the start command does: PDS.INI from the template
''' (with the test's own settings), the sample lookup files in the data folder, no scanned.dat.
''' Dialogs are answered through the real forms: a step waits for its form to come up, then types
''' and presses Enter, clicks a link or a button, or scans.
''' </summary>
Public MustInherit Class DeviceTest
    Public Shared ReadOnly Root As String = Path.GetDirectoryName(Path.GetDirectoryName(GetType(DeviceTest).Assembly.Location))
    Public Const AppDir As String = "/application/maqs.net/"
    Public Const DataDir As String = "/diskonchip/maqs.net/"
    Protected Main As maqs5.frmMain0
    ''' <summary>The text of every message box and message screen shown, in order.</summary>
    Protected ReadOnly Messages As New List(Of String)
    Private steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private lastForm, seenForm As Form
    Private waited As Integer

    Public Sub New()
        Directory.CreateDirectory(AppDir)
        Directory.CreateDirectory(DataDir)
        For Each f In Directory.GetFiles(DataDir)
            File.Delete(f)
        Next
        For Each f In Directory.GetFiles(Path.Combine(Root, "stubs", "data"))
            File.Copy(f, DataDir & Path.GetFileName(f), True)
        Next
        Directory.CreateDirectory("/windows")
        File.Copy(Path.Combine(Root, "stubs", "ctlpnl.exe"), "/windows/ctlpnl.exe", True)
        Ini()
    End Sub

    ''' <summary>Writes PDS.INI from the template with the given "KEY=value" settings changed.</summary>
    Protected Sub Ini(ParamArray settings As String())
        Dim lines = File.ReadAllLines(Path.Combine(Root, "src", "PDS.INI")).ToList()
        For Each s In settings
            Dim key = s.Substring(0, s.IndexOf("="c) + 1)
            lines.RemoveAll(Function(l) l.StartsWith(key, StringComparison.OrdinalIgnoreCase))
            lines.Add(s)
        Next
        File.WriteAllLines(AppDir & "PDS.INI", lines)
    End Sub

    Protected Function IniValue(ByVal key As String) As String
        Return File.ReadAllLines(AppDir & "PDS.INI").First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
    End Function

    ''' <summary>Opens the main window as Sub Main does, answering what its start-up shows.</summary>
    Protected Sub Start(ParamArray answers As KeyValuePair(Of String, Action(Of Form))())
        Drive(Sub()
                  Main = New maqs5.frmMain0()
                  Main.Show()
                  Application.DoEvents()
              End Sub, answers)
    End Sub

    Protected Shared Function Control(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>Clicks the main window's button or link, answers the dialogs it opens with the
    ''' steps in order, and fails when a dialog comes up that no step expects.</summary>
    Protected Sub Press(ByVal button As String, ParamArray answers As KeyValuePair(Of String, Action(Of Form))())
        Drive(Sub() Click(Main, button), answers)
    End Sub

    Private Sub Drive(ByVal start As Action, ByVal answers As KeyValuePair(Of String, Action(Of Form))())
        steps = New Queue(Of KeyValuePair(Of String, Action(Of Form)))(answers)
        Dim t As New Timer() With {.Interval = 50}
        AddHandler t.Tick, AddressOf Tick
        t.Start()
        Try
            start()
        Finally
            t.Stop()
        End Try
        Assert.True(steps.Count = 0, "never shown: " & If(steps.Count > 0, steps.Peek().Key, "") & vbLf & "messages: " & String.Join(" | ", Messages))
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f IsNot Main)
        If top Is Nothing OrElse Not top.IsHandleCreated Then Return
        If top IsNot seenForm Then waited = 0
        seenForm = top
        Dim name = top.GetType().Name
        If top IsNot lastForm AndAlso steps.Count > 0 AndAlso steps.Peek().Key = name Then
            lastForm = top
            waited = 0
            Dim action = steps.Dequeue().Value
            If TextOf(top) IsNot Nothing Then Messages.Add(TextOf(top))
            top.BeginInvoke(Sub() action(top))
        Else
            waited += 1
            If waited < 100 Then Return
            ' A workflow can loop until its dialog says OK: the test ends here.
            Console.WriteLine("not expected: " & name & " " & TextOf(top) & vbLf & "messages: " & String.Join(" | ", Messages))
            Environment.Exit(2)
        End If
    End Sub

    Private Function TextOf(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        If TypeOf f Is maqs5.frmMsg Then Return Control(Of Control)(f, "LinkLabel1").Text
        Return Nothing
    End Function

    Public Shared Sub Click(ByVal f As Control, ByVal name As String)
        Dim c = f.Controls.Find(name, True).First()
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Protected Shared ReadOnly FtpRoot As String = If(Environment.GetEnvironmentVariable("FTP_ROOT"), "/tmp/maqs-ftp")

    ''' <summary>Waits for the transfer screen to finish, repaints it, then reads its status and presses OK.</summary>
    Protected Shared Function Transfer(ByVal status As List(Of String)) As KeyValuePair(Of String, Action(Of Form))
        Return Act("frmTransfer", Sub(f)
                                      While Not Control(Of Control)(f, "cmdOK").Visible
                                          Application.DoEvents()
                                      End While
                                      ' Painted again, as when the screen is uncovered: the status must stay.
                                      f.Refresh()
                                      status.Add(Control(Of Label)(f, "lblStatus").Text)
                                      Click(f, "cmdOK")
                                  End Sub)
    End Function

    ' The steps: each names the form it waits for.

    ''' <summary>Types text into the form's input field and presses Enter.</summary>
    Public Shared Function Enter(ByVal form As String, ByVal text As String) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(form,
            Sub(f)
                Dim box = f.Controls.Find("txtInput", True).First()
                box.Text = text
                PressKey(box, Keys.Enter)
            End Sub)
    End Function

    ''' <summary>Presses a key in the control.</summary>
    Public Shared Sub PressKey(ByVal c As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Clicks a link or button of the form by name.</summary>
    Public Shared Function Tap(ByVal form As String, ByVal control As String) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(form, Sub(f) Click(f, control))
    End Function

    ''' <summary>Answers a message box with the button whose text is given (OK, Yes, No, Retry, Cancel).</summary>
    Public Shared Function Answer(ByVal button As String) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))("MessageBoxForm",
            Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick())
    End Function

    ''' <summary>OK on the program's own message screen.</summary>
    Public Shared Function Acknowledge() As KeyValuePair(Of String, Action(Of Form))
        Return Tap("frmMsg", "cmdOK")
    End Function

    ''' <summary>Pulls the scanner's trigger with the form up.</summary>
    Public Shared Function Scan(ByVal form As String, ByVal barcode As String) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(form, Sub(f) Symbol.Barcode.Reader.Trigger(barcode))
    End Function

    ''' <summary>Any other step: a form and what is done with it.</summary>
    Public Shared Function Act(ByVal form As String, ByVal action As Action(Of Form)) As KeyValuePair(Of String, Action(Of Form))
        Return New KeyValuePair(Of String, Action(Of Form))(form, action)
    End Function

    ''' <summary>The lines of scanned.dat, each as its fields with the padding trimmed.</summary>
    Protected Function Scanned() As Dictionary(Of String, String)()
        Return Lines(DataDir & "scanned.dat")
    End Function

    Protected Shared Function Lines(ByVal file As String) As Dictionary(Of String, String)()
        If Not IO.File.Exists(file) Then Return {}
        Return IO.File.ReadAllLines(file).Where(Function(l) l <> "").Select(
            Function(l) l.Split({"||"}, StringSplitOptions.RemoveEmptyEntries).ToDictionary(
                Function(f) f.Substring(0, f.IndexOf("="c)), Function(f) f.Substring(f.IndexOf("="c) + 1).Trim())).ToArray()
    End Function
End Class
