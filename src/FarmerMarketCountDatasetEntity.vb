' Defines the serializable container filled by the farmer market count conversion, together with
' the business object for one of its rows. FarmerMarketCountDatasetEntity carries a Disconnected
' flag, a session Guid and two ServiceList collections of FarmersMarketCount, one for current
' items and one for deleted ones. FarmersMarketCount holds the copied columns of a single row.
' Both classes expose their state only through DataMember properties and compute or validate
' nothing, so the conversion code decides every value, including how database nulls are
' represented.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' The container, unlike its items, does not inherit WICBusinessObject, so it carries only the four
''' members declared here.
''' </summary>
<DataContract()> Public Class FarmerMarketCountDatasetEntity

#Region " Class Member Declarations "

    Private _disconnected As Boolean
    Private _sessionID As Guid
    ''' <summary>
    ''' Lists are created at construction, so the conversion can add to FarmersMarketCountList
    ''' straight away; the data contract serializer does not run these initializers, so a
    ''' deserialized entity holds whatever list, if any, the payload carried.
    ''' </summary>
    Private _FarmersMarketCountList As New ServiceList(Of FarmersMarketCount)
    Private _FarmersMarketCountDeletedList As New ServiceList(Of FarmersMarketCount)

#End Region

#Region " Public Properties "

    <DataMember()> Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal value As Boolean)
            _disconnected = value
        End Set
    End Property

    <DataMember()> Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As Guid)
            _sessionID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FarmersMarketCountList() As ServiceList(Of FarmersMarketCount)
        Get
            Return _FarmersMarketCountList
        End Get
        Set(ByVal value As ServiceList(Of FarmersMarketCount))
            _FarmersMarketCountList = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FarmersMarketCountDeletedList() As ServiceList(Of FarmersMarketCount)
        Get
            Return _FarmersMarketCountDeletedList
        End Get
        Set(ByVal value As ServiceList(Of FarmersMarketCount))
            _FarmersMarketCountDeletedList = value
        End Set
    End Property

#End Region

End Class

<DataContract()> Public Class FarmersMarketCount
    Inherits WICBusinessObject

#Region " Class Member Declarations "

    ''' <summary>
    ''' An empty string here can mean a null source column, since the conversion maps a null
    ''' ParticipantTypeCd to String.Empty; Clinic_ID, by contrast, stays Nothing for a null column.
    ''' </summary>
    Private _ParticipantTypeCd As String
    Private _CountyName As String
    Private _AgencyName As String
    ''' <summary>
    ''' FFLocalAgencyID is a 16-bit Int16, so it holds values only from -32768 to 32767, while
    ''' FFClinicID is a full 32-bit Integer.
    ''' </summary>
    Private _FFLocalAgencyID As Int16
    Private _FFClinicID As Integer
    Private _Clinic_ID As String
    ''' <summary>
    ''' County_Loc_Num and PartCount are nullable so a missing database value stays distinct from 0;
    ''' the Guid fields have no such form and read Guid.Empty when unset.
    ''' </summary>
    Private _County_Loc_Num As Nullable(Of Integer)
    Private _Cln_ID As Guid
    Private _LA_ID As Guid
    Private _PartCount As Nullable(Of Integer)

#End Region

#Region " Public Properties "

    <DataMember()> Public Overridable Property ParticipantTypeCd() As String
        Get
            Return _ParticipantTypeCd
        End Get
        Set(ByVal value As String)
            _ParticipantTypeCd = value
        End Set
    End Property

    <DataMember()> Public Overridable Property CountyName() As String
        Get
            Return _CountyName
        End Get
        Set(ByVal value As String)
            _CountyName = value
        End Set
    End Property

    <DataMember()> Public Overridable Property AgencyName() As String
        Get
            Return _AgencyName
        End Get
        Set(ByVal value As String)
            _AgencyName = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FFLocalAgencyID() As Int16
        Get
            Return _FFLocalAgencyID
        End Get
        Set(ByVal value As Int16)
            _FFLocalAgencyID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FFClinicID() As Integer
        Get
            Return _FFClinicID
        End Get
        Set(ByVal value As Integer)
            _FFClinicID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property Clinic_ID() As String
        Get
            Return _Clinic_ID
        End Get
        Set(ByVal value As String)
            _Clinic_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property County_Loc_Num() As Nullable(Of Integer)
        Get
            Return _County_Loc_Num
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _County_Loc_Num = value
        End Set
    End Property

    <DataMember()> Public Overridable Property Cln_ID() As Guid
        Get
            Return _Cln_ID
        End Get
        Set(ByVal value As Guid)
            _Cln_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As Guid)
            _LA_ID = value
        End Set
    End Property

    <DataMember()> Public Overridable Property PartCount() As Nullable(Of Integer)
        Get
            Return _PartCount
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _PartCount = value
        End Set
    End Property

#End Region
End Class
