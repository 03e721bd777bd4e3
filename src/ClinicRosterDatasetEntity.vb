' Carries clinic roster data between a typed dataset and callers as one serializable object: three
' pairs of lists, one current and one deleted, for ClinicRosterFamily, ClinicRosterMember and
' ForwardFacingID objects, plus a Disconnected flag and a SessionID. The convertor fills only the
' current lists when it reads a dataset. When it writes back, it adds or updates rows from the
' current lists according to each object's isNew and isChanged, then marks the rows that match the
' deleted lists for deletion.
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ClinicRosterDatasetEntity

  Private _disconnected As Boolean
  Private _sessionID As Guid
  ''' <summary>
  ''' Each list starts as an empty instance, so a new entity can be filled with Add at once; a
  ''' setter may still store Nothing, which the convertor's write path treats as an empty list.
  ''' </summary>
  Private _ClinicRosterFamilyList As New ServiceList(Of ClinicRosterFamily)
  ''' <summary>
  ''' Only the ID of each object here is used: the dataset row with that ID is marked deleted, and
  ''' an ID with no matching row is skipped.
  ''' </summary>
  Private _ClinicRosterFamilyDeletedList As New ServiceList(Of ClinicRosterFamily)
  Private _ClinicRosterMemberList As New ServiceList(Of ClinicRosterMember)
  Private _ClinicRosterMemberDeletedList As New ServiceList(Of ClinicRosterMember)
  Private _ForwardFacingIDList As New ServiceList(Of ForwardFacingID)
  Private _ForwardFacingIDDeletedList As New ServiceList(Of ForwardFacingID)

  <DataMember()> _
  Public Overridable Property Disconnected() As Boolean
    Get
      Return _disconnected
    End Get
    Set(ByVal Value As Boolean)
      _disconnected = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property SessionID() As Guid
    Get
      Return _sessionID
    End Get
    Set(ByVal Value As Guid)
      _sessionID = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ClinicRosterFamilyList() As ServiceList(Of ClinicRosterFamily)
    Get
      Return _ClinicRosterFamilyList
    End Get
    Set(ByVal Value As ServiceList(Of ClinicRosterFamily))
      _ClinicRosterFamilyList = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ClinicRosterFamilyDeletedList() As ServiceList(Of ClinicRosterFamily)
    Get
      Return _ClinicRosterFamilyDeletedList
    End Get
    Set(ByVal Value As ServiceList(Of ClinicRosterFamily))
      _ClinicRosterFamilyDeletedList = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ClinicRosterMemberList() As ServiceList(Of ClinicRosterMember)
    Get
      Return _ClinicRosterMemberList
    End Get
    Set(ByVal Value As ServiceList(Of ClinicRosterMember))
      _ClinicRosterMemberList = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ClinicRosterMemberDeletedList() As ServiceList(Of ClinicRosterMember)
    Get
      Return _ClinicRosterMemberDeletedList
    End Get
    Set(ByVal Value As ServiceList(Of ClinicRosterMember))
      _ClinicRosterMemberDeletedList = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ForwardFacingIDList() As ServiceList(Of ForwardFacingID)
    Get
      Return _ForwardFacingIDList
    End Get
    Set(ByVal Value As ServiceList(Of ForwardFacingID))
      _ForwardFacingIDList = Value
    End Set
  End Property

  <DataMember()> _
  Public Overridable Property ForwardFacingIDDeletedList() As ServiceList(Of ForwardFacingID)
    Get
      Return _ForwardFacingIDDeletedList
    End Get
    Set(ByVal Value As ServiceList(Of ForwardFacingID))
      _ForwardFacingIDDeletedList = Value
    End Set
  End Property

End Class
