' Holds, in one serializable object, a disconnected flag, a session Guid, a list of service
' messages, and paired live and deleted lists of FMGrowingSeason and CountyReadOnly items. Every
' property carries DataMember, so the whole object crosses a DataContract serializer boundary as
' one unit. Nothing in this class fills, reads or moves items between the lists; callers populate
' them.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class FMGrowingSeasonDatasetEntity

	Private _disconnected As Boolean
	Private _sessionID As Guid
	''' <summary>
	''' Created when the object is built, so a new entity returns an empty list rather than Nothing;
	''' the setter can still replace it, including with Nothing.
	''' </summary>
	Private _ServiceMessages As New ServiceList(Of String)
	Private _FMGrowingSeasonList As New ServiceList(Of FMGrowingSeason)
	''' <summary>
	''' Kept apart from FMGrowingSeasonList so items marked for removal still travel with the
	''' entity; no code here moves items between the two lists.
	''' </summary>
	Private _FMGrowingSeasonDeletedList As New ServiceList(Of FMGrowingSeason)
	Private _CountyReadOnlyList As New ServiceList(Of CountyReadOnly)
	Private _CountyReadOnlyDeletedList As New ServiceList(Of CountyReadOnly)

	<DataMember()> _
	Public Overridable Property Disconnected() As Boolean
		Get
			Return _disconnected
		End Get
		Set(ByVal value As Boolean)
			_disconnected = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property SessionID() As Guid
		Get
			Return _sessionID
		End Get
		Set(ByVal value As Guid)
			_sessionID = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property ServiceMessages() As ServiceList(Of String)
		Get
			Return _ServiceMessages
		End Get
		Set(ByVal value As ServiceList(Of String))
			_ServiceMessages = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property FMGrowingSeasonList() As ServiceList(Of FMGrowingSeason)
		Get
			Return _FMGrowingSeasonList
		End Get
		Set(ByVal value As ServiceList(Of FMGrowingSeason))
			_FMGrowingSeasonList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property FMGrowingSeasonDeletedList() As ServiceList(Of FMGrowingSeason)
		Get
			Return _FMGrowingSeasonDeletedList
		End Get
		Set(ByVal value As ServiceList(Of FMGrowingSeason))
			_FMGrowingSeasonDeletedList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property CountyReadOnlyList() As ServiceList(Of CountyReadOnly)
		Get
			Return _CountyReadOnlyList
		End Get
		Set(ByVal value As ServiceList(Of CountyReadOnly))
			_CountyReadOnlyList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property CountyReadOnlyDeletedList() As ServiceList(Of CountyReadOnly)
		Get
			Return _CountyReadOnlyDeletedList
		End Get
		Set(ByVal value As ServiceList(Of CountyReadOnly))
			_CountyReadOnlyDeletedList = value
		End Set
	End Property

End Class
