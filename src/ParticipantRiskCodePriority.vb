' Serializable priority entry that ties a PRC_ID and a participant type code to a priority number
' and a high-risk flag, with status and insert and modify stamps. It holds values only. It has no
' validation, no defaults beyond those of the field types, and no link to other objects apart from
' the PRC_ID value.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class ParticipantRiskCodePriority
    Inherits WICBusinessObject

#Region "Fields"
    Private _ID As Guid

    ''' <summary>
    ''' A plain Guid rather than an object reference; nothing here checks that it matches any
    ''' record.
    ''' </summary>
    Private _PRC_ID As Guid

    ''' <summary>
    ''' A String, so both Nothing and an empty code are possible; nothing here restricts its values.
    ''' </summary>
    Private _ParticipantTypeCd As String

    ''' <summary>
    ''' Byte, so priority numbers run from 0 to 255; the class does not decide whether lower or
    ''' higher numbers rank first.
    ''' </summary>
    Private _RiskPrtyNr As Byte

    ''' <summary>
    ''' A plain Boolean, so an entry marked not high-risk and one never set both read False.
    ''' </summary>
    Private _HighRiskIn As Boolean

    Private _Status As String

    Private _InsertStfpID As Guid

    Private _InsertDt As Date

    ''' <summary>
    ''' ModifyDt defaults to DateTime.MinValue until set; the modify pair is independent of the
    ''' insert pair.
    ''' </summary>
    Private _ModifyStfpID As Guid

    Private _ModifyDt As Date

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
    Public Overridable Property PRC_ID() As Guid
        Get
            Return _PRC_ID
        End Get
        Set(ByVal value As Guid)
            _PRC_ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ParticipantTypeCd() As String
        Get
            Return _ParticipantTypeCd
        End Get
        Set(ByVal value As String)
            _ParticipantTypeCd = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property RiskPrtyNr() As Byte
        Get
            Return _RiskPrtyNr
        End Get
        Set(ByVal value As Byte)
            _RiskPrtyNr = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property HighRiskIn() As Boolean
        Get
            Return _HighRiskIn
        End Get
        Set(ByVal value As Boolean)
            _HighRiskIn = value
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

#End Region


End Class
