' Describes one survey search result as a data-contract object derived from WICBusinessObject,
' with a Guid key, a title string, two optional identifiers of different integer widths and three
' optional values each for the begin and end of the survey. SurveySearchConvertor fills ID,
' TitleDc, FFClinicID, FFLocalAgencyID, BeginDt and EndDt from a table row; the AsSaved and Date
' variants are not set by it and stay without a value after loading. Each property is a plain
' getter and setter over its own field, with no checks or conversions between related values.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<System.Runtime.Serialization.DataContractAttribute()> _
Public Class SurveySearchResult
    Inherits WICBusinessObject

#Region " Public Properties "
    Private _ID As System.Guid
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal value As System.Guid)
            Me._ID = value
        End Set
    End Property


    Private _TitleDc As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property TitleDc() As String
        Get
            Return Me._TitleDc
        End Get
        Set(ByVal value As String)
            Me._TitleDc = value
        End Set
    End Property


    ''' <summary>
    ''' Has no value when the row's column is null, so a missing identifier stays distinct from
    ''' zero.
    ''' </summary>
    Private _FFClinicID As Nullable(Of Integer)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property FFClinicID() As Nullable(Of Integer)
        Get
            Return Me._FFClinicID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me._FFClinicID = value
        End Set
    End Property


    ''' <summary>
    ''' Declared as a 16-bit integer, so only values from -32768 to 32767 fit.
    ''' </summary>
    Private _FFLocalAgencyID As Nullable(Of Int16)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property FFLocalAgencyID() As Nullable(Of Int16)
        Get
            Return Me._FFLocalAgencyID
        End Get
        Set(ByVal value As Nullable(Of Int16))
            Me._FFLocalAgencyID = value
        End Set
    End Property


    ''' <summary>
    ''' A DateTimeOffset keeps the offset from UTC along with the time, so two values for the same
    ''' instant can still show different local times.
    ''' </summary>
    Private _BeginDt As Nullable(Of DateTimeOffset)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property BeginDt() As Nullable(Of DateTimeOffset)
        Get
            Return Me._BeginDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            Me._BeginDt = value
        End Set
    End Property

    ''' <summary>
    ''' Not tied to BeginDt by any code here; setting BeginDt leaves this value as it was.
    ''' </summary>
    Private _BeginDtAsSaved As Nullable(Of DateTimeOffset)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property BeginDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return Me._BeginDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            Me._BeginDtAsSaved = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a date-only value separate from BeginDt; nothing here derives one from the other.
    ''' </summary>
    Private _BeginDtDate As Nullable(Of Date)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property BeginDtDate() As Nullable(Of Date)
        Get
            Return Me._BeginDtDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            Me._BeginDtDate = value
        End Set
    End Property

    Private _EndDt As Nullable(Of DateTimeOffset)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property EndDt() As Nullable(Of DateTimeOffset)
        Get
            Return Me._EndDt
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            Me._EndDt = value
        End Set
    End Property

    Private _EndDtAsSaved As Nullable(Of DateTimeOffset)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property EndDtAsSaved() As Nullable(Of DateTimeOffset)
        Get
            Return Me._EndDtAsSaved
        End Get
        Set(ByVal value As Nullable(Of DateTimeOffset))
            Me._EndDtAsSaved = value
        End Set
    End Property

    Private _EndDtDate As Nullable(Of Date)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property EndDtDate() As Nullable(Of Date)
        Get
            Return Me._EndDtDate
        End Get
        Set(ByVal value As Nullable(Of Date))
            Me._EndDtDate = value
        End Set
    End Property

#End Region


End Class
