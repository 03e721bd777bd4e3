' Serializable record of survey participation. It holds Sur_ID and Part_ID, a declined flag, the
' insert details, an optional collection time, and the ParticipantResponse items with a separate
' list of removed ones. The constructor creates both response lists for locally built objects. The
' properties store and return values without checks, and each has a public setter despite the
' class name.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class ParticipantSurveyReadOnly
    Inherits WICBusinessObject

#Region "Fields"
    Private _ID As Guid
    Private _Sur_ID As Guid
    Private _Part_ID As Guid
    ''' <summary>
    ''' A plain Boolean, so a record built without setting it reads as not declined.
    ''' </summary>
    Private _DeclinedIn As Boolean
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' InsertDt is a Date with no offset, while CollectedDt is a DateTimeOffset, so comparing them
    ''' needs a conversion, for example through CollectedDt.Value.UtcDateTime when InsertDt holds
    ''' UTC.
    ''' </summary>
    Private _InsertDt As Date
    ''' <summary>
    ''' Nullable, so an unknown collection time is Nothing; read Value only after HasValue is True.
    ''' </summary>
    Private _CollectedDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' Both response lists are DataMembers, so both serialize with the record; nothing here stops
    ''' one response from appearing in both.
    ''' </summary>
    Private _ParticipantResponseList As ServiceList(Of ParticipantResponse)
    Private _ParticipantResponseDeletedList As ServiceList(Of ParticipantResponse)
#End Region

#Region "Properties"

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Sur_ID() As Guid
        Get
            Return _Sur_ID
        End Get
        Set(ByVal value As Guid)
            _Sur_ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Part_ID() As Guid
        Get
            Return _Part_ID
        End Get
        Set(ByVal value As Guid)
            _Part_ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property DeclinedIn() As Boolean
        Get
            Return _DeclinedIn
        End Get
        Set(ByVal value As Boolean)
            _DeclinedIn = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property CollectedDt() As Nullable(Of DateTimeOffset)
        Get
            Return _CollectedDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _CollectedDt = value
        End Set
    End Property
    <DataMember()>
    Public Overridable Property ParticipantResponseList() As ServiceList(Of ParticipantResponse)
        Get
            Return _ParticipantResponseList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantResponse))
            _ParticipantResponseList = value
        End Set
    End Property
    <DataMember()>
    Public Overridable Property ParticipantResponseDeletedList() As ServiceList(Of ParticipantResponse)
        Get
            Return _ParticipantResponseDeletedList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantResponse))
            _ParticipantResponseDeletedList = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' DataContractSerializer skips this constructor, so a deserialized record may hold Nothing for
    ''' a list that was absent from the message.
    ''' </summary>
    Sub New()
        MyBase.New()
        _ParticipantResponseList = New ServiceList(Of ParticipantResponse)
        _ParticipantResponseDeletedList = New ServiceList(Of ParticipantResponse)
    End Sub

#End Region
End Class
