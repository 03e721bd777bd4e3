' Serializable view of a clinic educator holding only its ID, Cln_ID, name and status, without the
' audit fields of ClinicEducator. ClinicEducatorReadOnlyConvertor creates one of these per row of
' the read-only table.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContractAttribute()> Public Class ClinicEducatorReadOnly
    Inherits WICBusinessObject

    Private _ID As Guid
    Private _Cln_ID As Guid
    ''' <summary>
    ''' Nothing when the source column is DB null.
    ''' </summary>
    Private _Name As String
    Private _Status As String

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

End Class
