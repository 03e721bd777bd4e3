' Serializable record for one hot card reason, filled field by field from a dataset row by
' HotCardReasonDatasetConvertor. Each property is a plain get/set over its backing field, with no
' validation or derived values.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

<DataContract()>   
Public Class HotCardReasonReadOnly
    Inherits WICBusinessObject

#Region "Private Variables"

    ''' <summary>
    ''' Guid.Empty until assigned; the convertor copies it from the row's ID column.
    ''' </summary>
    Private _ID As System.Guid
    ''' <summary>
    ''' The string fields stay Nothing until assigned.
    ''' </summary>
    Private _Name As String
    Private _HotCardReasonCd As String
    Private _PermanentIn As Boolean
    Private _Status As String

#End Region

#Region "Standard Properties"

    <DataMember()>
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property HotCardReasonCd() As String
        Get
            Return _HotCardReasonCd
        End Get
        Set(ByVal value As String)
            _HotCardReasonCd = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property PermanentIn() As Boolean
        Get
            Return _PermanentIn
        End Get
        Set(ByVal value As Boolean)
            _PermanentIn = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

#End Region

End Class
