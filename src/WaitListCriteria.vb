' Carries one wait-list criteria record as a serializable data contract, with one backing field
' and one DataMember property per column that WaitListConvertor copies to and from the
' WaitListCriteria table. Every property is a plain get and set on its field, with no validation
' or change tracking of its own. The Nullable types mark the columns that the convertor maps to
' and from null: LA_ID, IncomeLevelNr and EndDt. ChildAgeCd uses an empty string for null instead.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Under a DataContract only members marked DataMember are serialized, so a property added here
''' without that attribute will not travel with the object.
''' </summary>
<DataContractAttribute()> _
Public Class WaitListCriteria
    Inherits TALMEBEX.Services.Base.BusinessObjects.WICBusinessObject

#Region "Variables"

    ''' <summary>
    ''' This is the key the convertor passes to FindByID to match an object with its table row for
    ''' update and delete.
    ''' </summary>
    Private _ID As Guid
    ''' <summary>
    ''' Both no value and Guid.Empty end up as a null LA_ID column when written.
    ''' </summary>
    Private _LA_ID As System.Nullable(Of Guid)
    Private _InfantIn As Boolean
    Private _ChildIn As Boolean
    ''' <summary>
    ''' Holds an empty string where the column was null on load; empty or Nothing is written back as
    ''' null.
    ''' </summary>
    Private _ChildAgeCd As String
    Private _PregnantIn As Boolean
    Private _BreastfeedingIn As Boolean
    Private _NotBreastfeedingIn As Boolean
    ''' <summary>
    ''' No value means a null IncomeLevelNr column, in both directions.
    ''' </summary>
    Private _IncomeLevelNr As System.Nullable(Of Short)
    ''' <summary>
    ''' Seven independent flags, each copied one to one with its matching column; nothing here ties
    ''' them to each other.
    ''' </summary>
    Private _Priority1In As Boolean
    Private _Priority2In As Boolean
    Private _Priority3In As Boolean
    Private _Priority4In As Boolean
    Private _Priority5In As Boolean
    Private _Priority6In As Boolean
    Private _Priority7In As Boolean
    ''' <summary>
    ''' The staff IDs are copied as given in both directions; only the dates next to them are
    ''' restamped by the convertor.
    ''' </summary>
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' DateTime rather than DateTimeOffset; the convertor sets it from DateTime.UtcNow for new
    ''' objects, so freshly stamped values are UTC.
    ''' </summary>
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    ''' <summary>
    ''' Set from DateTime.UtcNow by the convertor whenever the object is new or changed.
    ''' </summary>
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' DateTimeOffset keeps the offset together with the time, unlike the DateTime audit fields
    ''' above.
    ''' </summary>
    Private _RecordedDt As DateTimeOffset
    Private _EffectiveDt As DateTimeOffset
    ''' <summary>
    ''' No value is written as a null EndDt column, and a null column loads back as no value.
    ''' </summary>
    Private _EndDt As System.Nullable(Of DateTimeOffset)

#End Region

#Region "Properties"


    ''' <summary>
    ''' Changing ID on a loaded object makes the convertor look up a different row, or none at all.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property LA_ID() As System.Nullable(Of Guid)
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
            _LA_ID = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property InfantIn() As Boolean
        Get
            Return _InfantIn
        End Get
        Set(ByVal value As Boolean)
            _InfantIn = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property ChildIn() As Boolean
        Get
            Return _ChildIn
        End Get
        Set(ByVal value As Boolean)
            _ChildIn = value
        End Set
    End Property

    ''' <summary>
    ''' Not trimmed or checked, so any non-empty string, whitespace included, is written as a value.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overridable Property ChildAgeCd() As String
        Get
            Return _ChildAgeCd
        End Get
        Set(ByVal value As String)
            _ChildAgeCd = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property PregnantIn() As Boolean
        Get
            Return _PregnantIn
        End Get
        Set(ByVal value As Boolean)
            _PregnantIn = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property BreastfeedingIn() As Boolean
        Get
            Return _BreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _BreastfeedingIn = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property NotBreastfeedingIn() As Boolean
        Get
            Return _NotBreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _NotBreastfeedingIn = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property IncomeLevelNr() As System.Nullable(Of Short)
        Get
            Return _IncomeLevelNr
        End Get
        Set(ByVal value As System.Nullable(Of Short))
            _IncomeLevelNr = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority1In() As Boolean
        Get
            Return _Priority1In
        End Get
        Set(ByVal value As Boolean)
            _Priority1In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority2In() As Boolean
        Get
            Return _Priority2In
        End Get
        Set(ByVal value As Boolean)
            _Priority2In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority3In() As Boolean
        Get
            Return _Priority3In
        End Get
        Set(ByVal value As Boolean)
            _Priority3In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority4In() As Boolean
        Get
            Return _Priority4In
        End Get
        Set(ByVal value As Boolean)
            _Priority4In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority5In() As Boolean
        Get
            Return _Priority5In
        End Get
        Set(ByVal value As Boolean)
            _Priority5In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority6In() As Boolean
        Get
            Return _Priority6In
        End Get
        Set(ByVal value As Boolean)
            _Priority6In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property Priority7In() As Boolean
        Get
            Return _Priority7In
        End Get
        Set(ByVal value As Boolean)
            _Priority7In = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' The convertor writes this value only for objects that are not new; for a new object it is
    ''' replaced by the current UTC time.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' Ignored on write when the object is new or changed.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As DateTime)
            _ModifyDt = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property RecordedDt() As DateTimeOffset
        Get
            Return _RecordedDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _RecordedDt = value
        End Set
    End Property

    <DataMemberAttribute()> _
    Public Overridable Property EffectiveDt() As DateTimeOffset
        Get
            Return _EffectiveDt
        End Get
        Set(ByVal value As DateTimeOffset)
            _EffectiveDt = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Nothing clears the value instead of storing a date.
    ''' </summary>
    <DataMemberAttribute()> _
    Public Overridable Property EndDt() As System.Nullable(Of DateTimeOffset)
        Get
            Return _EndDt
        End Get
        Set(ByVal value As System.Nullable(Of DateTimeOffset))
            _EndDt = value
        End Set
    End Property

#End Region

End Class
