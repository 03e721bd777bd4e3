' Holds the output of a survey search as one data-contract object: a list of SurveySearchResult
' items, a second list of the same type kept apart from it, a Disconnected flag, a session Guid
' and message strings. SurveySearchConvertor creates a new instance for each load and adds one
' item per table row to SurveySearchResultList, relying on that list being created empty with the
' object.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract> _
Public Class SurveySearchResultsDatasetEntity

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

    Private _ServiceMessages As New ServiceList(Of String)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return Me._ServiceMessages
        End Get
        Set(ByVal value As ServiceList(Of String))
            Me._ServiceMessages = value
        End Set
    End Property

    ''' <summary>
    ''' SurveySearchConvertor calls Add on this list with no null check, relying on the empty list
    ''' created here.
    ''' </summary>
    Private _SurveySearchResultList As New ServiceList(Of SurveySearchResult)
    <DataMember()> _
    Public Overridable Property SurveySearchResultList() As ServiceList(Of SurveySearchResult)
        Get
            Return _SurveySearchResultList
        End Get
        Set(ByVal value As ServiceList(Of SurveySearchResult))
            _SurveySearchResultList = value
        End Set
    End Property

    ''' <summary>
    ''' Starts empty; SurveySearchConvertor neither reads nor fills it.
    ''' </summary>
    Private _SurveySearchResultDeletedList As New ServiceList(Of SurveySearchResult)
    <DataMember()> _
    Public Overridable Property SurveySearchResultDeletedList() As ServiceList(Of SurveySearchResult)
        Get
            Return _SurveySearchResultDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SurveySearchResult))
            _SurveySearchResultDeletedList = value
        End Set
    End Property

#End Region

End Class
