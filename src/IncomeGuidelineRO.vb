' Serializable income guideline record that carries none of IncomeGuideline's audit fields.
' IncomeGuidelinesReadOnlyConvertor fills it from a dataset row and can also write it back. Each
' property is a plain read/write wrapper over its field. The isNew and isChanged flags the
' convertor checks are inherited from WICBusinessObject.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()>   
Public Class IncomeGuidelineRO
    Inherits WICBusinessObject

    #Region "Private Variables"

    ''' <summary>
    ''' The convertor passes this key to FindByID when matching rows; it is Guid.Empty until set.
    ''' </summary>
    Private _ID As System.Guid
    Private _FamilySizeQt As Short
    ''' <summary>
    ''' The amounts are independent values; none is recalculated from another, and Decimal keeps
    ''' them exact in base ten.
    ''' </summary>
    Private _AnnualAmt As Decimal
    ''' <summary>
    ''' Declared before MonthlyAmt, unlike in IncomeGuideline. DataContractSerializer orders members
    ''' without an explicit Order alphabetically, so this ordering does not change the serialized
    ''' form.
    ''' </summary>
    Private _TwiceMonthlyAmt As Decimal
    Private _MonthlyAmt As Decimal
    Private _BiWeeklyAmt As Decimal
    Private _WeeklyAmt As Decimal
    ''' <summary>
    ''' Only this effective-date field is copied by the convertor. The two below keep their
    ''' defaults, DateTimeOffset.MinValue and DateTime.MinValue, unless a caller assigns them.
    ''' </summary>
    Private _EffectiveDt As System.DateTimeOffset
    Private _EffectiveDtAsSaved As System.DateTimeOffset
    Private _EffectiveDtDate As System.DateTime

    #End Region

    #Region "Standard Properties"

    <DataMember()>
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property FamilySizeQt() As Short
        Get
            Return _FamilySizeQt
        End Get
        Set(ByVal value As Short)
            _FamilySizeQt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property AnnualAmt() As Decimal
        Get
            Return _AnnualAmt
        End Get
        Set(ByVal value As Decimal)
            _AnnualAmt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property TwiceMonthlyAmt() As Decimal
        Get
            Return _TwiceMonthlyAmt
        End Get
        Set(ByVal value As Decimal)
            _TwiceMonthlyAmt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property MonthlyAmt() As Decimal
        Get
            Return _MonthlyAmt
        End Get
        Set(ByVal value As Decimal)
            _MonthlyAmt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property BiWeeklyAmt() As Decimal
        Get
            Return _BiWeeklyAmt
        End Get
        Set(ByVal value As Decimal)
            _BiWeeklyAmt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property WeeklyAmt() As Decimal
        Get
            Return _WeeklyAmt
        End Get
        Set(ByVal value As Decimal)
            _WeeklyAmt = value
        End Set
    End Property


    <DataMember()>
    Public Overridable Property EffectiveDt() As System.DateTimeOffset
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As System.DateTimeOffset)
            _EffectiveDt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property EffectiveDtAsSaved() As System.DateTimeOffset
        Get
            Return _EffectiveDtAsSaved
        End Get
        Set(ByVal value As System.DateTimeOffset)
            _EffectiveDtAsSaved = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property EffectiveDtDate() As System.DateTime
        Get
            Return _EffectiveDtDate
        End Get
        Set(ByVal value As System.DateTime)
            _EffectiveDtDate = value
        End Set
    End Property

    #End Region


End Class
