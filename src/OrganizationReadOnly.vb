' Serializable summary of an organization: its ID, name, type code, an optional Cln_ID, WICUseCd
' and status. OrganizationReadOnlyConvertor builds one from each row of the OrganizationReadOnly
' table and nothing writes it back.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization


<DataContract()> _
Public Class OrganizationReadOnly
    Inherits WICBusinessObject



    Private _ID As Guid
    Private _Name As String
    Private _OrganizationTypeCd As String
    ''' <summary>
    ''' Nullable, but the convertor fills it with Guid.Empty rather than Nothing when the column is
    ''' null. HasValue is therefore True after loading, and a null column shows up as Guid.Empty.
    ''' </summary>
    Private _Cln_ID As Nullable(Of Guid)
    Private _WICUseCd As String
    Private _Status As String

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(value As Guid)
            _ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property OrganizationTypeCd() As String
        Get
            Return _OrganizationTypeCd
        End Get
        Set(value As String)
            _OrganizationTypeCd = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Cln_ID() As Nullable(Of Guid)
        Get
            Return _Cln_ID
        End Get
        Set(value As Nullable(Of Guid))
            _Cln_ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property WICUseCd() As String
        Get
            Return _WICUseCd
        End Get
        Set(value As String)
            _WICUseCd = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property


End Class
