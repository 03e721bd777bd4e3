' Serializable business object for one clinic educator record, holding its key, the owning Cln_ID,
' name, status and two audit pairs. ClinicEducatorConvertor copies table rows into these objects
' and back again, using the inherited isNew and isChanged flags to decide whether a row is
' inserted, updated or left alone.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class ClinicEducator
    Inherits WICBusinessObject

    Private _ID As Guid
    Private _Cln_ID As Guid
    ''' <summary>
    ''' Nothing stands for a DB null name; the convertor also writes an empty string as null, so an
    ''' empty name comes back as Nothing after a save and reload.
    ''' </summary>
    Private _Name As String
    Private _Status As String
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' On save the convertor replaces this with the current UTC time for new objects, so a value
    ''' set by the caller is kept only for existing ones.
    ''' </summary>
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    ''' <summary>
    ''' Stamped with the current UTC time on save whenever the object is new or changed; otherwise
    ''' the stored value is written back unchanged.
    ''' </summary>
    Private _ModifyDt As DateTime

    <DataMember()> Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property Cln_ID() As Guid
        Get
            Return _Cln_ID
        End Get
        Set(ByVal Value As Guid)
            _Cln_ID = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    <DataMember()> Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal Value As String)
            _Status = Value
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

End Class
