' Carries a list of UIOutputTemplateReadOnly items, a second list of the same type, a Disconnected
' flag and a session Guid as one data-contract object; unlike the survey entities it has no
' message list. UIOutputTemplateReadOnlyConvertor builds a new instance per load and appends one
' item per table row to UIOutputTemplateReadOnlyList.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract> _
Public Class UIOutputTemplateDatasetEntity

#Region " Public Properties "

    Private _disconnected As Boolean
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(value As Boolean)
            _disconnected = value
        End Set
    End Property

    Private _sessionID As System.Guid
    <DataMember()> _
    Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(value As System.Guid)
            _sessionID = value
        End Set
    End Property

    ''' <summary>
    ''' Created empty so the convertor can call Add on it without first assigning a list.
    ''' </summary>
    Private _UIOutputTemplateReadOnlyList As New ServiceList(Of UIOutputTemplateReadOnly)
    <DataMember()> _
    Public Overridable Property UIOutputTemplateReadOnlyList() As ServiceList(Of UIOutputTemplateReadOnly)
        Get
            Return _UIOutputTemplateReadOnlyList
        End Get
        Set(ByVal value As ServiceList(Of UIOutputTemplateReadOnly))
            _UIOutputTemplateReadOnlyList = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty; UIOutputTemplateReadOnlyConvertor neither reads nor fills it.
    ''' </summary>
    Private _UIOutputTemplateReadOnlyDeletedList As New ServiceList(Of UIOutputTemplateReadOnly)
    <DataMember()> _
    Public Overridable Property UIOutputTemplateReadOnlyDeletedList() As ServiceList(Of UIOutputTemplateReadOnly)
        Get
            Return _UIOutputTemplateReadOnlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of UIOutputTemplateReadOnly))
            _UIOutputTemplateReadOnlyDeletedList = value
        End Set
    End Property
#End Region

End Class
