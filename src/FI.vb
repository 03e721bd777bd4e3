Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Serializable FI record. Property names form the DataContract element names, so renaming one
''' breaks clients bound to the old name. Without an Order on DataMember, elements are written in
''' alphabetical order.
''' </summary>
<DataContract()> Public Class FI
    Inherits WICBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' Guid fields that are not nullable default to Guid.Empty. An empty value cannot be told apart
    ''' from "not set" by the type alone.
    ''' </summary>
    Private _ID As Guid
    Private _FI_Nr As String
    Private _Cln_ID As Guid
    Private _SFI_ID As Guid
    ''' <summary>
    ''' Nullable Guids may legitimately be Nothing. Test HasValue before using Value, or an
    ''' InvalidOperationException is thrown.
    ''' </summary>
    Private _Vend_ID As Nullable(Of Guid)
    Private _Part_ID As Nullable(Of Guid)
    ''' <summary>
    ''' _Stfp_ID is a plain Guid although it sits among nullable ones, so it is never Nothing. A
    ''' missing value reaches callers as Guid.Empty rather than as an empty Nullable.
    ''' </summary>
    Private _Stfp_ID As Guid
    Private _PRX_ID As Nullable(Of Guid)
    ''' <summary>
    ''' Dates use DateTimeOffset, which keeps the UTC offset. InsertDt below is a plain DateTime
    ''' without an offset, so convert before comparing it with these.
    ''' </summary>
    Private _CreateDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' Comparing two of these dates compares the instants they denote, so 10:00 +02:00 and 08:00
    ''' +00:00 are equal. If either side is Nothing the comparison yields Nothing, which an If
    ''' statement treats as False.
    ''' </summary>
    Private _ExpirationDt As Nullable(Of DateTimeOffset)
    Private _FirstUseDt As Nullable(Of DateTimeOffset)
    Private _LastUseDt As Nullable(Of DateTimeOffset)
    Private _RedemptionDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' Amounts are Nullable(Of Decimal). Nothing means no amount was recorded and is distinct from
    ''' 0D. Arithmetic on a Nothing operand yields Nothing.
    ''' </summary>
    Private _RedemptionAmt As Nullable(Of Decimal)
    ''' <summary>
    ''' Worked case: with RedemptionAmt = 12.50D and NotToExceedAmt = Nothing, RedemptionAmt &gt;
    ''' NotToExceedAmt yields Nothing, and an If on it takes the Else branch. Test HasValue first
    ''' when an absent limit must be handled on its own.
    ''' </summary>
    Private _NotToExceedAmt As Nullable(Of Decimal)
    Private _AvgPriceAmt As Nullable(Of Decimal)
    ''' <summary>
    ''' Nothing ties a void reason to _VoidDt. Each setter writes only its own field, so a record
    ''' can carry a reason with no date or a date with no reason.
    ''' </summary>
    Private _VoidReasonCd As String
    Private _VoidDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' Boolean flags default to False when not set or when missing from a deserialized message.
    ''' </summary>
    Private _ReissuedFIIn As Boolean
    ''' <summary>
    ''' Defaults apply per flag, so a message that carries only ComplianceBuyIn leaves every other
    ''' flag False on the new instance.
    ''' </summary>
    Private _ComplianceBuyIn As Boolean
    Private _BankExtractIn As Boolean
    ''' <summary>
    ''' Int16 counter, limited to 32767. Incrementing it past that throws OverflowException under
    ''' checked arithmetic, which is the Visual Basic default.
    ''' </summary>
    Private _BankExtractCtr As Int16
    ''' <summary>
    ''' _BankExtractIn, _BankExtractCtr and _BankExtractDt are set independently. The class does not
    ''' raise the counter or stamp the date when the flag changes, so callers must keep the three in
    ''' step.
    ''' </summary>
    Private _BankExtractDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' String fields may be Nothing as well as empty. Check with String.IsNullOrEmpty rather than
    ''' comparing to "".
    ''' </summary>
    Private _OriginalFINr As String
    Private _MailedIn As Boolean
    ''' <summary>
    ''' The _BankReject fields are not cross-checked either: a reject amount may be recorded with no
    ''' date or code.
    ''' </summary>
    Private _BankRejectDt As Nullable(Of DateTimeOffset)
    Private _BankRejectCd As String
    Private _BankRejectAmt As Nullable(Of Decimal)
    Private _BankPayRequestDt As Nullable(Of DateTimeOffset)
    Private _RebateProcDt As Nullable(Of DateTimeOffset)
    Private _DBSource As String
    Private _ReissuedToVendorIn As Boolean
    Private _CheckMailedRsnCd As String
    ''' <summary>
    ''' Byte, so the sequence range is 0..255. Assigning 256 or a negative value throws
    ''' OverflowException.
    ''' </summary>
    Private _FISeqNr As Byte
    ''' <summary>
    ''' The three proration codes are free strings with no list of allowed values enforced here. Any
    ''' text, including Nothing, is stored as given.
    ''' </summary>
    Private _ProrationOverrideCd As String
    Private _ProrationCd As String
    Private _ProrationReissueOverrideCd As String
    Private _DirectShipIn As Boolean
    Private _CashValueVoucherIn As Boolean
    ''' <summary>
    ''' Paired with _InsertDt by name only. Neither is filled in automatically, so a new instance
    ''' carries Guid.Empty and DateTime.MinValue until a caller assigns them.
    ''' </summary>
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' Not nullable. An unset value serializes as DateTime.MinValue.
    ''' </summary>
    Private _InsertDt As DateTime
    ''' <summary>
    ''' The initializer runs only on normal construction. DataContractSerializer skips field
    ''' initializers, so after deserialization both MFIGrouping lists hold what the message carried
    ''' and may be Nothing.
    ''' </summary>
    Private _MFIGroupingList As New ServiceList(Of MFIGrouping)
    ''' <summary>
    ''' Kept apart from MFIGroupingList. Items here are not part of the active grouping list.
    ''' </summary>
    Private _MFIGroupingDeletedList As New ServiceList(Of MFIGrouping)

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the backing field and the
    ''' setter stores the value unchanged, with no validation, change notification or dirty
    ''' tracking. Rules such as ranges or paired fields must therefore be enforced by callers.
    ''' Nothing in this class generates an ID, so a new FI keeps Guid.Empty until one is assigned.
    ''' </summary>
    <DataMember()> Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, so Nothing, an empty string and padded text are all distinct values. No
    ''' member trims FI_Nr, checks its format, compares it with OriginalFINr or fills one from the
    ''' other.
    ''' </summary>
    <DataMember()> Public Overridable Property FI_Nr() As String
        Get
            Return _FI_Nr
        End Get
        Set(ByVal value As String)
            _FI_Nr = value
        End Set
    End Property

    <DataMember()> Public Overridable Property Cln_ID() As Guid
        Get
            Return _Cln_ID
        End Get
        Set(ByVal value As Guid)
            _Cln_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property SFI_ID() As Guid
        Get
            Return _SFI_ID
        End Get
        Set(ByVal value As Guid)
            _SFI_ID = value
        End Set
    End Property

    ''' <summary>
    ''' When Vend_ID is Nothing, DataContractSerializer writes the element as nil, because
    ''' EmitDefaultValue defaults to True. Reading it back gives Nothing again, so absence survives
    ''' the round trip.
    ''' </summary>
    <DataMember()> Public Overridable Property Vend_ID() As Nullable(Of Guid)
        Get
            Return _Vend_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Vend_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property Part_ID() As Nullable(Of Guid)
        Get
            Return _Part_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Part_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property Stfp_ID() As Guid
        Get
            Return _Stfp_ID
        End Get
        Set(ByVal value As Guid)
            _Stfp_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property PRX_ID() As Nullable(Of Guid)
        Get
            Return _PRX_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _PRX_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Because the offset travels with the value, a CreateDt written in one time zone and read in
    ''' another still denotes the same instant. Only its local clock reading differs.
    ''' </summary>
    <DataMember()> Public Overridable Property CreateDt() As Nullable(Of DateTimeOffset)
        Get
            Return _CreateDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _CreateDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ExpirationDt() As Nullable(Of DateTimeOffset)
        Get
            Return _ExpirationDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _ExpirationDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FirstUseDt() As Nullable(Of DateTimeOffset)
        Get
            Return _FirstUseDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _FirstUseDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property LastUseDt() As Nullable(Of DateTimeOffset)
        Get
            Return _LastUseDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _LastUseDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property RedemptionDt() As Nullable(Of DateTimeOffset)
        Get
            Return _RedemptionDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RedemptionDt = value
        End Set
    End Property

    ''' <summary>
    ''' Decimal keeps the scale it was given, so 12.5D and 12.50D compare equal but may format
    ''' differently. The setter does not round.
    ''' </summary>
    <DataMember()> Public Overridable Property RedemptionAmt() As Nullable(Of Decimal)
        Get
            Return _RedemptionAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _RedemptionAmt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property NotToExceedAmt() As Nullable(Of Decimal)
        Get
            Return _NotToExceedAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _NotToExceedAmt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property AvgPriceAmt() As Nullable(Of Decimal)
        Get
            Return _AvgPriceAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _AvgPriceAmt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property VoidReasonCd() As String
        Get
            Return _VoidReasonCd
        End Get
        Set(ByVal value As String)
            _VoidReasonCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property VoidDt() As Nullable(Of DateTimeOffset)
        Get
            Return _VoidDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _VoidDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ReissuedFIIn() As Boolean
        Get
            Return _ReissuedFIIn
        End Get
        Set(ByVal value As Boolean)
            _ReissuedFIIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ComplianceBuyIn() As Boolean
        Get
            Return _ComplianceBuyIn
        End Get
        Set(ByVal value As Boolean)
            _ComplianceBuyIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankExtractIn() As Boolean
        Get
            Return _BankExtractIn
        End Get
        Set(ByVal value As Boolean)
            _BankExtractIn = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Int16, including negatives. No member ensures the counter only grows or stays at
    ''' or above zero.
    ''' </summary>
    <DataMember()> Public Overridable Property BankExtractCtr() As Int16
        Get
            Return _BankExtractCtr
        End Get
        Set(ByVal value As Int16)
            _BankExtractCtr = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankExtractDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankExtractDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankExtractDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property OriginalFINr() As String
        Get
            Return _OriginalFINr
        End Get
        Set(ByVal value As String)
            _OriginalFINr = value
        End Set
    End Property

    <DataMember()> Public Overridable Property MailedIn() As Boolean
        Get
            Return _MailedIn
        End Get
        Set(ByVal value As Boolean)
            _MailedIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankRejectDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankRejectDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankRejectDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankRejectCd() As String
        Get
            Return _BankRejectCd
        End Get
        Set(ByVal value As String)
            _BankRejectCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankRejectAmt() As Nullable(Of Decimal)
        Get
            Return _BankRejectAmt
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            _BankRejectAmt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property BankPayRequestDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BankPayRequestDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BankPayRequestDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property RebateProcDt() As Nullable(Of DateTimeOffset)
        Get
            Return _RebateProcDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _RebateProcDt = value
        End Set
    End Property

    <DataMember()> Public Overridable Property DBSource() As String
        Get
            Return _DBSource
        End Get
        Set(ByVal value As String)
            _DBSource = value
        End Set
    End Property

    ''' <summary>
    ''' ReissuedToVendorIn and ReissuedFIIn are separate flags; setting one never changes the other.
    ''' </summary>
    <DataMember()> Public Overridable Property ReissuedToVendorIn() As Boolean
        Get
            Return _ReissuedToVendorIn
        End Get
        Set(ByVal value As Boolean)
            _ReissuedToVendorIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property CheckMailedRsnCd() As String
        Get
            Return _CheckMailedRsnCd
        End Get
        Set(ByVal value As String)
            _CheckMailedRsnCd = value
        End Set
    End Property

    ''' <summary>
    ''' The Byte range is enforced at the caller's conversion, not here. For example, CByte(300)
    ''' throws before the setter is reached, so the setter only ever sees 0..255.
    ''' </summary>
    <DataMember()> Public Overridable Property FISeqNr() As Byte
        Get
            Return _FISeqNr
        End Get
        Set(ByVal value As Byte)
            _FISeqNr = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ProrationOverrideCd() As String
        Get
            Return _ProrationOverrideCd
        End Get
        Set(ByVal value As String)
            _ProrationOverrideCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ProrationCd() As String
        Get
            Return _ProrationCd
        End Get
        Set(ByVal value As String)
            _ProrationCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property ProrationReissueOverrideCd() As String
        Get
            Return _ProrationReissueOverrideCd
        End Get
        Set(ByVal value As String)
            _ProrationReissueOverrideCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property DirectShipIn() As Boolean
        Get
            Return _DirectShipIn
        End Get
        Set(ByVal value As Boolean)
            _DirectShipIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property CashValueVoucherIn() As Boolean
        Get
            Return _CashValueVoucherIn
        End Get
        Set(ByVal value As Boolean)
            _CashValueVoucherIn = value
        End Set
    End Property

    <DataMember()> Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps whatever DateTime.Kind it is given. DataContractSerializer writes Utc
    ''' values with a Z suffix, Local values with the machine's offset and Unspecified values with
    ''' neither, so the same clock time can be read differently on another machine.
    ''' </summary>
    <DataMember()> Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing, and nothing re-creates the list afterwards. Code that enumerates
    ''' or adds to MFIGroupingList should first check that it is not Nothing, especially after
    ''' deserialization.
    ''' </summary>
    <DataMember()> Public Overridable Property MFIGroupingList() As ServiceList(Of MFIGrouping)
        Get
            Return _MFIGroupingList
        End Get
        Set(ByVal value As ServiceList(Of MFIGrouping))
            _MFIGroupingList = value
        End Set
    End Property

    ''' <summary>
    ''' No member moves an item from MFIGroupingList to this list or checks that an item is not in
    ''' both. Callers that mark a grouping as deleted must remove it from one list and add it to the
    ''' other themselves.
    ''' </summary>
    <DataMember()> Public Overridable Property MFIGroupingDeletedList() As ServiceList(Of MFIGrouping)
        Get
            Return _MFIGroupingDeletedList
        End Get
        Set(ByVal value As ServiceList(Of MFIGrouping))
            _MFIGroupingDeletedList = value
        End Set
    End Property

#End Region

End Class
