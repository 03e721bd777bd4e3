' Wraps a list of FMGrowingSeasonReadonly items as one DataContract object, together with a
' matching deleted list, a session Guid, a disconnected flag and service messages.
' FMGrowingSeasonReadonlyConvertor creates it fresh on each load and adds one item per dataset row
' to FMGrowingSeasonReadonlyList.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class FMGrowingSeasonReadonlyDatasetEntity

	Private _disconnected As Boolean
	Private _sessionID As Guid
	Private _ServiceMessages As New ServiceList(Of String)
	''' <summary>
	''' Created with the object so the convertor can call Add on a new entity straight away.
	''' </summary>
	Private _FMGrowingSeasonReadonlyList As New ServiceList(Of FMGrowingSeasonReadonly)
	''' <summary>
	''' Left empty by the convertor; only callers add to it.
	''' </summary>
	Private _FMGrowingSeasonReadonlyDeletedList As New ServiceList(Of FMGrowingSeasonReadonly)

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
	Public Overridable Property FMGrowingSeasonReadonlyList() As ServiceList(Of FMGrowingSeasonReadonly)
		Get
			Return _FMGrowingSeasonReadonlyList
		End Get
		Set(ByVal value As ServiceList(Of FMGrowingSeasonReadonly))
			_FMGrowingSeasonReadonlyList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property FMGrowingSeasonReadonlyDeletedList() As ServiceList(Of FMGrowingSeasonReadonly)
		Get
			Return _FMGrowingSeasonReadonlyDeletedList
		End Get
		Set(ByVal value As ServiceList(Of FMGrowingSeasonReadonly))
			_FMGrowingSeasonReadonlyDeletedList = value
		End Set
	End Property

End Class
