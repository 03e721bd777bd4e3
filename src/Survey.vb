' Holds one survey: its ID, optional LA_ID and Cln_ID links, a TitleDc and Status, and insert and
' modify audit values. It also holds an optional respondent count, a begin/end DateTimeOffset
' range, and current and deleted lists of Question. Optional values use Nullable types, so their
' absence is HasValue = False rather than a default number or date. The setters accept any value,
' including an EndDt earlier than BeginDt.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class Survey
    Inherits WICBusinessObject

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

    ''' <summary>
    ''' LA_ID and Cln_ID are Nullable(Of Guid), unlike ID, so a missing link reads as no value
    ''' instead of Guid.Empty. Test HasValue before reading Value, which throws
    ''' InvalidOperationException when empty.
    ''' </summary>
    Private _LA_ID As Nullable(Of Guid)
    <DataMember()> _
    Public Overridable Property LA_ID() As Nullable(Of Guid)
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _LA_ID = value
        End Set
    End Property

    Private _Cln_ID As Nullable(Of Guid)
    <DataMember()> _
    Public Overridable Property Cln_ID() As Nullable(Of Guid)
        Get
            Return _Cln_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            _Cln_ID = value
        End Set
    End Property

    Private _TitleDc As String
    <DataMember()> _
    Public Overridable Property TitleDc() As String
        Get
            Return _TitleDc
        End Get
        Set(ByVal value As String)
            _TitleDc = value
        End Set
    End Property

    Private _Status As String
    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _InsertStfpID As Guid
    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    Private _InsertDt As Date
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    Private _ModifyStfpID As Guid
    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Private _ModifyDt As Date
    <DataMember()> _
    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As Date)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' NbrRespondents is Nullable(Of Integer), so no value stays distinct from a stored count of 0.
    ''' </summary>
    Private _NbrRespondents As Nullable(Of Integer)
    <DataMember()> _
    Public Overridable Property NbrRespondents() As Nullable(Of Integer)
        Get
            Return _NbrRespondents
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _NbrRespondents = value
        End Set
    End Property

    ''' <summary>
    ''' BeginDt and EndDt compare by instant when both have values. If either is empty, a VB
    ''' comparison such as BeginDt &lt; EndDt yields Nothing, which an If statement treats as False.
    ''' </summary>
    Private _BeginDt As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property BeginDt() As Nullable(Of DateTimeOffset)
        Get
            Return _BeginDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _BeginDt = value
        End Set
    End Property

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

    ''' <summary>
    ''' QuestionList and QuestionDeletedList are distinct ServiceList objects created for each
    ''' Survey. Two surveys never share a list unless a setter assigns the same instance to both.
    ''' </summary>
    Private _QuestionList As New ServiceList(Of Question)
    <DataMember()> _
    Public Overridable Property QuestionList() As ServiceList(Of Question)
        Get
            Return _QuestionList
        End Get
        Set(ByVal value As ServiceList(Of Question))
            _QuestionList = value
        End Set
    End Property

    Private _QuestionDeletedList As New ServiceList(Of Question)
    <DataMember()> _
    Public Overridable Property QuestionDeletedList() As ServiceList(Of Question)
        Get
            Return _QuestionDeletedList
        End Get
        Set(ByVal value As ServiceList(Of Question))
            _QuestionDeletedList = value
        End Set
    End Property

End Class
