' Holds one GrowthData row as a serializable object: chart type and sex codes, a chart variable
' value, the LQt, MQt and SQt quantities, ten Percentile..Qt values, and insert audit fields.
' Every member is a plain DataMember property with no checks, so nothing verifies that the
' percentile values rise in order. GrowthDataConvertor builds one instance per GrowthData table
' row. It inherits from WICBusinessObject, none of whose members are set here.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class GrowthData
	Inherits WICBusinessObject

	Private _ID As Guid
	''' <summary>
	''' Both codes are kept as plain strings with no allowed values checked, and either may be
	''' Nothing.
	''' </summary>
	Private _ChartTypeCd As String
	Private _SexCd As String
	''' <summary>
	''' Decimal keeps the stored value exactly; this class applies no rounding.
	''' </summary>
	Private _ChartVariableQt As Decimal
	''' <summary>
	''' LQt, MQt and SQt are copied from their columns without null checks and default to 0 if never
	''' assigned.
	''' </summary>
	Private _LQt As Decimal
	Private _MQt As Decimal
	Private _SQt As Decimal
	Private _Percentile03Qt As Decimal
	Private _Percentile05Qt As Decimal
	Private _Percentile10Qt As Decimal
	Private _Percentile25Qt As Decimal
	Private _Percentile50Qt As Decimal
	Private _Percentile75Qt As Decimal
	''' <summary>
	''' The only nullable percentile: a row with that column null gives Nothing, while every other
	''' percentile reads 0 if unset.
	''' </summary>
	Private _Percentile85Qt As Nullable(Of Decimal)
	Private _Percentile90Qt As Decimal
	Private _Percentile95Qt As Decimal
	Private _Percentile97Qt As Decimal
	''' <summary>
	''' Guid.Empty when never assigned.
	''' </summary>
	Private _InsertStfpID As Guid
	''' <summary>
	''' DateTime without an offset, unlike the DateTimeOffset dates in FMGrowingSeasonReadonly.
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
	Public Overridable Property ChartTypeCd() As String
		Get
			Return _ChartTypeCd
		End Get
		Set(ByVal value As String)
			_ChartTypeCd = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property SexCd() As String
		Get
			Return _SexCd
		End Get
		Set(ByVal value As String)
			_SexCd = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property ChartVariableQt() As Decimal
		Get
			Return _ChartVariableQt
		End Get
		Set(ByVal value As Decimal)
			_ChartVariableQt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property LQt() As Decimal
		Get
			Return _LQt
		End Get
		Set(ByVal value As Decimal)
			_LQt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property MQt() As Decimal
		Get
			Return _MQt
		End Get
		Set(ByVal value As Decimal)
			_MQt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property SQt() As Decimal
		Get
			Return _SQt
		End Get
		Set(ByVal value As Decimal)
			_SQt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile03Qt() As Decimal
		Get
			Return _Percentile03Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile03Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile05Qt() As Decimal
		Get
			Return _Percentile05Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile05Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile10Qt() As Decimal
		Get
			Return _Percentile10Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile10Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile25Qt() As Decimal
		Get
			Return _Percentile25Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile25Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile50Qt() As Decimal
		Get
			Return _Percentile50Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile50Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile75Qt() As Decimal
		Get
			Return _Percentile75Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile75Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile85Qt() As Nullable(Of Decimal)
		Get
			Return _Percentile85Qt
		End Get
		Set(ByVal value As Nullable(Of Decimal))
			_Percentile85Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile90Qt() As Decimal
		Get
			Return _Percentile90Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile90Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile95Qt() As Decimal
		Get
			Return _Percentile95Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile95Qt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Percentile97Qt() As Decimal
		Get
			Return _Percentile97Qt
		End Get
		Set(ByVal value As Decimal)
			_Percentile97Qt = value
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
