' Represents one signature-pad prompt: an ID, a SignatureTypeCd and OutputLanguageCd pair, the
' DisplayText, insert and modify audit stamps, and three date groups (Recorded, Effective, End).
' Each group keeps a current DateTimeOffset, an AsSaved DateTimeOffset and a Date-only value, all
' as independent fields. Setting one never updates the others, so code that changes RecordedDt
' must also set RecordedDtAsSaved and RecordedDtDate itself if they are to agree. All properties
' are Overridable field wrappers exposed as DataMembers.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SignaturePadPrompt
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

    ''' <summary>
    ''' The string codes and DisplayText start as Nothing, not as an empty string, until assigned.
    ''' </summary>
    Private _SignatureTypeCd As String
    <DataMember()> _
    Public Overridable Property SignatureTypeCd() As String
        Get
            Return _SignatureTypeCd
        End Get
        Set(ByVal value As String)
            _SignatureTypeCd = value
        End Set
    End Property

    Private _OutputLanguageCd As String
    <DataMember()> _
    Public Overridable Property OutputLanguageCd() As String
        Get
            Return _OutputLanguageCd
        End Get
        Set(ByVal value As String)
            _OutputLanguageCd = value
        End Set
    End Property

    Private _DisplayText As String
    <DataMember()> _
    Public Overridable Property DisplayText() As String
        Get
            Return _DisplayText
        End Get
        Set(ByVal value As String)
            _DisplayText = value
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
    ''' ModifyStfpID and ModifyDt default to Guid.Empty and Date.MinValue, and a serialized object
    ''' carries those values if they were never set.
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
    ''' A DateTimeOffset keeps its offset, so two values naming the same instant compare equal yet
    ''' serialize differently; for example, 10:00 +02:00 and 08:00 +00:00 are equal but keep their
    ''' own offsets.
    ''' </summary>
    Private _RecordedDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDt() As DateTimeOffset
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _RecordedDt = value
        End Set
    End Property

    Private _RecordedDtAsSaved As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDtAsSaved() As DateTimeOffset
        Get
            Return _RecordedDtAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            _RecordedDtAsSaved = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a plain Date with no offset, so it cannot be turned back into RecordedDt without
    ''' choosing a zone.
    ''' </summary>
    Private _RecordedDtDate As Date
    <DataMember()> _
     Public Overridable Property RecordedDtDate() As Date
        Get
            Return _RecordedDtDate
        End Get
        Set(ByVal value As Date)
            _RecordedDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' EffectiveDt is not Nullable, so an unset value reads as DateTimeOffset.MinValue rather than
    ''' as no value.
    ''' </summary>
    Private _EffectiveDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property EffectiveDt() As DateTimeOffset
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _EffectiveDt = value
        End Set
    End Property

    Private _EffectiveDtAsSaved As DateTimeOffset
    <DataMember()> _
    Public Overridable Property EffectiveDtAsSaved() As DateTimeOffset
        Get
            Return _EffectiveDtAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            _EffectiveDtAsSaved = value
        End Set
    End Property

    Private _EffectiveDtDate As Date
    <DataMember()> _
    Public Overridable Property EffectiveDtDate() As Date
        Get
            Return _EffectiveDtDate
        End Get
        Set(ByVal value As Date)
            _EffectiveDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' EndDt is Nullable, unlike RecordedDt and EffectiveDt, so an absent end is HasValue = False
    ''' rather than DateTimeOffset.MinValue.
    ''' </summary>
    Private _EndDt As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property EndDt() As Nullable(Of DateTimeOffset)
        Get
            Return _EndDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _EndDt = value
        End Set
    End Property

    Private _EndDtAsSaved As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property EndDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return _EndDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            _EndDtAsSaved = value
        End Set
    End Property

    ''' <summary>
    ''' EndDtDate is likewise Nullable(Of Date) and keeps the same no-value case as EndDt.
    ''' </summary>
    Private _EndDtDate As Nullable(Of Date)
    <DataMember()> _
    Public Overridable Property EndDtDate() As Nullable(Of Date)
        Get
            Return _EndDtDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            _EndDtDate = value
        End Set
    End Property

End Class
