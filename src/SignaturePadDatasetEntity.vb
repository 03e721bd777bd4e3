' Wraps a set of SignaturePadPrompt objects for transport, together with a Disconnected flag, a
' SessionID and a list of string ServiceMessages. Every member is a DataMember, so the whole graph
' serializes as one contract.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SignaturePadDatasetEntity
    Private _disconnected As Boolean
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal value As Boolean)
            _disconnected = value
        End Set
    End Property

    Private _sessionID As Guid
    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As Guid)
            _sessionID = value
        End Set
    End Property

    ''' <summary>
    ''' Initialized to an empty list on construction. DataContractSerializer does not run field
    ''' initializers when it deserializes, so a payload that omits this member leaves it Nothing.
    ''' </summary>
    Private _ServiceMessages As New ServiceList(Of String)
    <DataMember()> _
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal value As ServiceList(Of String))
            _ServiceMessages = value
        End Set
    End Property

    Private _SignaturePadPromptList As New ServiceList(Of SignaturePadPrompt)
    <DataMember()> _
    Public Overridable Property SignaturePadPromptList() As ServiceList(Of SignaturePadPrompt)
        Get
            Return _SignaturePadPromptList
        End Get
        Set(ByVal value As ServiceList(Of SignaturePadPrompt))
            _SignaturePadPromptList = value
        End Set
    End Property

    ''' <summary>
    ''' A separate list object from SignaturePadPromptList, so adding to one never affects the
    ''' other.
    ''' </summary>
    Private _SignaturePadPromptDeletedList As New ServiceList(Of SignaturePadPrompt)
    <DataMember()> _
    Public Overridable Property SignaturePadPromptDeletedList() As ServiceList(Of SignaturePadPrompt)
        Get
            Return _SignaturePadPromptDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SignaturePadPrompt))
            _SignaturePadPromptDeletedList = value
        End Set
    End Property

End Class
