' Serializable carrier for read-only clinic educator objects, with a disconnected flag and session
' GUID travelling beside them. ClinicEducatorReadOnlyConvertor creates one per load and appends to
' ClinicEducatorReadOnlyList.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class ClinicEdudatorReadOnlyDatasetEntity

    Private _disconnected As Boolean
    Private _sessionID As Guid
    ''' <summary>
    ''' The initializer gives a newly constructed entity an empty list to append to;
    ''' DataContractSerializer skips initializers, so after deserialization a list missing from the
    ''' message is Nothing.
    ''' </summary>
    Private _ClinicEducatorReadOnlyList As New ServiceList(Of ClinicEducatorReadOnly)
    Private _ClinicEducatorReadOnlyDeletedList As New ServiceList(Of ClinicEducatorReadOnly)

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
    <DataMember()> Public Overridable Property ClinicEducatorReadOnlyList() As ServiceList(Of ClinicEducatorReadOnly)
        Get
            Return _ClinicEducatorReadOnlyList
        End Get
        Set(ByVal Value As ServiceList(Of ClinicEducatorReadOnly))
            _ClinicEducatorReadOnlyList = Value
        End Set
    End Property
    <DataMember()> Public Overridable Property ClinicEducatorReadOnlyDeletedList() As ServiceList(Of ClinicEducatorReadOnly)
        Get
            Return _ClinicEducatorReadOnlyDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of ClinicEducatorReadOnly))
            _ClinicEducatorReadOnlyDeletedList = Value
        End Set
    End Property

End Class
