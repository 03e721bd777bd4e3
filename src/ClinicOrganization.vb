' Serializable business object linking a Cln_ID to an Org_ID under its own ID key. Unlike
' ClinicEducator it carries only insert audit fields, with no modify user or date, so it records
' when a link was created but not later changes.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class ClinicOrganization
    Inherits WICBusinessObject

    Private _ID As Guid
    Private _Cln_ID As Guid
    Private _Org_ID As Guid
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime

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

    <DataMember()> Public Overridable Property Org_ID() As Guid
        Get
            Return _Org_ID
        End Get
        Set(ByVal Value As Guid)
            _Org_ID = Value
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

    ''' <summary>
    ''' DateTime is a value type, so this reads as DateTime.MinValue until set, just as the Guid
    ''' fields read as Guid.Empty.
    ''' </summary>
    <DataMember()> Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As DateTime)
            _InsertDt = Value
        End Set
    End Property

End Class
