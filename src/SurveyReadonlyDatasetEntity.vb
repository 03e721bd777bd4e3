' Bundles survey read-only records for transport as one data-contract object: a main list, a
' second list of the same record type kept apart from it, a Disconnected flag, a session Guid and
' a list of message strings. Each list field is created empty with the object, so code that builds
' a new instance can call Add on it straight away. Nothing here reads or changes the values;
' callers set and read the properties directly.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract> _
Public Class SurveyReadonlyDatasetEntity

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
    ''' Created empty here, but the setter stores whatever it is given, Nothing included.
    ''' </summary>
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

    Private _SurveyReadonlyList As New ServiceList(Of SurveyReadonly)
    <DataMember()> _
    Public Overridable Property SurveyReadonlyList() As ServiceList(Of SurveyReadonly)
        Get
            Return _SurveyReadonlyList
        End Get
        Set(ByVal value As ServiceList(Of SurveyReadonly))
            _SurveyReadonlyList = value
        End Set
    End Property

    ''' <summary>
    ''' Holds SurveyReadonly objects apart from the main list; it starts empty and nothing in this
    ''' class moves items between the two.
    ''' </summary>
    Private _SurveyReadonlyDeletedList As New ServiceList(Of SurveyReadonly)
    <DataMember()> _
    Public Overridable Property SurveyReadonlyDeletedList() As ServiceList(Of SurveyReadonly)
        Get
            Return _SurveyReadonlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SurveyReadonly))
            _SurveyReadonlyDeletedList = value
        End Set
    End Property


#End Region

End Class
