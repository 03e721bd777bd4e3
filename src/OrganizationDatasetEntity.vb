' Carries a set of Organization objects between OrganizationConvertor and its callers as a data
' contract. The convertor fills OrganizationList when reading. When writing, it upserts the items
' of OrganizationList and deletes the rows of items in OrganizationDeletedList. EntityException
' and SessionID are serialized alongside the lists.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


<DataContract()> _
Public Class OrganizationDatasetEntity


    Private _entityException As Exception
    Private _sessionID As Guid


    <DataMember()> _
    Public Overridable Property EntityException() As Exception
        Get
            Return _entityException
        End Get
        Set(value As Exception)
            _entityException = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(value As Guid)
            _sessionID = value
        End Set
    End Property


    ''' <summary>
    ''' Both lists start empty, so a freshly constructed entity can be appended to at once. The
    ''' convertor still treats a Nothing list as empty.
    ''' </summary>
    Private _OrganizationList As New ServiceList(Of Organization)
    Private _OrganizationDeletedList As New ServiceList(Of Organization)
    <DataMember()> _
    Public Overridable Property OrganizationList As ServiceList(Of Organization)
        Get
            Return _OrganizationList
        End Get
        Set(value As ServiceList(Of Organization))
            _OrganizationList = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property OrganizationDeletedList As ServiceList(Of Organization)
        Get
            Return _OrganizationDeletedList
        End Get
        Set(value As ServiceList(Of Organization))
            _OrganizationDeletedList = value
        End Set
    End Property


End Class
