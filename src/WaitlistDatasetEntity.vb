Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Carries the criteria records across the service. WaitListCriteriaList holds the records to
''' insert or update, and WaitListCriteriaDeletedList holds the records whose rows are to be
''' deleted.
''' </summary>
<DataContractAttribute()> _
Public Class WaitlistDatasetEntity

#Region "Variables"

    Private _disconnected As Boolean
    Private _sessionID As Guid
    Private _ServiceMessages As New ServiceList(Of String)
    ''' <summary>
    ''' Both lists start empty rather than Nothing. WaitListConvertor reads a list set to Nothing
    ''' as empty.
    ''' </summary>
    Private _WaitListCriteriaList As New ServiceList(Of WaitListCriteria)
    ''' <summary>
    ''' Only the ID of each object here is used when deleting.
    ''' </summary>
    Private _WaitListCriteriaDeletedList As New ServiceList(Of WaitListCriteria)

#End Region

#Region "Properties"

    <DataMemberAttribute()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal value As Boolean)
            _disconnected = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As Guid)
            _sessionID = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal value As ServiceList(Of String))
            _ServiceMessages = value
        End Set
    End Property


    ''' <summary>
    ''' Collection of Effective Dated WaitListCriteria objects to be included with the entity
    ''' </summary>
    ''' <returns>WaitListCriteriaList collection</returns>
    ''' <remarks></remarks>
    <DataMemberAttribute()> _
    Public Overridable Property WaitListCriteriaList() As ServiceList(Of WaitListCriteria)
        Get
            Return _WaitListCriteriaList
        End Get
        Set(ByVal value As ServiceList(Of WaitListCriteria))
            _WaitListCriteriaList = value
        End Set
    End Property

    ''' <summary>
    ''' Collection of deleted Effective Dated WaitListCriteria objects to be included with the entity
    ''' </summary>
    ''' <returns>WaitListCriteriaList delete collection</returns>
    ''' <remarks></remarks>
    <DataMemberAttribute()> _
    Public Overridable Property WaitListCriteriaDeletedList() As ServiceList(Of WaitListCriteria)
        Get
            Return _WaitListCriteriaDeletedList
        End Get
        Set(ByVal value As ServiceList(Of WaitListCriteria))
            _WaitListCriteriaDeletedList = value
        End Set
    End Property
#End Region

End Class
