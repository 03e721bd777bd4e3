' Holds one header record as a serializable data object, together with the detail records that
' belong to it. Scalar fields carry identifiers, an estimated book count, optional shipped and
' assigned counts, and insert and modify audit stamps. Two ServiceList collections of
' FMAgencyGrowingSeasonDetail carry the current details and a separate set of deleted details.
' Everything is exposed through DataMember properties, so a whole header with both lists
' serializes and travels as one graph.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> Public Class FMAgencyGrowingSeasonHeader
    Inherits WICBusinessObject

#Region " Class Member Declarations "

    Private _ID As Guid
    Private _LA_ID As Guid
    Private _FMGS_ID As Guid
    Private _EstimatedBooksNr As Integer
    ''' <summary>
    ''' Shipped and assigned counts are nullable, unlike EstimatedBooksNr, so an unset count stays
    ''' distinct from zero; EstimatedBooksNr reads 0 when never assigned.
    ''' </summary>
    Private _ShippedBooksNr As Nullable(Of Integer)
    Private _AssignedBooksNr As Nullable(Of Integer)
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    ''' <summary>
    ''' Unlike the detail record, the header carries modify stamps alongside its insert stamps.
    ''' </summary>
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' Both lists are created with the object, so a freshly constructed header returns empty lists
    ''' rather than Nothing until a setter replaces them; the data contract serializer does not run
    ''' these initializers, so a deserialized header holds whatever the payload carried.
    ''' </summary>
    Private _FMAgencyGrowingSeasonDetailList As New ServiceList(Of FMAgencyGrowingSeasonDetail)
    ''' <summary>
    ''' Deleted details are held in their own list; the detail class has no deletion flag, so
    ''' membership in this list is the only mark of deletion the object carries.
    ''' </summary>
    Private _FMAgencyGrowingSeasonDetailDeletedList As New ServiceList(Of FMAgencyGrowingSeasonDetail)

#End Region

#Region " Public Properties "

    <DataMember()> Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(ByVal Value As Guid)
            _LA_ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property FMGS_ID() As Guid
        Get
            Return _FMGS_ID
        End Get
        Set(ByVal Value As Guid)
            _FMGS_ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property EstimatedBooksNr() As Integer
        Get
            Return _EstimatedBooksNr
        End Get
        Set(ByVal Value As Integer)
            _EstimatedBooksNr = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property ShippedBooksNr() As Nullable(Of Integer)
        Get
            Return _ShippedBooksNr
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _ShippedBooksNr = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property AssignedBooksNr() As Nullable(Of Integer)
        Get
            Return _AssignedBooksNr
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            _AssignedBooksNr = Value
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

    <DataMember()> Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As Guid)
            _ModifyStfpID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As DateTime)
            _ModifyDt = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property FMAgencyGrowingSeasonDetailList() As ServiceList(Of FMAgencyGrowingSeasonDetail)
        Get
            Return _FMAgencyGrowingSeasonDetailList
        End Get
        Set(ByVal value As ServiceList(Of FMAgencyGrowingSeasonDetail))
            ' The setter stores the caller's list reference, so later changes made through that
            ' reference show up in this header, and assigning Nothing leaves the property
            ' returning Nothing.
            _FMAgencyGrowingSeasonDetailList = value
        End Set
    End Property

    <DataMember()> Public Overridable Property FMAgencyGrowingSeasonDetailDeletedList() As ServiceList(Of FMAgencyGrowingSeasonDetail)
        Get
            Return _FMAgencyGrowingSeasonDetailDeletedList
        End Get
        Set(ByVal value As ServiceList(Of FMAgencyGrowingSeasonDetail))
            _FMAgencyGrowingSeasonDetailDeletedList = value
        End Set
    End Property

#End Region

End Class
