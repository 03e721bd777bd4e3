' Carries a set of surveys across a data-contract boundary, together with a disconnected flag, a
' session ID and a list of service messages. When reading a dataset, SurveyConvertor fills
' SurveyList. When writing, it turns SurveyList into added or updated rows and SurveyDeletedList
' into row deletions.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Base.Security

<DataContractAttribute()> Public Class SurveyDatasetEntity
    
#Region " Properties and member variables "
    Private _disconnected As Boolean
    Private _sessionID As System.Guid
    Private _ServiceMessages As New ServiceList(Of String)
    ''' <summary>
    ''' The lists start empty. DataContractSerializer does not run field initializers, so after
    ''' deserialization a list missing from the message is Nothing. LoadSurveyList treats a Nothing
    ''' list as empty.
    ''' </summary>
    Private _SurveyList As New ServiceList(Of Survey)
    ''' <summary>
    ''' The rows of these surveys are deleted after SurveyList has been written, so a survey in both
    ''' lists ends with its row deleted.
    ''' </summary>
    Private _SurveyDeletedList As New ServiceList(Of Survey)

    <DataMemberAttribute()> Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal Value As Boolean)
            _disconnected = Value
        End Set
    End Property
    
    <DataMemberAttribute()> Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal Value As System.Guid)
            _sessionID = Value
        End Set
    End Property
    
    <DataMemberAttribute()> Public Overridable Property ServiceMessages() As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal value As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of String))
            _ServiceMessages = value
        End Set
    End Property

    ''' <summary>
    ''' The setter swaps the whole collection. LoadDatasetIntoCollection adds to the list of a newly
    ''' created entity, so that list starts empty.
    ''' </summary>
    <DataMember()> Public Overridable Property SurveyList() As ServiceList(Of Survey)
        Get
            Return _SurveyList
        End Get
        Set(ByVal value As ServiceList(Of Survey))
            _SurveyList = value
        End Set
    End Property
    <DataMember()> Public Overridable Property SurveyDeletedList() As ServiceList(Of Survey)
        Get
            Return _SurveyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of Survey))
            _SurveyDeletedList = value
        End Set
    End Property

#End Region
#Region " Public methods "

#End Region
#Region " Constructors "

#End Region
#Region " Private methods "

#End Region
End Class
