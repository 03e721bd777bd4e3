' Serializable business object for one clinic roster member row, which the convertor copies field
' by field to and from the dataset.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ClinicRosterMember
  Inherits WICBusinessObject

  Private _ID As Guid
  Private _Cln_ID As Guid
  ''' <summary>
  ''' A plain Integer, unlike the family's nullable ID: the convertor copies it with no null check
  ''' in either direction.
  ''' </summary>
  Private _FFMemberID As Integer
  Private _InsertStfpID As Guid
  ''' <summary>
  ''' Ignored on write for new objects, because the convertor stamps Date.UtcNow there; only
  ''' existing rows keep this value.
  ''' </summary>
  Private _InsertDt As Date

  <DataMember()> _
  Public Overridable Property ID() As Guid
    Get
      Return _ID
    End Get
    Set(ByVal Value As Guid)
      _ID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property Cln_ID() As Guid
    Get
      Return _Cln_ID
    End Get
    Set(ByVal Value As Guid)
      _Cln_ID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property FFMemberID() As Integer
    Get
      Return _FFMemberID
    End Get
    Set(ByVal Value As Integer)
      _FFMemberID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property InsertStfpID() As Guid
    Get
      Return _InsertStfpID
    End Get
    Set(ByVal Value As Guid)
      _InsertStfpID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property InsertDt() As Date
    Get
      Return _InsertDt
    End Get
    Set(ByVal Value As Date)
      _InsertDt = Value
    End Set
  End Property

End Class
