' Serializable risk code record with its code, name, display order, edit flag, status, and insert
' and modify stamps. It also holds a list of ParticipantRiskCodePriority entries and a separate
' list of removed ones. The constructor makes both lists so that a locally built object can take
' items at once. The class itself never moves items between the lists and never checks their
' contents.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class ParticipantRiskCode
    Inherits WICBusinessObject

#Region "Fields"

    Private _ID As Guid

    Private _ParticipantRiskCd As String

    Private _Name As String

    ''' <summary>
    ''' Byte limits display order to 0 through 255; converting a larger value such as 300 with CByte
    ''' throws OverflowException before anything reaches this field.
    ''' </summary>
    Private _DisplaySeqNr As Byte

    ''' <summary>
    ''' A plain Boolean, so False is both the default and a stored "no"; there is no unset state.
    ''' </summary>
    Private _CanEditIn As Boolean

    Private _Status As String

    Private _InsertStfpID As Guid

    Private _InsertDt As Date

    ''' <summary>
    ''' The insert and modify stamps are separate pairs, and setting one pair does not touch the
    ''' other.
    ''' </summary>
    Private _ModifyStfpID As Guid

    Private _ModifyDt As Date

    ''' <summary>
    ''' Both priority lists are DataMembers, so removed entries travel with the object alongside the
    ''' live ones.
    ''' </summary>
    Private _ParticipantRiskCodePriorityList As ServiceList(Of ParticipantRiskCodePriority)

    Private _ParticipantRiskCodePriorityDeletedList As ServiceList(Of ParticipantRiskCodePriority)

#End Region

#Region "Properties"


    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ParticipantRiskCd() As String
        Get
            Return _ParticipantRiskCd
        End Get
        Set(ByVal value As String)
            _ParticipantRiskCd = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As Byte)
            _DisplaySeqNr = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property CanEditIn() As Boolean
        Get
            Return _CanEditIn
        End Get
        Set(ByVal value As Boolean)
            _CanEditIn = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property ModifyDt() As Date
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As Date)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole list and can install Nothing, so code reading the list should
    ''' not assume that the constructor's empty list is still in place.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ParticipantRiskCodePriorityList() As ServiceList(Of ParticipantRiskCodePriority)
        Get
            Return _ParticipantRiskCodePriorityList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantRiskCodePriority))
            _ParticipantRiskCodePriorityList = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ParticipantRiskCodePriorityDeletedList() As ServiceList(Of ParticipantRiskCodePriority)
        Get
            Return _ParticipantRiskCodePriorityDeletedList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantRiskCodePriority))
            _ParticipantRiskCodePriorityDeletedList = value
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Deserialization does not run this constructor, so a deserialized instance gets only the
    ''' lists present in the message, and a missing list is Nothing.
    ''' </summary>
    Sub New()
        MyBase.New()
        _ParticipantRiskCodePriorityList = New ServiceList(Of ParticipantRiskCodePriority)
        _ParticipantRiskCodePriorityDeletedList = New ServiceList(Of ParticipantRiskCodePriority)
    End Sub

#End Region

End Class
