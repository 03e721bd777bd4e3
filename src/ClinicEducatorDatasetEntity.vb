' Serializable carrier for clinic educator objects passed between the service and its callers,
' with a disconnected flag and session GUID. ClinicEducatorConvertor fills ClinicEducatorList when
' loading, and when saving reads it for inserts and updates and reads ClinicEducatorDeletedList
' for rows to delete.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class ClinicEducatorDatasetEntity

    Private _disconnected As Boolean
    Private _sessionID As Guid
    Private _ClinicEducatorList As New ServiceList(Of ClinicEducator)
    ''' <summary>
    ''' The convertor looks up deletions by ID alone, so an entry here only needs a matching ID for
    ''' its row to be marked deleted.
    ''' </summary>
    Private _ClinicEducatorDeletedList As New ServiceList(Of ClinicEducator)

    <DataMember()> Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal Value As Boolean)
            _disconnected = Value
        End Set
    End Property
    <DataMember()> Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal Value As Guid)
            _sessionID = Value
        End Set
    End Property
    <DataMember()> Public Overridable Property ClinicEducatorList() As ServiceList(Of ClinicEducator)
        Get
            Return _ClinicEducatorList
        End Get
        Set(ByVal Value As ServiceList(Of ClinicEducator))
            _ClinicEducatorList = Value
        End Set
    End Property
    <DataMember()> Public Overridable Property ClinicEducatorDeletedList() As ServiceList(Of ClinicEducator)
        Get
            Return _ClinicEducatorDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of ClinicEducator))
            _ClinicEducatorDeletedList = Value
        End Set
    End Property

End Class
