' Serializable container for the EmergencyPrep data that EmergencyPrepConvertor reads and fills.
' DataContract marks it for DataContractSerializer, and each DataMember property is carried along.
' It holds the current StateRx and FI lists, their deleted lists, service messages, a session
' identifier and a disconnected flag.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class EmergencyPrepDataSetEntity
    Private _disconnected As Boolean
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal Value As Boolean)
            _disconnected = Value
        End Set
    End Property

    Private _sessionID As Guid
    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal Value As Guid)
            _sessionID = Value
        End Set
    End Property

    Private _ServiceMessages As ServiceList(Of String)
    <DataMember()> _
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal Value As ServiceList(Of String))
            _ServiceMessages = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates all five lists empty. DataContractSerializer does not run constructors when
    ''' deserializing, so a list missing from the payload arrives as Nothing, which the converter's
    ''' If(list, New ServiceList) checks treat as empty.
    ''' </summary>
    Public Sub New()
        _ServiceMessages = New ServiceList(Of String)
        _StateRxList = New ServiceList(Of StateRx)
        _StateRxDeletedList = New ServiceList(Of StateRx)
        _FIList = New ServiceList(Of FI)
        _FIDeletedList = New ServiceList(Of FI)
    End Sub

    Private _StateRxList As ServiceList(Of StateRx)
    <DataMember()> _
    Public Overridable Property StateRxList() As ServiceList(Of StateRx)
        Get
            Return _StateRxList
        End Get
        Set(ByVal Value As ServiceList(Of StateRx))
            _StateRxList = Value
        End Set
    End Property

    Private _StateRxDeletedList As ServiceList(Of StateRx)
    <DataMember()> _
    Public Overridable Property StateRxDeletedList() As ServiceList(Of StateRx)
        Get
            Return _StateRxDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of StateRx))
            _StateRxDeletedList = Value
        End Set
    End Property

    Private _FIList As ServiceList(Of FI)
    <DataMember()> _
    Public Overridable Property FIList() As ServiceList(Of FI)
        Get
            Return _FIList
        End Get
        Set(ByVal Value As ServiceList(Of FI))
            _FIList = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadCollectionIntoDataset deletes the dataset rows for the objects listed here, after all
    ''' inserts and updates have been applied.
    ''' </summary>
    Private _FIDeletedList As ServiceList(Of FI)
    <DataMember()> _
    Public Overridable Property FIDeletedList() As ServiceList(Of FI)
        Get
            Return _FIDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of FI))
            _FIDeletedList = Value
        End Set
    End Property

End Class
