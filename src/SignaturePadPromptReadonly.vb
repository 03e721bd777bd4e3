' Holds a read-only view of a prompt: the same ID, codes, DisplayText and Recorded/Effective/End
' date groups as SignaturePadPrompt, but without the insert and modify audit fields.
' SignaturePadPromptReadonlyConvertor fills instances from typed dataset rows and adds them to a
' SignaturePadPromptReadonlyDatasetEntity list. Despite the name, every property has a public
' setter, so nothing in the class stops an instance from being changed after it is loaded.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SignaturePadPromptReadonly
    Inherits WICBusinessObject

    ''' <summary>
    ''' The convertor copies ID straight from the dataset row.
    ''' </summary>
    Private _ID As Guid
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Private _SignatureTypeCd As String
    <DataMember()> _
    Public Overridable Property SignatureTypeCd() As String
        Get
            Return _SignatureTypeCd
        End Get
        Set(ByVal value As String)
            _SignatureTypeCd = value
        End Set
    End Property

    Private _OutputLanguageCd As String
    <DataMember()> _
    Public Overridable Property OutputLanguageCd() As String
        Get
            Return _OutputLanguageCd
        End Get
        Set(ByVal value As String)
            _OutputLanguageCd = value
        End Set
    End Property

    Private _DisplayText As String
    <DataMember()> _
    Public Overridable Property DisplayText() As String
        Get
            Return _DisplayText
        End Get
        Set(ByVal value As String)
            _DisplayText = value
        End Set
    End Property

    Private _RecordedDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDt() As DateTimeOffset
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _RecordedDt = value
        End Set
    End Property

    ''' <summary>
    ''' The convertor does not assign RecordedDtAsSaved, RecordedDtDate or the other AsSaved and
    ''' Date companions. After loading they hold their defaults: DateTimeOffset.MinValue,
    ''' Date.MinValue, or no value for the nullable End pair.
    ''' </summary>
    Private _RecordedDtAsSaved As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDtAsSaved() As DateTimeOffset
        Get
            Return _RecordedDtAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            _RecordedDtAsSaved = value
        End Set
    End Property

    Private _RecordedDtDate As Date
    <DataMember()> _
     Public Overridable Property RecordedDtDate() As Date
        Get
            Return _RecordedDtDate
        End Get
        Set(ByVal value As Date)
            _RecordedDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' The convertor assigns EffectiveDt directly from the row, with no null check.
    ''' </summary>
    Private _EffectiveDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property EffectiveDt() As DateTimeOffset
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _EffectiveDt = value
        End Set
    End Property

    Private _EffectiveDtAsSaved As DateTimeOffset
    <DataMember()> _
    Public Overridable Property EffectiveDtAsSaved() As DateTimeOffset
        Get
            Return _EffectiveDtAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            _EffectiveDtAsSaved = value
        End Set
    End Property

    Private _EffectiveDtDate As Date
    <DataMember()> _
    Public Overridable Property EffectiveDtDate() As Date
        Get
            Return _EffectiveDtDate
        End Get
        Set(ByVal value As Date)
            _EffectiveDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' EndDt is the only date the convertor treats as optional; a null EndDt column becomes a
    ''' Nullable with no value here.
    ''' </summary>
    Private _EndDt As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property EndDt() As Nullable(Of DateTimeOffset)
        Get
            Return _EndDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _EndDt = value
        End Set
    End Property

    Private _EndDtAsSaved As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property EndDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _EndDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _EndDtAsSaved = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable(Of Date), so leaving it unset gives HasValue = False rather than Date.MinValue.
    ''' </summary>
    Private _EndDtDate As Nullable(Of Date)
    <DataMember()> _
    Public Overridable Property EndDtDate() As Nullable(Of Date)
        Get
            Return _EndDtDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _EndDtDate = value
        End Set
    End Property

End Class
