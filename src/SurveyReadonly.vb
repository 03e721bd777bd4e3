' A serializable view of one survey: its ID, two nullable foreign keys, title, status, begin and
' end dates, and its questions as QuestionReadonly objects. SurveyReadonlyConvertor fills the
' properties from ID through EndDt, plus QuestionReadonlyList, from the read-only dataset. It
' leaves the AsSaved and Date variants and the deleted question list unset. Every property is a
' DataMember, so all of them travel when the object is serialized.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Base.Security

<DataContractAttribute()> Public Class SurveyReadonly
    Inherits TALMEBEX.Services.Base.BusinessObjects.WICBusinessObject
    
#Region " Properties and member variables "
    Private _ID As System.Guid

    ''' <summary>
    ''' The type allows Nothing, but the convertor stores a null column as Guid.Empty. Loaded
    ''' objects therefore always have a value here, and an absent key shows as Guid.Empty.
    ''' </summary>
    Private _LA_ID As System.Nullable(Of System.Guid)

    Private _Cln_ID As System.Nullable(Of System.Guid)

    Private _TitleDc As String

    Private _Status As String

    ''' <summary>
    ''' Nothing when the source column is null. The same holds for EndDt.
    ''' </summary>
    Private _BeginDt As System.Nullable(Of System.DateTimeOffset)
    Private _BeginDtAsSaved As System.Nullable(Of System.DateTimeOffset)
    Private _BeginDtDate As System.Nullable(Of System.DateTime)

    Private _EndDt As System.Nullable(Of System.DateTimeOffset)
    Private _EndDtAsSaved As System.Nullable(Of System.DateTimeOffset)
    Private _EndDtDate As System.Nullable(Of System.DateTime)
    ''' <summary>
    ''' Created empty with the object, so the convertor can add questions to it directly without
    ''' assigning a list first.
    ''' </summary>
    Private _QuestionReadonlyList As New ServiceList(Of Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.QuestionReadonly)
    ''' <summary>
    ''' Also created empty, and nothing in the read path adds to it.
    ''' </summary>
    Private _QuestionReadonlyDeletedList As New ServiceList(Of Global.TALMEBEX.Services.SystemAdministration.BusinessObjects.QuestionReadonly)

    <DataMemberAttribute()> Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(value As System.Guid)
            _ID = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property LA_ID() As System.Nullable(Of System.Guid)
        Get
            Return _LA_ID
        End Get
        Set(value As System.Nullable(Of System.Guid))
            _LA_ID = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property Cln_ID() As System.Nullable(Of System.Guid)
        Get
            Return _Cln_ID
        End Get
        Set(value As System.Nullable(Of System.Guid))
            _Cln_ID = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property TitleDc() As String
        Get
            Return _TitleDc
        End Get
        Set(value As String)
            _TitleDc = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property BeginDt() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _BeginDt
        End Get
        Set(value As System.Nullable(Of System.DateTimeOffset))
            _BeginDt = value
        End Set
    End Property

    ''' <summary>
    ''' SurveyReadonlyConvertor does not set this, so it stays Nothing unless a caller assigns it.
    ''' BeginDtDate, EndDtAsSaved and EndDtDate behave the same way.
    ''' </summary>
    <DataMemberAttribute()> Public Overridable Property BeginDtAsSaved() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _BeginDtAsSaved
        End Get
        Set(value As System.Nullable(Of System.DateTimeOffset))
            _BeginDtAsSaved = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property BeginDtDate() As System.Nullable(Of System.DateTime)
        Get
            Return _BeginDtDate
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            _BeginDtDate = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property EndDt() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _EndDt
        End Get
        Set(value As System.Nullable(Of System.DateTimeOffset))
            _EndDt = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property EndDtAsSaved() As System.Nullable(Of System.DateTimeOffset)
        Get
            Return _EndDtAsSaved
        End Get
        Set(value As System.Nullable(Of System.DateTimeOffset))
            _EndDtAsSaved = value
        End Set
    End Property

    <DataMemberAttribute()> Public Overridable Property EndDtDate() As System.Nullable(Of System.DateTime)
        Get
            Return _EndDtDate
        End Get
        Set(value As System.Nullable(Of System.DateTime))
            _EndDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' Filled in the order in which GetQuestionReadonlyRows returns the survey's child rows.
    ''' </summary>
    <DataMember()> Public Overridable Property QuestionReadonlyList() As ServiceList(Of QuestionReadonly)
        Get
            Return _QuestionReadonlyList
        End Get
        Set(ByVal value As ServiceList(Of QuestionReadonly))
            _QuestionReadonlyList = value
        End Set
    End Property

    <DataMember()> Public Overridable Property QuestionReadonlyDeletedList() As ServiceList(Of QuestionReadonly)
        Get
            Return _QuestionReadonlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of QuestionReadonly))
            _QuestionReadonlyDeletedList = value
        End Set
    End Property

#End Region
End Class
