' Serializable record of one response, holding PSur_ID and Ans_ID alongside its own ID and the
' insert details. There is no logic: every value is a field behind an overridable DataMember
' property.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class ParticipantResponse
    Inherits WICBusinessObject

#Region "Fields"
    ''' <summary>
    ''' DataMember names default to the property names, so renaming a property changes the
    ''' serialized contract.
    ''' </summary>
    Private _ID As Guid
    Private _PSur_ID As Guid
    Private _Ans_ID As Guid
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' Date is System.DateTime, so a new instance holds DateTime.MinValue until this is set; the
    ''' value carries no time zone offset of its own.
    ''' </summary>
    Private _InsertDt As Date
#End Region

#Region "Properties"

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property PSur_ID() As Guid
        Get
            Return _PSur_ID
        End Get
        Set(ByVal value As Guid)
            _PSur_ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Ans_ID() As Guid
        Get
            Return _Ans_ID
        End Get
        Set(ByVal value As Guid)
            _Ans_ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property
#End Region


End Class
