' Wraps a list of GrowthData items, a deleted list, a session Guid and an Exception slot as one
' DataContract object; GrowthDataConvertor fills GrowthDataList.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class GrowthDataDatasetEntity

	''' <summary>
	''' Takes the place of the Disconnected flag and ServiceMessages list that the other entity
	''' classes carry; nothing here sets it.
	''' </summary>
	Private _entityException As Exception
	Private _sessionID As Guid
	''' <summary>
	''' Created with the object so the convertor can call Add on a new entity straight away.
	''' </summary>
	Private _GrowthDataList As New ServiceList(Of GrowthData)
	''' <summary>
	''' The convertor never fills this list; it stays empty unless a caller adds items.
	''' </summary>
	Private _GrowthDataDeletedList As New ServiceList(Of GrowthData)

	<DataMember()> _
	Public Overridable Property EntityException() As Exception
		Get
			Return _entityException
		End Get
		Set(ByVal value As Exception)
			_entityException = value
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
	Public Overridable Property GrowthDataList() As ServiceList(Of GrowthData)
		Get
			Return _GrowthDataList
		End Get
		Set(ByVal value As ServiceList(Of GrowthData))
			_GrowthDataList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property GrowthDataDeletedList() As ServiceList(Of GrowthData)
		Get
			Return _GrowthDataDeletedList
		End Get
		Set(ByVal value As ServiceList(Of GrowthData))
			_GrowthDataDeletedList = value
		End Set
	End Property

End Class
