' Serializable business object for one clinic roster family row; the convertor copies each
' property to and from the matching dataset column.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ClinicRosterFamily
  Inherits WICBusinessObject

  Private _ID As Guid
  Private _Cln_ID As Guid
  ''' <summary>
  ''' Nullable because the column allows null: Nothing here becomes SetFFFamilyIDNull on write, and
  ''' a null column reads back as Nothing.
  ''' </summary>
  Private _FFFamilyID As Nullable(Of Integer)
  Private _InsertStfpID As Guid
  ''' <summary>
  ''' When the object's isNew is True, the convertor writes Date.UtcNow to the row instead of this
  ''' value.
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
  Public Overridable Property FFFamilyID() As Nullable(Of Integer)
    Get
      Return _FFFamilyID
    End Get
    Set(ByVal Value As Nullable(Of Integer))
      _FFFamilyID = Value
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
