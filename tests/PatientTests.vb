''' <summary>The Theatre tab's patient jobs, online, each ending with the upload to the FTP server.</summary>
Public Class PatientTests
    Inherits DeviceTest

    ''' <summary>
    ''' Seed rows for the patient jobs. M200 names two patients, so a picker appears. IMP400 has lot
    ''' LOT9 and lot OLD1, which expired in 2020. Pack states PRO, WASH, DEF and USE drive the
    ''' refusals. PRE400 is on header 1 under REF9, and header 2 gives M100/EP1 three SUT300 and one
    ''' IMP400 from LOT9.
    ''' </summary>
    Private Const Rows As String = "
insert into settings values ('N', 'N', 1);
insert into site values (1, 'MAIN HOSPITAL', 0);
insert into store values (10, 'MAIN', 'MAIN STORE', 1);
insert into staff values (1, '1001', 'JANE SMITH');
insert into staffallow values (1, 105, 'MAIN HOSPITAL'), (1, 110, 'MAIN HOSPITAL');
insert into theatre values (5, 'THEATRE A', 1), (6, 'THEATRE B', 1);
insert into patient values (1, 'M100', 'JOHN DOE', '1970-05-01', 'MAIN HOSPITAL'),
    (2, 'M200', 'ANN ONE', null, 'MAIN HOSPITAL'), (3, 'M200', 'ANN TWO', '1980-01-02', 'MAIN HOSPITAL');
insert into uom values (1, 'EA');
insert into supplierlist values (1, 'ACME');
insert into productcatalogue values (100, 'SUT300', 'SUTURE 3-0', 'S-300', 'S-300', false),
    (101, 'IMP400', 'HIP IMPLANT', 'HIP-4', 'HIP-4', false), (102, 'GLV500', 'GLOVES', 'G500', 'G500', true);
insert into productsupplieritem values (100, 1, 1, 'S-300', 1, '', 0), (101, 1, 1, 'HIP-4', 1, '', 0), (102, 1, 1, 'G500', 1, '', 0);
insert into storecatalogue values (1, 10, 100, 'SUTURE 3-0', 1, '', false), (2, 10, 101, 'HIP IMPLANT', 1, '', true),
    (3, 10, 102, 'GLOVES', 1, '', false);
insert into storestockitem values (1, 10, 100, 50, '', null), (2, 10, 101, 5, 'LOT9', '2030-01-01'), (3, 10, 101, 5, 'OLD1', '2020-01-01');
insert into pack_template values ('LAP', 'LAPAROTOMY SET', 'STEAM', 'WASH', 1, 'N', 'N');
insert into pack select c, 'LAP' from unnest(array['LAP100', 'MIN200', 'SCOPE1', 'DEF300', 'PRE400', 'USE500', 'USE600']) c;
insert into processed values ('LAP100', '000000000001', 'REL'), ('MIN200', '000000000002', 'PRO'), ('SCOPE1', '000000000003', 'WASH'),
    ('DEF300', '000000000004', 'DEF'), ('PRE400', '000000000005', 'REL'), ('USE500', '000000000006', 'USE'), ('USE600', '000000000007', 'USE');
insert into serialtrans values ('000000000004', 1, 'OLD NOTE'), ('000000000004', 2, 'TORN WRAP');
insert into used values ('000000000006', 'M100'), ('000000000007', 'M200');
insert into itemowner values ('MAIN', '000000000001'), ('MAIN', '000000000005');
insert into patientprocedureheader values (1, current_date, '', '', 'REF9', 0, 0), (2, current_date, 'M100', 'EP1', '', 1, 0);
insert into patientproceduredetail values (1, 10, 'PRE400', 1, '000000000005', 0, 0), (2, 10, 'SUT300', 3, '', 0, 0), (2, 10, 'IMP400', 1, 'LOT9', 0, 0);
insert into surgeonlist values (1, 'DR1', 'DR HOUSE');
insert into procedurelist values (1, 'HIP', 'HIP REPLACEMENT');
insert into preferencecategory values (1, 1);
insert into preferencecardheader values (1, 1, 1, 10, 1);
insert into preferencecarddetail values (1, 100, 'SUT300', 2, 1), (1, 102, 'GLV500', 1, 1), (1, 101, 'IMP400', 1, 1);"

    Public Sub New()
        ' Shares the online connection and database loader; earlier uploads are deleted so
        ' Uploaded can insist on exactly one file.
        Ini(OnlineTests.Connection)
        OnlineTests.Database(File.ReadAllText(Path.Combine(Root, "stubs", "sqlserver", "schema.sql")) & Rows)
        For Each f In Directory.GetFiles(FtpRoot, "SCANPDA01*")
            File.Delete(f)
        Next
    End Sub

    ''' <summary>The lines of the one file uploaded to the FTP server.</summary>
    Private Function Uploaded() As Dictionary(Of String, String)()
        ' A finished transfer leaves no scanned.dat behind, and Single fails the test if the
        ' upload folder holds no file or more than one.
        Assert.False(File.Exists(DataDir & "scanned.dat"))
        Return Lines(Directory.GetFiles(FtpRoot, "SCANPDA01*.dat").Single())
    End Function

    Private Shared Function Patient(ByVal mrn As String, Optional ByVal episode As String = "") As KeyValuePair(Of String, Action(Of Form))
        ' Fills the MRN and episode boxes and confirms; an empty MRN is how a test skips the
        ' patient.
        Return Act("frmInputPatient", Sub(f)
                                          Control(Of TextBox)(f, "txtInput").Text = mrn
                                          Control(Of TextBox)(f, "txtEpisode").Text = episode
                                          Click(f, "cmdOK")
                                      End Sub)
    End Function

    Private Shared Function PrefCard() As KeyValuePair(Of String, Action(Of Form))
        ' DR1 and HIP match the only surgeon and procedure rows, which appear as surgeonid 1 and
        ' procedureid 1 in the lines.
        Return Act("frmPrefCard", Sub(f)
                                      Control(Of TextBox)(f, "edProRef").Text = "DR1"
                                      Control(Of TextBox)(f, "edProc").Text = "HIP"
                                      Click(f, "cmdOK")
                                  End Sub)
    End Function

    Private ReadOnly Status As New List(Of String)
    ''' <summary>
    ''' Uses the day/month/year form the job writes as procdate, because every test confirms the
    ''' date prompt unchanged.
    ''' </summary>
    Private ReadOnly Today As String = Now.ToString("dd/MM/yyyy")

    ''' <summary>
    ''' Runs one allocation job end to end: operator 1001, store MAIN, and the theatre preset on the
    ''' form, which the lines show as THEATRE A, id 5. Then come the job's own patient or card
    ''' steps, the items, Cancel, Complete and the transfer, and the uploaded lines are returned.
    ''' </summary>
    Private Function Allocate(ByVal button As String, ByVal first As KeyValuePair(Of String, Action(Of Form))(), ByVal items As KeyValuePair(Of String, Action(Of Form))()) As Dictionary(Of String, String)()
        Start()
        Press(button, {Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"), Tap("frmInputTheatre", "cmdOK")}.Concat(first).Concat(items).Concat(
              {Tap("frmInputItem", "cmdCancel"), Tap("frmProcCheck", "btnComplete"), Transfer(Status)}).ToArray())
        Return Uploaded()
    End Function

    <Fact>
    Public Sub AllocateWritesThePatientsItems()
        ' The Acknowledge after the patient dismisses the message with the patient's name and
        ' birth date.
        Dim lines = Allocate("lbPatientAlloc", {Tap("frmInputDate", "cmdOK"), Patient("M100", "EP1"), Acknowledge()},
                             {Enter("frmInputItem", "LAP100000000000001"), Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "2"),
                              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT9"), Enter("frmInputQty", "1")})
        ' The pack line repeats its serial in lotno, the stock line has neither serial nor lot,
        ' and the tracked line has only its lot.
        Assert.Equal({"LAP100/000000000001/1/P/000000000001", "SUT300//2/S/", "IMP400//1/T/LOT9"},
                     lines.Select(Function(l) String.Join("/", l("productid"), l("serialno"), l("qty"), l("ptype"), l("lotno"))))
        Assert.All(lines, Sub(l) Assert.Equal("C/M100/EP1/5/THEATRE A/" & Today & "/0/0/1001/MAIN",
            String.Join("/", l("type"), l("patientid"), l("episode"), l("theatreid"), l("room"), l("procdate"), l("prealloc"), l("mrnskipped"), l("operatorid"), l("storeloc1"))))
    End Sub

    <Fact>
    Public Sub AllocateUsingPreferenceCardAddsTheCardItems()
        ' The card's three items give two lines: IMP400 is left out, and GLV500 is written with
        ' ptype M rather than S.
        Dim lines = Allocate("lbPrefCardAlloc", {PrefCard(), Acknowledge(), Tap("frmInputDate", "cmdOK"), Patient("M100"), Acknowledge(), Acknowledge()}, {})
        Assert.Equal({"SUT300/2/S", "GLV500/1/M"}, lines.Select(Function(l) String.Join("/", l("productid"), l("qty"), l("ptype"))))
        Assert.All(lines, Sub(l) Assert.Equal("M100/1/1/0", String.Join("/", l("patientid"), l("surgeonid"), l("procedureid"), l("prealloc"))))
    End Sub

    <Fact>
    Public Sub PreAllocateTakesAReferenceWhenThePatientIsSkipped()
        ' An empty MRN takes the job to the reference prompt, and REF1 is written as preallocref
        ' with no patientid.
        Dim lines = Allocate("btnPreAllocate", {Tap("frmInputDate", "cmdOK"), Patient(""),
                             Act("frmGetRef", Sub(f)
                                                  Control(Of TextBox)(f, "txtInput").Text = "REF1"
                                                  Click(f, "cmdOK")
                                              End Sub)},
                             {Enter("frmInputItem", "PRE400000000000005"), Acknowledge(), Enter("frmInputItem", "LAP100000000000001")})
        ' PRE400 is already pre-allocated to REF9 and is refused; the doubled apostrophe is part
        ' of the expected text.
        Assert.Equal("Can''t assign this pack. It is pre-allocated to REF9", Messages.Single())
        ' prealloc and mrnskipped are both 1 here, against 0 and 0 in a plain allocation.
        Assert.Equal("LAP100/1/1/REF1/", String.Join("/", lines.Single()("productid"), lines.Single()("prealloc"), lines.Single()("mrnskipped"), lines.Single()("preallocref"), lines.Single()("patientid")))
    End Sub

    <Fact>
    Public Sub PreAllocateUsingPreferenceCard()
        Dim lines = Allocate("btnPreAllocPrefCard", {PrefCard(), Acknowledge(), Tap("frmInputDate", "cmdOK"), Patient("M100"), Acknowledge(), Acknowledge()}, {})
        ' Both card lines are marked prealloc 1, with IMP400 again left out.
        Assert.Equal({"SUT300/1", "GLV500/1"}, lines.Select(Function(l) l("productid") & "/" & l("prealloc")))
    End Sub

    <Fact>
    Public Sub CancelFromPatientReturnsOrDiscardsItems()
        Start()
        ' Each return is checked against what header 2 allocated to M100/EP1. USE500 returned to
        ' store writes S with no reason, the same serial with reason index 1 writes
        ' C/CONTAMINATED, and USE600 is refused because it belongs to M200.
        Press("lbPatientCancel", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"), Patient("M100", "EP1"), Acknowledge(), Tap("frmInputDate", "cmdOK"),
              Enter("frmInputItem", "USE500000000000006"), Act("frmReturnWhere", Sub(f)
                                                                                  Control(Of RadioButton)(f, "rbStore").Checked = True
                                                                                  Click(f, "cmdOK")
                                                                              End Sub),
              Enter("frmInputItem", "USE500000000000006"), Act("frmReturnWhere", Sub(f)
                                                                                  Control(Of ComboBox)(f, "cbReason").SelectedIndex = 1
                                                                                  Click(f, "cmdOK")
                                                                              End Sub),
              Enter("frmInputItem", "USE600000000000007"), Acknowledge(),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "9"), Acknowledge(),
              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT9"), Enter("frmInputQty", "2"), Acknowledge(),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "3"), Tap("frmReturnWhere", "cmdOK"),
              Tap("frmInputItem", "cmdCancel"), Transfer(Status))
        ' Nine SUT300 and two IMP400 exceed the allocated three and one, so both quantities are
        ' refused. The three SUT300 that follow are accepted and, with the return form confirmed
        ' unchanged, are written as C/DAMAGED.
        Assert.Equal({"Patient: JOHN DOE" & vbCr & "DOB: 01/05/1970", "Item was NOT assigned to this patient!", "Incorrect quantity", "Incorrect quantity"}, Messages)
        Assert.Equal({"USE500/S/", "USE500/C/CONTAMINATED", "SUT300/C/DAMAGED"},
                     Uploaded().Select(Function(l) String.Join("/", l("productid"), l("returnto"), l("reason"))))
    End Sub

    <Fact>
    Public Sub PatientReportWritesOneLine()
        Start()
        ' M777 has no patient row, yet the report still writes its line.
        Press("lbPatientReport", Enter("frmInputOperator", "1001"), Patient("M777", "EP7"), Tap("frmInputDate", "cmdOK"), Transfer(Status))
        Dim line = Uploaded().Single()
        Assert.Equal("P/1001/M777/" & Today, String.Join("/", line("type"), line("operatorid"), line("patientid"), line("procdate")))
    End Sub

    <Fact>
    Public Sub AllocateChecksPacksStockAndPatients()
        ' NOEPISODE=YES is added to the INI for this test only.
        Ini(OnlineTests.Connection, "NOEPISODE=YES")
        ' M999 is not in the patient table, so it is first called invalid, then accepted after the
        ' confirm and written with no episode.
        Dim lines = Allocate("lbPatientAlloc", {Tap("frmInputDate", "cmdOK"), Patient("M999"), Acknowledge(), Acknowledge()},
                             {Enter("frmInputItem", "USE600000000000007"), Acknowledge(),
                              Enter("frmInputItem", "MIN200000000000002"), Acknowledge(),
                              Enter("frmInputItem", "DEF300000000000004"), Acknowledge(),
                              Enter("frmInputItem", "SCOPE1000000000003"), Acknowledge(),
                              Enter("frmInputItem", "PRE400000000000005"), Acknowledge(),
                              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "OLD1"), Enter("frmInputQty", "1"), Tap("frmMsg", "cmdNo")})
        ' The items are refused in scan order: USE600 for its use by M200, MIN200 as PRO, DEF300
        ' with its TORN WRAP note, and SCOPE1 as WASH. PRE400 is moved off REF9 and accepted, and
        ' IMP400 from the expired lot OLD1 is declined with No.
        Assert.Equal({"This is an invalid Patient ID", "Use M999 as Patient ID?", "Item has been used by patient M200",
                      "DO NOT assign this item - it has not been CHECKED", "DO NOT assign this item, it is defective: TORN WRAP",
                      "DO NOT assign this item - it is UNSTERILE", "Pack will be removed from Pre-Allocation (REF9) and reassigned",
                      "The stock is expired! Use anyway?"}, Messages)
        ' PRE400 is therefore the only line.
        Assert.Equal("PRE400/M999/", String.Join("/", lines.Single()("productid"), lines.Single()("patientid"), lines.Single()("episode")))

        ' Two patients with one MRN, scanned with the episode box hidden: the picker chooses.
        File.Delete(Directory.GetFiles(FtpRoot, "SCANPDA01*.dat").Single())
        ' The first upload was deleted so Uploaded again finds a single file.
        lines = Allocate("lbPatientAlloc", {Tap("frmInputDate", "cmdOK"),
                                            Act("frmInputPatient", Sub(f)
                                                                       Control(Of CheckBox)(f, "cbPrivPat").Focus()
                                                                       Symbol.Barcode.Reader.Trigger("M200")
                                                                   End Sub),
                                            Act("frmSelectPat", Sub(f)
                                                                    ' Down moves from the first M200 patient to the
                                                                    ' second, id 3.
                                                                    PressKey(Control(Of ComboBox)(f, "cbMRN"), Keys.Down)
                                                                    Click(f, "cmdOK")
                                                                End Sub), Acknowledge()},
                         {Enter("frmInputItem", "LAP100000000000001")})
        ' The birth date 1980-01-02 is shown day first, as 02/01/1980.
        Assert.Equal("Patient: ANN TWO" & vbCr & "DOB: 02/01/1980", Messages.Last())
        ' patientidint carries the chosen patient's row id, which tells the two M200 patients
        ' apart.
        Assert.Equal("M200/3", lines.Single()("patientid") & "/" & lines.Single()("patientidint"))
    End Sub
End Class
