' Describes one nutrition education topic: its ID and Name, and five Boolean flags (InfantIn,
' ChildIn, PregnantIn, BreastfeedingIn, NotBreastfeedingIn). It also holds a DisplaySeqNr, a
' Status string, insert and modify audit values, and current and deleted lists of
' NutritionEducationSubTopic. The flags are independent fields, so the class allows any
' combination, including all True or all False, and does not keep BreastfeedingIn and
' NotBreastfeedingIn as opposites. Every property is an Overridable DataMember over a private
' field.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SubTopicNutritionEducationTopic
    Inherits WICBusinessObject

    Private _ID As Guid
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Private _Name As String
    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' Each flag defaults to False, so a new object has every flag False until set.
    ''' </summary>
    Private _InfantIn As Boolean
    <DataMember()> _
    Public Overridable Property InfantIn() As Boolean
        Get
            Return _InfantIn
        End Get
        Set(ByVal value As Boolean)
            _InfantIn = value
        End Set
    End Property

    Private _ChildIn As Boolean
    <DataMember()> _
    Public Overridable Property ChildIn() As Boolean
        Get
            Return _ChildIn
        End Get
        Set(ByVal value As Boolean)
            _ChildIn = value
        End Set
    End Property

    Private _PregnantIn As Boolean
    <DataMember()> _
    Public Overridable Property PregnantIn() As Boolean
        Get
            Return _PregnantIn
        End Get
        Set(ByVal value As Boolean)
            _PregnantIn = value
        End Set
    End Property

    Private _BreastfeedingIn As Boolean
    <DataMember()> _
    Public Overridable Property BreastfeedingIn() As Boolean
        Get
            Return _BreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _BreastfeedingIn = value
        End Set
    End Property

    Private _NotBreastfeedingIn As Boolean
    <DataMember()> _
    Public Overridable Property NotBreastfeedingIn() As Boolean
        Get
            Return _NotBreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _NotBreastfeedingIn = value
        End Set
    End Property

    ''' <summary>
    ''' DisplaySeqNr is a Byte, limited to 0 through 255. A larger sequence such as 300 cannot be
    ''' stored, because the conversion throws an OverflowException.
    ''' </summary>
    Private _DisplaySeqNr As Byte
    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As Byte)
            _DisplaySeqNr = value
        End Set
    End Property

    ''' <summary>
    ''' Status is a free string that starts as Nothing, and no value is checked here.
    ''' </summary>
    Private _Status As String
    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _InsertStfpID As Guid
    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    Private _InsertDt As Date
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    ''' <summary>
    ''' The Modify pair is independent of the Insert pair, and nothing here copies one to the other.
    ''' An object that is never modified keeps Guid.Empty and Date.MinValue.
    ''' </summary>
    Private _ModifyStfpID As Guid
    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Private _ModifyDt As Date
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
    ''' Sub-topics start as an empty list on construction. They can be Nothing after deserialization
    ''' if the member was absent, because DataContractSerializer skips field initializers.
    ''' </summary>
    Private _NutritionEducationSubTopicList As New ServiceList(Of NutritionEducationSubTopic)
    <DataMember()> _
    Public Overridable Property NutritionEducationSubTopicList() As ServiceList(Of NutritionEducationSubTopic)
        Get
            Return _NutritionEducationSubTopicList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationSubTopic))
            _NutritionEducationSubTopicList = value
        End Set
    End Property

    ''' <summary>
    ''' A separate list from NutritionEducationSubTopicList; the class keeps no link between the
    ''' two.
    ''' </summary>
    Private _NutritionEducationSubTopicDeletedList As New ServiceList(Of NutritionEducationSubTopic)
    <DataMember()> _
    Public Overridable Property NutritionEducationSubTopicDeletedList() As ServiceList(Of NutritionEducationSubTopic)
        Get
            Return _NutritionEducationSubTopicDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationSubTopic))
            _NutritionEducationSubTopicDeletedList = value
        End Set
    End Property

End Class
