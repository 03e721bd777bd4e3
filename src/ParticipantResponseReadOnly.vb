' Serializable view of an answer entry: its ID and Qst_ID, its number, text and status, the insert
' details and a response count. Every property has a public setter despite the class name. None of
' them computes anything; values are stored and returned unchanged.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class ParticipantResponseReadOnly
    Inherits WICBusinessObject

#Region "Fields"
    Private _ID As Guid
    Private _Qst_ID As Guid
    ''' <summary>
    ''' Short, so answer numbers range from -32768 to 32767.
    ''' </summary>
    Private _AnswerNr As Short
    Private _AnswerDc As String
    Private _Status As String
    Private _InsertStfpID As Guid
    Private _InsertDt As Date
    ''' <summary>
    ''' Nullable, so a missing count is Nothing rather than 0, and an answer with zero responses can
    ''' be told apart from one whose count was never supplied.
    ''' </summary>
    Private _NbrResponses As Nullable(Of Int32)
#End Region

#Region "Properties"

    <DataMember()>
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property Qst_ID() As Guid
        Get
            Return _Qst_ID
        End Get
        Set(ByVal value As Guid)
            _Qst_ID = value
        End Set
    End Property


    <DataMember()>
    Public Overridable Property AnswerNr() As Short
        Get
            Return _AnswerNr
        End Get
        Set(ByVal value As Short)
            _AnswerNr = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property AnswerDc() As String
        Get
            Return _AnswerDc
        End Get
        Set(ByVal value As String)
            _AnswerDc = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property
    ''' <summary>
    ''' The only attribute here written with the line-continuation underscore; VB continues
    ''' implicitly after an attribute, so both forms apply it the same way.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property
    <DataMember()>
    Public Overridable Property NbrResponses() As Nullable(Of Int32)
        Get
            Return _NbrResponses
        End Get
        Set(value As Nullable(Of Int32))
            _NbrResponses = value
        End Set
    End Property
#End Region


End Class
