' Builds one scanned transaction record, keeps most of its text fields at fixed widths, and
' appends it as a single line to a local data file. A caller creates the object with a one-letter
' record type, which also stamps the current date and time. The caller then sets the properties
' and public fields that type needs and finally calls Save. Setters pass values through PropVal,
' which cuts or space-pads them to each field's width, while most getters hand back trimmed text.
' Save picks the fields and their order from the record type and writes them as key=value pairs
' separated by double bars, adding the site read from the setup settings.
Imports System.IO

Public Class BaseRecord

    ''' <summary>
    ''' Record type letter given to the constructor; it has no setter, so it stays fixed for the
    ''' object's life and selects the line layout in Save.
    ''' </summary>
    Private mRecordType As String
    ''' <summary>
    ''' Twelve digits in ddMMyyyyHHmm form; Save splits it into an eight-character date and a
    ''' four-character time for several record types, so it must keep this width.
    ''' </summary>
    Private mDateAndTime As String

    ''' <summary>
    ''' Most of these private fields hold values padded to a fixed width by PropVal; their getters
    ''' trim the padding off, while Save writes the raw padded text for most record types.
    ''' </summary>
    Private mBatchNo As String
    Private mSterilID As String
    Private mProductID As String
    Private mSerialNo As String
    Private mSerial20 As String
    Private mOperatorID As String
    Private mOpID2 As String
    Private mCycleID As String
    Private mCycleNo As String
    Private mStatus As String
    Private mStoreLoc1 As String
    Private mReturnReason As String
    Private mQty As String
    Private mStoreLoc2 As String
    Private mLotNo As String
    Private mPatientID As String
    Private mEpisode As String
    Private mReturnTo As String
    Private mProcessedItem As String
    Private mType As String
    Private mProcDate As String
    Private mPrivPatient As String
    Private mProvider_ref As String
    Private mProc_id As String
    Private mSupplier As String
    Private mPartNo As String
    Private mSiteID As String
    Private mPatientSite As String
    Private mDiscReason As String
    Private mStockTakeID As String

    ''' <summary>
    ''' Public fields set directly by callers with no width handling; Save writes the integers in
    ''' their default text form.
    ''' </summary>
    Public mStaffid As Integer
    Public mSupplierListId As Integer
    Public mStoreCatalogueId As Integer
    Public mMaQSId As Integer
    Public mPONumber As String
    Public mTheatreID As Integer
    Public mPreAllocFlag As Integer
    Public mMRNSkipped As Integer
    Public mPreAllocRef As String
    Public mSurgeonID As Integer
    Public mProcedureID As Integer
    Public mPrefCardID As Integer
    Public mPOHID As Integer
    Public mRoom As String
    Public mStocktype As Integer
    Public PatientIdInt As Integer

    ''' <summary>
    ''' Read-only, so the stamp can change only through SetDateAndTime.
    ''' </summary>
    Public ReadOnly Property DateAndTime() As String
        Get
            Return mDateAndTime
        End Get
    End Property

    ''' <summary>
    ''' Unlike most setters this stores the value unpadded; the constructor sets it to an empty
    ''' string and SetDefaultBatch builds an 18-character value.
    ''' </summary>
    Public Property BatchNo() As String
        Get
            Return mBatchNo.Trim
        End Get
        Set(ByVal Value As String)
            mBatchNo = Value
        End Set
    End Property

    Public Property SterilID() As String
        Get
            Return mSterilID.Trim
        End Get
        Set(ByVal Value As String)
            ' Width 10; an empty or Nothing value becomes one space, which the getter trims back
            ' to an empty string.
            mSterilID = PropVal(Value, 10)
        End Set
    End Property

    Public Property ProductID() As String
        Get
            Return mProductID.Trim
        End Get
        Set(ByVal Value As String)
            mProductID = PropVal(Value, 25)
        End Set
    End Property

    Public Property SerialNo() As String
        Get
            Return mSerialNo.Trim
        End Get
        Set(ByVal Value As String)
            ' One assignment fills two widths: the 14-character field used by record types A, E, F
            ' and J, and, through Serial20, the 20-character field used by B, C, D, G and M. A
            ' 22-character input keeps its first 14 characters here and its first 20 in Serial20.
            mSerialNo = PropVal(Value, 14)
            Serial20 = Value
        End Set
    End Property

    Public Property SiteID() As String
        Get
            Return mSiteID.Trim
        End Get
        Set(ByVal value As String)
            ' Stored as given with no padding; record type C writes it untrimmed under the key
            ' site_id.
            mSiteID = value
        End Set
    End Property

    Public Property Serial20() As String
        Get
            Return mSerial20.Trim
        End Get
        Set(ByVal Value As String)
            mSerial20 = PropVal(Value, 20)
        End Set
    End Property

    Public Property OperatorID() As String
        Get
            Return mOperatorID.Trim
        End Get
        Set(ByVal Value As String)
            mOperatorID = PropVal(Value, 16)
        End Set
    End Property

    Public Property OpID2() As String
        Get
            Return mOpID2.Trim
        End Get
        Set(ByVal Value As String)
            mOpID2 = PropVal(Value, 16)
        End Set
    End Property

    Public Property CycleID() As String
        Get
            Return mCycleID.Trim
        End Get
        Set(ByVal Value As String)
            ' Only two characters are kept, so a value such as 123 is stored as 12.
            mCycleID = PropVal(Value, 2)
        End Set
    End Property

    Public Property Supplier() As String
        Get
            Return mSupplier.Trim
        End Get
        Set(ByVal Value As String)
            mSupplier = PropVal(Value, 20)
        End Set
    End Property

    Public Property CycleNo() As String
        Get
            Return mCycleNo.Trim
        End Get
        Set(ByVal Value As String)
            mCycleNo = PropVal(Value, 20)
        End Set
    End Property

    Public ReadOnly Property RecordType() As String
        Get
            Return mRecordType
        End Get
    End Property

    ''' <summary>
    ''' Stored and returned unchanged, with no width limit or trim; record type G writes it under
    ''' the key reason.
    ''' </summary>
    Public Property discreason() As String
        Get
            Return mDiscReason
        End Get
        Set(ByVal Value As String)
            mDiscReason = Value
        End Set
    End Property

    Public Property Quantity() As String
        Get
            Return mQty.Trim
        End Get
        Set(ByVal Value As String)
            ' The width is the input's own length, so a non-empty value such as 5 is neither cut
            ' nor padded; only an empty string changes, becoming a single space.
            mQty = PropVal(Value, Value.Length)
        End Set
    End Property

    Public Property StoreLoc1() As String
        Get
            Return mStoreLoc1.Trim
        End Get
        Set(ByVal Value As String)
            mStoreLoc1 = PropVal(Value, 20)
        End Set
    End Property

    Public Property StoreLoc2() As String
        Get
            Return mStoreLoc2.Trim
        End Get
        Set(ByVal Value As String)
            mStoreLoc2 = PropVal(Value, 20)
        End Set
    End Property

    Public Property Status() As String
        Get
            ' Unlike most getters this one does not trim, so callers see the 20-character padded
            ' value.
            Return mStatus
        End Get
        Set(ByVal Value As String)
            mStatus = PropVal(Value, 20)
        End Set
    End Property

    Public Property ReturnReason() As String
        Get
            Return mReturnReason.Trim
        End Get
        Set(ByVal Value As String)
            mReturnReason = PropVal(Value, 30)
        End Set
    End Property

    Public Property LotNo() As String
        Get
            Return mLotNo.Trim
        End Get
        Set(ByVal Value As String)
            mLotNo = PropVal(Value, 20)
        End Set
    End Property

    Public Property PartNo() As String
        Get
            Return mPartNo.Trim
        End Get
        Set(ByVal Value As String)
            mPartNo = PropVal(Value, 35)
        End Set
    End Property

    Public Property PatientID() As String
        Get
            Return mPatientID.Trim
        End Get
        Set(ByVal Value As String)
            mPatientID = PropVal(Value, 20)
        End Set
    End Property

    Public Property Episode() As String
        Get
            Return mEpisode.Trim
        End Get
        Set(ByVal Value As String)
            mEpisode = PropVal(Value, 15)
        End Set
    End Property

    Public Property StocktakeID() As String
        Get
            Return mStockTakeID.Trim
        End Get
        Set(ByVal Value As String)
            mStockTakeID = PropVal(Value, 10)
        End Set
    End Property

    ''' <summary>
    ''' The properties from here through proc_id store and return values unchanged, with no width
    ''' limit and no trim.
    ''' </summary>
    Public Property ProcessedItem() As String
        Get
            Return mProcessedItem
        End Get
        Set(ByVal Value As String)
            mProcessedItem = Value
        End Set
    End Property

    Public Property pType() As String
        Get
            Return mType
        End Get
        Set(ByVal Value As String)
            mType = Value
        End Set
    End Property

    Public Property ReturnTo() As String
        Get
            Return mReturnTo
        End Get
        Set(ByVal Value As String)
            mReturnTo = Value
        End Set
    End Property

    Public Property PatientSite() As String
        Get
            Return mPatientSite
        End Get
        Set(ByVal value As String)
            mPatientSite = value
        End Set
    End Property

    Public Property ProcDate() As String
        Get
            Return mProcDate
        End Get
        Set(ByVal Value As String)
            mProcDate = Value
        End Set
    End Property

    Public Property PrivPatient() As String
        Get
            Return mPrivPatient
        End Get
        Set(ByVal Value As String)
            mPrivPatient = Value
        End Set
    End Property

    Public Property provider_ref() As String
        Get
            Return mProvider_ref
        End Get
        Set(ByVal Value As String)
            mProvider_ref = Value
        End Set
    End Property

    Public Property proc_id() As String
        Get
            Return mProc_id
        End Get
        Set(ByVal Value As String)
            mProc_id = Value
        End Set
    End Property

    ''' <summary>
    ''' Shapes a value to a fixed width: Nothing or an empty string gives a single space, a longer
    ''' value keeps only its first lgth characters, and a shorter one is padded on the right with
    ''' spaces. For lgth 10, ABC becomes ABC followed by seven spaces, and ABCDEFGHIJKL becomes
    ''' ABCDEFGHIJ.
    ''' </summary>
    Public Function PropVal(ByVal Val As String, ByVal lgth As Integer) As String

        If Val Is Nothing Then Return " "
        If Val.Length = 0 Then Return " "
        If Val.Length > lgth Then Return Val.Substring(0, lgth)
        Return Val.PadRight(lgth)

    End Function

    ''' <summary>
    ''' Sets the record type, stamps the time and gives most fields a starting value, so the
    ''' trimming getters and Save's string building work on text rather than Nothing. Fields set
    ''' through properties go through PropVal, so an empty string becomes a single space, while
    ''' fields assigned directly, such as mBatchNo and mEpisode, stay empty.
    ''' </summary>
    Public Sub New(ByVal Val As String)

        mRecordType = Val
        ' Called here so every record carries a 12-character timestamp before Save takes
        ' substrings of it.
        SetDateAndTime()
        mBatchNo = ""
        SterilID = ""
        ProductID = ""
        ' Also fills the 20-character serial field through the SerialNo setter.
        SerialNo = ""
        OperatorID = ""
        CycleID = ""
        CycleNo = ""
        StoreLoc1 = ""
        StoreLoc2 = ""
        ReturnReason = ""
        ' With an empty string the width argument is zero, so Quantity starts as one space.
        Quantity = ""
        LotNo = ""
        PatientID = ""
        mEpisode = ""
        ReturnTo = "S"              'S=store, P=patient
        ProcessedItem = "P"         'D=dirty, P=processed, N=niether
        mType = ""
        mProcDate = ""
        mPrivPatient = "N"
        mSupplier = ""

        mPartNo = ""
        mSiteID = ""
        mPatientSite = ""
        mDiscReason = ""
        mStockTakeID = ""

        mPONumber = ""

        ' -1 marks the theatre id as unset; record type C writes it as -1.
        mTheatreID = -1
        mPreAllocFlag = 0
        mMRNSkipped = 0
        mPreAllocRef = ""

        ' The surgeon, procedure and preference card ids also start at -1 and appear that way in a
        ' type C line unless a caller sets them.
        mSurgeonID = -1
        mProcedureID = -1
        mPrefCardID = -1

        mRoom = ""
        mStocktype = 0
        PatientIdInt = 0

    End Sub

    ''' <summary>
    ''' Builds an 18-character batch number from a 5-character prefix taken from the UNIT ID setup
    ''' entry, a 12-digit yyMMddHHmmss timestamp and a trailing space. A unit id of AB becomes three
    ''' spaces followed by AB, while ABCDEFG is cut to ABCDE.
    ''' </summary>
    Public Sub SetDefaultBatch()

        Dim LeftString As String

        '********************************************************************
        ' To define the 5 character prefix to the batch No based on the 
        ' unit id from the setup.ini
        '********************************************************************
        LeftString = PDSIni.slSetup.Item("UNIT ID")
        If Len(LeftString) > 5 Then
            LeftString = LeftString.Substring(0, 5)
        End If

        ' Len returns 0 for Nothing in Visual Basic, so an empty or missing setting yields a
        ' prefix of five spaces.
        While Len(LeftString) < 5
            LeftString = " " + LeftString
        End While

        ' Writing the field directly skips the BatchNo setter, so the built value is stored
        ' exactly as formed.
        mBatchNo = LeftString + System.DateTime.Now.ToString("yyMMddHHmmss") + " "

    End Sub

    ''' <summary>
    ''' Restamps the record with the current local time, always in the same 12-character layout that
    ''' Save slices.
    ''' </summary>
    Public Sub SetDateAndTime()

        mDateAndTime = System.DateTime.Now.ToString("ddMMyyyyHHmm")

    End Sub

    ''' <summary>
    ''' Appends one line for this record to scanned.dat in the data directory, creating the file if
    ''' it is missing. The file is opened before the record type is checked, so a type with no
    ''' matching case writes nothing. An IOException shows a message box and is not rethrown; any
    ''' other exception passes to the caller, and Finally closes the writer in both cases.
    ''' </summary>
    Public Sub Save()

        Dim outStream As StreamWriter = Nothing

        Try
            ' The True argument opens the file for append, so earlier records in it are kept.
            outStream = New StreamWriter(General.dataDir & "scanned.dat", True)
            Select Case mRecordType
                Case "A"
                    ' Each layout ends with a double bar after its last pair; the site comes from
                    ' the SITE setup entry at save time, not from SiteID.
                    outStream.WriteLine("type=" & mRecordType & "||datetime=" & mDateAndTime & "||batchno=" & mBatchNo & "||steriliserid=" & mSterilID & "||productid=" & mProductID & "||serialno=" & mSerialNo & "||operatorid=" & mOperatorID & "||staffid=" & mStaffid & "||cycleid=" & mCycleID & "||site=" & PDSIni.slSetup.Item("SITE") & "||cycleno=" & mCycleNo & "||")
                Case "B"
                    ' Date and time are split from the stamp: characters 0 to 7 give ddMMyyyy and
                    ' characters 8 to 11 give HHmm.
                    outStream.WriteLine("type=" & mRecordType & "||storeloc1=" & mStoreLoc1 & "||staffid=" & mStaffid & "||storeloc2=" & mStoreLoc2 & "||date=" & mDateAndTime.Substring(0, 8) & "||productid=" & mProductID & "||serialno=" & mSerial20 & "||qty=" & mQty & "||ptype=" & mType & "||operatorid=" & mOperatorID & "||hhmm=" & mDateAndTime.Substring(8, 4) & "||site=" & PDSIni.slSetup.Item("SITE") & "||lotno=" & mLotNo & "||")
                Case "C"
                    ' Type C trims the padded text fields before writing, while the other types
                    ' write them at their stored widths; its integer ids go through ToString, so
                    ' unset ones appear as -1.
                    outStream.WriteLine("type=" & mRecordType & _
                                        "||patientid=" & Trim(mPatientID) & _
                                        "||episode=" & Trim(mEpisode) & _
                                        "||date=" & mDateAndTime.Substring(0, 8) & _
                                        "||productid=" & Trim(mProductID) & _
                                        "||serialno=" & Trim(mSerial20) & _
                                        "||qty=" & mQty & _
                                        "||ptype=" & mType & _
                                        "||operatorid=" & Trim(mOperatorID) & _
                                        "||storeloc1=" & Trim(mStoreLoc1) & _
                                        "||hhmm=" & mDateAndTime.Substring(8, 4) & _
                                        "||lotno=" & Trim(mLotNo) & _
                                        "||partno=" & Trim(mPartNo) & _
                                        "||pp=" & mPrivPatient & _
                                        "||provider_ref=" & mProvider_ref & _
                                        "||proc_id=" & mProc_id & _
                                        "||prefcardid=" & mPrefCardID.ToString() & _
                                        "||surgeonid=" & mSurgeonID.ToString() & _
                                        "||procedureid=" & mProcedureID.ToString() & _
                                        "||site_id=" & mSiteID & _
                                        "||patientsite=" & mPatientSite & _
                                        "||procdate=" & mProcDate & _
                                        "||prealloc=" & mPreAllocFlag.ToString() & _
                                        "||mrnskipped=" & mMRNSkipped.ToString() & _
                                        "||staffid=" & mStaffid & _
                                        "||theatreid=" & mTheatreID.ToString() & _
                                        "||room=" & mRoom & _
                                        "||site=" & PDSIni.slSetup.Item("SITE") & _
                                        "||preallocref=" & mPreAllocRef & _
                                        "||stocktype=" & mStocktype.ToString() & _
                                        "||patientidint=" & PatientIdInt.ToString() & _
                                        "||")
                Case "D"
                    outStream.WriteLine("type=" & mRecordType & "||storeloc2=" & mStoreLoc2 & "||date=" & mDateAndTime.Substring(0, 8) & "||productid=" & mProductID & "||serialno=" & mSerial20 & "||qty=" & mQty & "||ptype=" & mType & "||operatorid=" & mOperatorID & "||hhmm=" & mDateAndTime.Substring(8, 4) & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||lotno=" & mLotNo & "||")
                Case "E"
                    ' Type E writes the 14-character serial, and it is the only layout that
                    ' carries the return reason.
                    outStream.WriteLine("type=" & mRecordType & "||storeloc2=" & mStoreLoc2 & "||date=" & mDateAndTime.Substring(0, 8) & "||productid=" & mProductID & "||serialno=" & mSerialNo & "||operatorid=" & mOperatorID & "||hhmm=" & mDateAndTime.Substring(8, 4) & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||returnreason=" & mReturnReason & "||")
                Case "F"
                    outStream.WriteLine("type=" & mRecordType & "||datetime=" & mDateAndTime & "||serialno=" & mSerialNo & "||operatorid=" & mOperatorID & "||status=" & mStatus & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||cycleno=" & mCycleNo & "||")
                Case "G"
                    outStream.WriteLine("type=" & mRecordType & "||storeloc1=" & mStoreLoc1 & "||date=" & mDateAndTime.Substring(0, 8) & "||productid=" & mProductID & "||serialno=" & mSerial20 & "||partno=" & mPartNo & "||qty=" & mQty & "||ptype=" & mType & "||operatorid=" & mOperatorID & "||hhmm=" & mDateAndTime.Substring(8, 4) & "||lotno=" & mLotNo & "||returnto=" & mReturnTo & "||processeditem=" & mProcessedItem & "||episode=" & mEpisode & "||patientid=" & mPatientID & "||reason=" & mDiscReason & "||patientsite=" & mPatientSite & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||procdate=" & mProcDate & "||")
                Case "H"
                    outStream.WriteLine("type=" & mRecordType & "||datetime=" & mDateAndTime & "||operatorid=" & mOperatorID & "||status=" & mStatus & "||cycleno=" & mCycleNo & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||batchno=" & mBatchNo & "||")
                Case "J" ' decontaminated items added to batch
                    outStream.WriteLine("type=" & mRecordType & "||datetime=" & mDateAndTime & "||batchno=" & mBatchNo & "||staffid=" & mStaffid & "||steriliserid=" & mSterilID & "||productid=" & mProductID & "||serialno=" & mSerialNo & "||operatorid=" & mOperatorID & "||cycleid=" & mCycleID & "||site=" & PDSIni.slSetup.Item("SITE") & "||cycleno=" & mCycleNo & "||")
                Case "K" ' Batch completed on mass fail
                    outStream.WriteLine("type=" & mRecordType & "||datetime=" & mDateAndTime & "||operatorid=" & mOperatorID & "||status=" & mStatus & "||cycleno=" & mCycleNo & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||batchno=" & mBatchNo & "||")
                Case "L" ' stocktake
                    ' Stocktake lines carry no date or time pairs.
                    outStream.WriteLine("type=" & mRecordType & "||operatorid=" & mOperatorID & "||productid=" & mProductID & "||staffid=" & mStaffid & "||stocktakeid=" & mStockTakeID & "||qty=" & mQty & "||ptype=" & mType & "||site=" & PDSIni.slSetup.Item("SITE") & "||opid2=" & mOpID2 & "||")
                Case "M" 'Basic label item
                    outStream.WriteLine("type=" & mRecordType & "||operatorid=" & mOperatorID & "||storeloc1=" & mStoreLoc1 & "||productid=" & mProductID & "||serialno=" & mSerial20 & "||qty=" & mQty & "||staffid=" & mStaffid & "||lotno=" & mLotNo & "||site=" & PDSIni.slSetup.Item("SITE") & "||ptype=" & mType & "||")
                Case "P" 'Surgical patient details
                    outStream.WriteLine("type=" & mRecordType & "||operatorid=" & mOperatorID & "||patientid=" & mPatientID & "||episode=" & mEpisode & "||staffid=" & mStaffid & "||site=" & PDSIni.slSetup.Item("SITE") & "||procdate=" & mProcDate & "||")
                Case "O" 'Manual stock adjustment
                    ' The store location is written under the key storeid rather than storeloc1,
                    ' together with the public id fields.
                    outStream.WriteLine("type=" & mRecordType & "||staffid=" & mStaffid & "||maqsid=" & mMaQSId & "||storeid=" & mStoreLoc1 & "||SupplierListId=" & mSupplierListId & "||StoreCatalogueId=" & mStoreCatalogueId & "||site=" & PDSIni.slSetup.Item("SITE") & "||qty=" & mQty & "||")
                Case "R" 'Manual PO Delivery
                    outStream.WriteLine("type=" & mRecordType & "||staffid=" & mStaffid & "||PONumber=" & mPONumber & "||productid=" & mProductID & "||site=" & PDSIni.slSetup.Item("SITE") & "||maqsid=" & mMaQSId & "||lotno=" & mLotNo & "||qty=" & mQty & "||")
            End Select
        Catch newError As IOException
            ' Only an IOException from opening or writing the file is handled here.
            MsgBox("Could not write record!", MsgBoxStyle.Critical, "Error writing record")
        Finally
            ' The writer is still Nothing if opening the file threw, so it is checked before
            ' closing.
            If outStream IsNot Nothing Then outStream.Close()
        End Try

    End Sub

End Class
