' Carries the list of SignaturePadPromptReadonly objects built by the convertor, along with a
' Disconnected flag, a SessionID and string ServiceMessages, all as serializable DataMembers.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SignaturePadPromptReadonlyDatasetEntity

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

    ''' <summary>
    ''' LoadDatasetIntoCollection creates the entity without setting SessionID, so it stays
    ''' Guid.Empty until a caller assigns one.
    ''' </summary>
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

    ''' <summary>
    ''' LoadSignaturePadPromptReadonly appends to this list in row order and relies on the
    ''' initializer having created it.
    ''' </summary>
    Private _SignaturePadPromptReadonlyList As New ServiceList(Of SignaturePadPromptReadonly)
    <DataMember()> _
    Public Overridable Property SignaturePadPromptReadonlyList() As ServiceList(Of SignaturePadPromptReadonly)
        Get
            Return _SignaturePadPromptReadonlyList
        End Get
        Set(ByVal value As ServiceList(Of SignaturePadPromptReadonly))
            _SignaturePadPromptReadonlyList = value
        End Set
    End Property

    ''' <summary>
    ''' The convertor never fills this list, so after a load it is still the empty list created by
    ''' its initializer.
    ''' </summary>
    Private _SignaturePadPromptReadonlyDeletedList As New ServiceList(Of SignaturePadPromptReadonly)
    <DataMember()> _
    Public Overridable Property SignaturePadPromptReadonlyDeletedList() As ServiceList(Of SignaturePadPromptReadonly)
        Get
            Return _SignaturePadPromptReadonlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SignaturePadPromptReadonly))
            _SignaturePadPromptReadonlyDeletedList = value
        End Set
    End Property

End Class
