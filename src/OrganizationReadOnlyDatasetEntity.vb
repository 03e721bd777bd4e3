' Serializable container for OrganizationReadOnly items, with a Disconnected flag and a SessionID
' carried alongside. OrganizationReadOnlyConvertor creates a new instance on each read and appends
' one item per dataset row to OrganizationReadOnlyList.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


<DataContract()> _
Public Class OrganizationReadOnlyDatasetEntity


    Private _disconnected As Boolean
    Private _sessionID As Guid


    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(value As Boolean)
            _disconnected = value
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
    ''' Both lists start empty, so LoadOrganizationReadOnly can Add to a newly constructed entity
    ''' without creating the list first.
    ''' </summary>
    Private _OrganizationReadOnlyList As New ServiceList(Of OrganizationReadOnly)
    Private _OrganizationReadOnlyDeletedList As New ServiceList(Of OrganizationReadOnly)
    <DataMember()> _
    Public Overridable Property OrganizationReadOnlyList As ServiceList(Of OrganizationReadOnly)
        Get
            Return _OrganizationReadOnlyList
        End Get
        Set(value As ServiceList(Of OrganizationReadOnly))
            _OrganizationReadOnlyList = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property OrganizationReadOnlyDeletedList As ServiceList(Of OrganizationReadOnly)
        Get
            Return _OrganizationReadOnlyDeletedList
        End Get
        Set(value As ServiceList(Of OrganizationReadOnly))
            _OrganizationReadOnlyDeletedList = value
        End Set
    End Property


End Class
