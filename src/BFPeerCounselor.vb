' Serializable business object for one peer counselor, with contact codes, audit stamps and child
' collections. The converter fills it from a BFPeerCounselor row and, when the inherited isNew or
' isChanged flag is set, writes it back. On that write InsertDt and ModifyDt are replaced with the
' current UTC time. Detail items come with a deleted list that the converter uses to remove detail
' rows, while participant counts are only loaded from the dataset. The collection fields start as
' empty lists, so items can be added without any setup.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class BFPeerCounselor
    Inherits WICBusinessObject

    ''' <summary>
    ''' The converter uses this as the FindByID key to match the object to its row for both update
    ''' and delete, and it never generates one, so it must be set before saving.
    ''' </summary>
    Private _ID As Guid

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal Value As Guid)
            Me._ID = Value
        End Set
    End Property
#Region " Properties "
    ''' <summary>
    ''' Copied in both directions without a null check.
    ''' </summary>
    Private _Stfp_ID As Guid
    <DataMember()> _
    Public Overridable Property Stfp_ID() As Guid
        Get
            Return Me._Stfp_ID
        End Get
        Set(ByVal value As Guid)
            Me._Stfp_ID = value
        End Set
    End Property

    ''' <summary>
    ''' The code fields load a DB null as String.Empty and save an empty or Nothing value as DB
    ''' null, so after a round trip an empty value and a missing one look the same.
    ''' </summary>
    Private _LanguageCd As String
    <DataMember()> _
    Public Overridable Property LanguageCd() As String
        Get
            Return Me._LanguageCd
        End Get
        Set(ByVal value As String)
            Me._LanguageCd = value
        End Set
    End Property

    Private _EducationLevelCd As String

    <DataMember()> _
    Public Overridable Property EducationLevelCd() As String
        Get
            Return Me._EducationLevelCd
        End Get
        Set(ByVal value As String)
            Me._EducationLevelCd = value
        End Set
    End Property

    Private _BreastFeedingEdCd As String

    <DataMember()> _
    Public Overridable Property BreastFeedingEdCd() As String
        Get
            Return Me._BreastFeedingEdCd
        End Get
        Set(ByVal value As String)
            Me._BreastFeedingEdCd = value
        End Set
    End Property

    ''' <summary>
    ''' Area codes, phone numbers, City and Notes load a DB null as Nothing, and on save an empty
    ''' string is also written as null.
    ''' </summary>
    Private _PrimaryAreaCode As String

    <DataMember()> _
    Public Overridable Property PrimaryAreaCode() As String
        Get
            Return Me._PrimaryAreaCode
        End Get
        Set(ByVal value As String)
            Me._PrimaryAreaCode = value
        End Set
    End Property

    Private _PrimaryPhoneNr As String

    <DataMember()> _
    Public Overridable Property PrimaryPhoneNr() As String
        Get
            Return Me._PrimaryPhoneNr
        End Get
        Set(ByVal value As String)
            Me._PrimaryPhoneNr = value
        End Set
    End Property

    Private _PrimaryPhoneTypeCd As String
    <DataMember()> _
    Public Overridable Property PrimaryPhoneTypeCd() As String
        Get
            Return Me._PrimaryPhoneTypeCd
        End Get
        Set(ByVal value As String)
            Me._PrimaryPhoneTypeCd = value
        End Set
    End Property

    Private _AlternateAreaCode As String

    <DataMember()> _
    Public Overridable Property AlternateAreaCode() As String
        Get
            Return Me._AlternateAreaCode
        End Get
        Set(ByVal value As String)
            Me._AlternateAreaCode = value
        End Set
    End Property

    Private _AlternatePhoneNr As String

    <DataMember()> _
    Public Overridable Property AlternatePhoneNr() As String
        Get
            Return Me._AlternatePhoneNr
        End Get
        Set(ByVal value As String)
            Me._AlternatePhoneNr = value
        End Set
    End Property

    Private _AlternatePhoneTypeCd As String

    <DataMember()> _
    Public Overridable Property AlternatePhoneTypeCd() As String
        Get
            Return Me._AlternatePhoneTypeCd
        End Get
        Set(ByVal value As String)
            Me._AlternatePhoneTypeCd = value
        End Set
    End Property

    Private _City As String

    <DataMember()> _
    Public Overridable Property City() As String
        Get
            Return Me._City
        End Get
        Set(ByVal value As String)
            Me._City = value
        End Set
    End Property

    ''' <summary>
    ''' Copied in both directions as-is, without the null handling the other text fields get.
    ''' </summary>
    Private _ZipCode As String

    <DataMember()> _
    Public Overridable Property ZipCode() As String
        Get
            Return Me._ZipCode
        End Get
        Set(ByVal value As String)
            Me._ZipCode = value
        End Set
    End Property

    Private _Notes As String
    <DataMember()> _
    Public Overridable Property Notes() As String
        Get
            Return Me._Notes
        End Get
        Set(ByVal value As String)
            Me._Notes = value
        End Set
    End Property


    ''' <summary>
    ''' Copied to the row unchanged; the converter does not fill in the inserting staff ID.
    ''' </summary>
    Private _InsertStfpID As Guid
    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return Me._InsertStfpID
        End Get
        Set(ByVal value As Guid)
            Me._InsertStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' When a new object is saved, the row gets the current UTC time instead of this value, and the
    ''' object itself keeps its old value.
    ''' </summary>
    Private _InsertDt As DateTime
    <DataMember()> _
    Public Overridable Property InsertDt() As DateTime
        Get
            Return Me._InsertDt
        End Get
        Set(ByVal value As DateTime)
            Me._InsertDt = value
        End Set
    End Property

    ''' <summary>
    ''' Copied as-is on every save; the converter does not set it.
    ''' </summary>
    Private _ModifyStfpID As Guid
    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return Me._ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            Me._ModifyStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' Replaced with the current UTC time when saved as new or changed.
    ''' </summary>
    Private _ModifyDt As DateTime
    <DataMember()> _
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return Me._ModifyDt
        End Get
        Set(ByVal value As DateTime)
            Me._ModifyDt = value
        End Set
    End Property


    ''' <summary>
    ''' Copied unchanged in both directions, offset included, with no UTC stamping.
    ''' </summary>
    Private _RecordedDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDt() As DateTimeOffset
        Get
            Return Me._RecordedDt
        End Get
        Set(ByVal value As DateTimeOffset)
            Me._RecordedDt = value
        End Set
    End Property

    ''' <summary>
    ''' Not read or written by the converter.
    ''' </summary>
    Private _RecordedDtAsSaved As DateTimeOffset
    <DataMember()> _
    Public Overridable Property RecordedDtAsSaved() As DateTimeOffset
        Get
            Return Me._RecordedDtAsSaved
        End Get
        Set(ByVal value As DateTimeOffset)
            Me._RecordedDtAsSaved = value
        End Set
    End Property

    ''' <summary>
    ''' Not mapped to any dataset column by the converter.
    ''' </summary>
    Private _RecordedDtDate As DateTime
    <DataMember()> _
    Public Overridable Property RecordedDtDate() As DateTime
        Get
            Return Me._RecordedDtDate
        End Get
        Set(ByVal value As DateTime)
            Me._RecordedDtDate = value
        End Set
    End Property

    ''' <summary>
    ''' Appended to on load from the row's related detail rows. On save, only items flagged isNew or
    ''' isChanged are written.
    ''' </summary>
    Private _BFPeerCounselorDetailList As New ServiceList(Of BFPeerCounselorDetail)
    <DataMember()> _
    Public Overridable Property BFPeerCounselorDetailList() As ServiceList(Of BFPeerCounselorDetail)
        Get
            Return _BFPeerCounselorDetailList
        End Get
        Set(ByVal value As ServiceList(Of BFPeerCounselorDetail))
            Me._BFPeerCounselorDetailList = value
        End Set
    End Property

    ''' <summary>
    ''' Detail rows for these items are deleted by ID after the list above has been written, so an
    ''' item that is in both lists ends up deleted.
    ''' </summary>
    Private _BFPeerCounselorDetailDeletedList As New ServiceList(Of BFPeerCounselorDetail)
    <DataMember()> _
    Public Overridable Property BFPeerCounselorDetailDeletedList() As ServiceList(Of BFPeerCounselorDetail)
        Get
            Return _BFPeerCounselorDetailDeletedList
        End Get
        Set(ByVal value As ServiceList(Of BFPeerCounselorDetail))
            Me._BFPeerCounselorDetailDeletedList = value
        End Set
    End Property

    ''' <summary>
    ''' Filled on load with BFPC_ID and ParticipantCountMember only.
    ''' </summary>
    Private _ParticipantCountList As New ServiceList(Of ParticipantCount)
    <DataMember()> _
    Public Overridable Property ParticipantCountList() As ServiceList(Of ParticipantCount)
        Get
            Return _ParticipantCountList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantCount))
            Me._ParticipantCountList = value
        End Set
    End Property


    Private _ParticipantCountDeletedList As New ServiceList(Of ParticipantCount)
    <DataMember()> _
    Public Overridable Property ParticipantCountDeletedList() As ServiceList(Of ParticipantCount)
        Get
            Return _ParticipantCountDeletedList
        End Get
        Set(ByVal value As ServiceList(Of ParticipantCount))
            Me._ParticipantCountDeletedList = value
        End Set
    End Property

#End Region
End Class
