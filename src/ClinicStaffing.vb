' Serializable business object for one clinic staffing entry: a staff type code, an optional FTE
' figure with an explanation, and insert and modify stamps. Every property carries DataMember, so
' all nine values travel when the object is serialized. The isNew and isChanged flags that the
' convertor checks on the sibling classes are not declared here; they come from WICBusinessObject
' or above.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ClinicStaffing
  Inherits WICBusinessObject

  Private _ID As Guid
  Private _Cln_ID As Guid
  ''' <summary>
  ''' Both strings stay Nothing until they are set.
  ''' </summary>
  Private _StaffTypeCd As String
  ''' <summary>
  ''' Nullable, so an absent value stays distinct from zero.
  ''' </summary>
  Private _FTE As Nullable(Of Decimal)
  Private _Explanation As String
  Private _InsertStfpID As Guid
  Private _InsertDt As Date
  ''' <summary>
  ''' The Guid and Date fields are value types with no Nullable wrapper, so before they are set they
  ''' read as their type's default, never as Nothing.
  ''' </summary>
  Private _ModifyStfpID As Guid
  Private _ModifyDt As Date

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
  Public Overridable Property StaffTypeCd() As String
    Get
      Return _StaffTypeCd
    End Get
    Set(ByVal Value As String)
      _StaffTypeCd = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property FTE() As Nullable(Of Decimal)
    Get
      Return _FTE
    End Get
    Set(ByVal Value As Nullable(Of Decimal))
      _FTE = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property Explanation() As String
    Get
      Return _Explanation
    End Get
    Set(ByVal Value As String)
      _Explanation = Value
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

  <DataMember()> _
  Public Overridable Property ModifyStfpID() As Guid
    Get
      Return _ModifyStfpID
    End Get
    Set(ByVal Value As Guid)
      _ModifyStfpID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ModifyDt() As Date
    Get
      Return _ModifyDt
    End Get
    Set(ByVal Value As Date)
      _ModifyDt = Value
    End Set
  End Property

End Class
