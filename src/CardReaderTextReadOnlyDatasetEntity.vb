' Serializable container that carries card reader text results across a service boundary, along
' with a disconnected flag, a session GUID and a list of service messages.
' CardReaderTextReadOnlyConvertor fills CardReaderTextReadOnlyList with one object per table row.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class CardReaderTextReadOnlyDatasetEntity

    Private _disconnected As Boolean
    Private _sessionID As Guid
    ''' <summary>
    ''' Field initializers give each list an empty starting instance, but DataContractSerializer
    ''' does not run them when deserializing, so a list absent from an incoming message arrives as
    ''' Nothing.
    ''' </summary>
    Private _ServiceMessages As New ServiceList(Of String)
    Private _CardReaderTextReadOnlyList As New ServiceList(Of CardReaderTextReadOnly)
    Private _CardReaderTextReadOnlyDeletedList As New ServiceList(Of CardReaderTextReadOnly)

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
    <DataMember()> Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal Value As ServiceList(Of String))
            _ServiceMessages = Value
        End Set
    End Property
    ''' <summary>
    ''' Replaced wholesale by the setter; the convertor adds to whatever instance is here at load
    ''' time.
    ''' </summary>
    <DataMember()> Public Overridable Property CardReaderTextReadOnlyList() As ServiceList(Of CardReaderTextReadOnly)
        Get
            Return _CardReaderTextReadOnlyList
        End Get
        Set(ByVal Value As ServiceList(Of CardReaderTextReadOnly))
            _CardReaderTextReadOnlyList = Value
        End Set
    End Property
    <DataMember()> Public Overridable Property CardReaderTextReadOnlyDeletedList() As ServiceList(Of CardReaderTextReadOnly)
        Get
            Return _CardReaderTextReadOnlyDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of CardReaderTextReadOnly))
            _CardReaderTextReadOnlyDeletedList = Value
        End Set
    End Property

End Class
