' Holds one detail record as a serializable data object. It carries a Guid ID, a second Guid
' FMAGSH_ID, a count of distributed coupons, a distribution type code, an optional starting and
' ending coupon number, and stamps for who inserted the record and when it was inserted and
' recorded. Every value is a plain field exposed through a DataMember property. The data contract
' serializer therefore carries exactly these nine properties, and nothing is computed or checked
' here.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> Public Class FMAgencyGrowingSeasonDetail
    Inherits WICBusinessObject

#Region " Class Member Declarations "

    Private _ID As Guid
    Private _FMAGSH_ID As Guid
    Private _CouponsDistributedNr As Integer
    Private _DistributionTypeCd As String
    ''' <summary>
    ''' Nullable so a detail can exist without a coupon range; Nothing here means no value rather
    ''' than zero, and a serialized copy keeps that distinction.
    ''' </summary>
    Private _StartingCouponNr As Nullable(Of Integer)
    Private _EndingCouponNr As Nullable(Of Integer)
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' InsertDt is a DateTime while RecordedDt is a DateTimeOffset, so only RecordedDt keeps the
    ''' UTC offset of the moment it was taken.
    ''' </summary>
    Private _InsertDt As DateTime
    Private _RecordedDt As DateTimeOffset

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Setters store whatever value they are given without checks; because the properties are
    ''' Overridable, a derived class can override one to add validation.
    ''' </summary>
    <DataMember()> Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property FMAGSH_ID() As Guid
        Get
            Return _FMAGSH_ID
        End Get
        Set(ByVal Value As Guid)
            _FMAGSH_ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property CouponsDistributedNr() As Integer
        Get
            Return _CouponsDistributedNr
        End Get
        Set(ByVal Value As Integer)
            _CouponsDistributedNr = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property DistributionTypeCd() As String
        Get
            Return _DistributionTypeCd
        End Get
        Set(ByVal Value As String)
            _DistributionTypeCd = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property StartingCouponNr() As Nullable(Of Integer)
        Get
            Return _StartingCouponNr
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _StartingCouponNr = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property EndingCouponNr() As Nullable(Of Integer)
        Get
            Return _EndingCouponNr
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _EndingCouponNr = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As Guid)
            _InsertStfpID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property RecordedDt() As DateTimeOffset
        Get
            Return _RecordedDt
        End Get
        Set(ByVal Value As DateTimeOffset)
            _RecordedDt = Value
        End Set
    End Property

#End Region

End Class
