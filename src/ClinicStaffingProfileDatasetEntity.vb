' A serializable container that carries clinic staffing records, plus a separate list of removed
' records. The convertor turns the removed list into row deletions. It also carries a disconnected
' flag and a session ID as data members.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ClinicStaffingProfileDatasetEntity

#Region " Property Variables "
	Private _disconnected As Boolean
	Private _sessionID As Guid
#End Region

#Region " Property Variables for ClinicStaffingList "
	''' <summary>
	''' The initializers give a newly constructed entity empty lists. DataContract deserialization
	''' does not run field initializers, though, so an omitted member arrives as Nothing; the
	''' convertor treats a Nothing list as empty.
	''' </summary>
	Private _ClinicStaffingList As New ServiceList(Of ClinicStaffing)
	Private _ClinicStaffingDeletedList As New ServiceList(Of ClinicStaffing)
#End Region

#Region " Public Properties "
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
#End Region

#Region " Property constructors for ClinicStaffingList "
	<DataMember()> _
	Public Overridable Property ClinicStaffingList() As ServiceList(Of ClinicStaffing)
		Get
			Return _ClinicStaffingList
		End Get
		Set(ByVal Value As ServiceList(Of ClinicStaffing))
			_ClinicStaffingList = Value
		End Set
	End Property
	<DataMember()> _
	Public Overridable Property ClinicStaffingDeletedList() As ServiceList(Of ClinicStaffing)
		Get
			Return _ClinicStaffingDeletedList
		End Get
		Set(ByVal Value As ServiceList(Of ClinicStaffing))
			_ClinicStaffingDeletedList = Value
		End Set
	End Property
#End Region

End Class
