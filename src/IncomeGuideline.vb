' Editable income guideline record exchanged through IncomeGuidelinesDatasetEntity. It holds a
' family size, five pay-period amounts, audit identifiers and times, and three effective-date
' values. IncomeGuidelineConvertor fills it from a dataset row and later writes it back. On that
' write, the isNew and isChanged flags this class inherits from WICBusinessObject decide whether a
' row is added, updated or left alone. The properties only store values: nothing here validates
' one or derives it from another.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

<DataContract()>   
Public Class IncomeGuideline
    Inherits WICBusinessObject

#Region "Private Variables"

    Private _ID As System.Guid
    ''' <summary>
    ''' Short, so the largest family size it can hold is 32767.
    ''' </summary>
    Private _FamilySizeQt As Short
    ''' <summary>
    ''' The five amounts are stored independently and no property recalculates one from another. For
    ''' example, setting AnnualAmt to 24000 leaves MonthlyAmt at whatever it held before. Decimal
    ''' keeps them exact in base ten.
    ''' </summary>
    Private _AnnualAmt As Decimal
    Private _MonthlyAmt As Decimal
    Private _TwiceMonthlyAmt As Decimal
    Private _BiWeeklyAmt As Decimal
    Private _WeeklyAmt As Decimal
    ''' <summary>
    ''' Copied between object and row unchanged by the convertor; unlike the audit dates, it is
    ''' never stamped automatically.
    ''' </summary>
    Private _InsertStfpID As System.Guid
    ''' <summary>
    ''' When the convertor saves a new object it writes UtcNow to the row rather than this value. It
    ''' also writes UtcNow for ModifyDt on new or changed objects, and the object's own fields keep
    ''' their old values.
    ''' </summary>
    Private _InsertDt As System.DateTime
    Private _ModifyStfpID As System.Guid
    Private _ModifyDt As System.DateTime
        ''' <summary>
        ''' DateTimeOffset keeps the UTC offset together with the instant. Of the three
        ''' effective-date fields, this is the only one the convertor reads from or writes to the
        ''' dataset.
        ''' </summary>
        Private _EffectiveDt As System.DateTimeOffset
        Private _EffectiveDtAsSaved As System.DateTimeOffset
        Private _EffectiveDtDate As System.DateTime

#End Region

#Region "Standard Properties"

    ''' <summary>
    ''' The convertor passes this to FindByID, so it must equal the row's ID for an update or
    ''' deletion to reach that row.
    ''' </summary>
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
    Public Overridable Property MonthlyAmt() As Decimal
        Get
            Return _MonthlyAmt
        End Get
        Set(ByVal value As Decimal)
            _MonthlyAmt = value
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
    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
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
