' Holds one ForwardFacingID record as a serializable object: a name, the last number used, current
' and next limits, a next start point, two reserve counts and insert audit fields. All members are
' plain DataMember properties with no checks within a property or between properties, so values
' are kept exactly as assigned.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class ForwardFacingID
	Inherits WICBusinessObject

	Private _ID As Guid
	Private _Name As String
	''' <summary>
	''' Integer, so it tops out at Integer.MaxValue, 2147483647.
	''' </summary>
	Private _LastID As Integer
	''' <summary>
	''' CurrentLimit, NextStartPoint and NextLimit are nullable, so an unset value reads as Nothing
	''' rather than 0.
	''' </summary>
	Private _CurrentLimit As Nullable(Of Integer)
	Private _NextStartPoint As Nullable(Of Integer)
	Private _NextLimit As Nullable(Of Integer)
	''' <summary>
	''' Byte range 0 to 255, narrower than the Short range used for LaptopReserveNr.
	''' </summary>
	Private _CacheReserveNr As Byte
	Private _LaptopReserveNr As Short
	''' <summary>
	''' Guid.Empty when never assigned.
	''' </summary>
	Private _InsertStfpID As Guid
	''' <summary>
	''' DateTime rather than the DateTimeOffset used in FMGrowingSeasonReadonly, so no UTC offset is
	''' carried.
	''' </summary>
	Private _InsertDt As DateTime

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
	Public Overridable Property Name() As String
		Get
			Return _Name
		End Get
		Set(ByVal value As String)
			_Name = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property LastID() As Integer
		Get
			Return _LastID
		End Get
		Set(ByVal value As Integer)
			_LastID = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property CurrentLimit() As Nullable(Of Integer)
		Get
			Return _CurrentLimit
		End Get
		Set(ByVal value As Nullable(Of Integer))
			_CurrentLimit = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property NextStartPoint() As Nullable(Of Integer)
		Get
			Return _NextStartPoint
		End Get
		Set(ByVal value As Nullable(Of Integer))
			_NextStartPoint = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property NextLimit() As Nullable(Of Integer)
		Get
			Return _NextLimit
		End Get
		Set(ByVal value As Nullable(Of Integer))
			_NextLimit = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property CacheReserveNr() As Byte
		Get
			Return _CacheReserveNr
		End Get
		Set(ByVal value As Byte)
			_CacheReserveNr = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property LaptopReserveNr() As Short
		Get
			Return _LaptopReserveNr
		End Get
		Set(ByVal value As Short)
			_LaptopReserveNr = value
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
	Public Overridable Property InsertDt() As DateTime
		Get
			Return _InsertDt
		End Get
		Set(ByVal value As DateTime)
			_InsertDt = value
		End Set
	End Property

End Class
