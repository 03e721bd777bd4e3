' Carries one FMGrowingSeasonReadonly record as a serializable object: pricing and packing counts,
' optional budget, percentage and estimate figures, a status string, season and processing dates,
' a set of Boolean flags, and the related LAFMDetail items. Every member is a plain field-backed
' Overridable property marked DataMember, with no validation or derived values, so whatever a
' caller or the deserializer assigns is kept as given. FMGrowingSeasonReadonlyConvertor builds one
' instance per dataset row and nests that row's child LAFMDetail items in LAFMDetailList. It
' inherits from WICBusinessObject, none of whose members are set here.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class FMGrowingSeasonReadonly
	Inherits WICBusinessObject

	''' <summary>
	''' Copied straight from the row's ID column by the convertor; Guid.Empty if never assigned.
	''' </summary>
	Private _ID As Guid
	''' <summary>
	''' Byte holds only 0 to 255, so a wider value converted into it overflows.
	''' </summary>
	Private _ChecksPerBookNr As Byte
	''' <summary>
	''' Stored exactly as supplied; no rounding or range check is applied here.
	''' </summary>
	Private _PricePerCheckAmt As Decimal
	''' <summary>
	''' Short limits this count to -32768 through 32767.
	''' </summary>
	Private _BooksPerBoxNr As Short
	''' <summary>
	''' Nullable so a missing database value stays distinct from zero; the convertor assigns Nothing
	''' when the column is null, so HasValue is False rather than the value being 0.
	''' </summary>
	Private _BudgetAmt As Nullable(Of Decimal)
	Private _RedemptionPercent As Nullable(Of Decimal)
	Private _DeclinePercent As Nullable(Of Decimal)
	Private _EstimatedAmt As Nullable(Of Decimal)
	Private _EstimatedPartCount As Nullable(Of Integer)
	Private _ProcessIn As Boolean
	''' <summary>
	''' These Boolean flags, and the ones declared after SeasonEndDt, are read by the convertor
	''' without a null check and default to False on a new instance.
	''' </summary>
	Private _PregnantIn As Boolean
	Private _BreastfeedingIn As Boolean
	Private _NotBreastfeedingIn As Boolean
	Private _Infant_6to8In As Boolean
	''' <summary>
	''' May be Nothing; no set of allowed values is enforced here.
	''' </summary>
	Private _Status As String
	''' <summary>
	''' Optional, unlike SeasonStartDt and SeasonEndDt, which always hold a value and fall back to
	''' the DateTimeOffset default when never assigned.
	''' </summary>
	Private _EstimatedDt As Nullable(Of DateTimeOffset)
	Private _ProcessDt As Nullable(Of DateTimeOffset)
	''' <summary>
	''' No check that the start precedes SeasonEndDt; both are taken from the row as stored.
	''' </summary>
	Private _SeasonStartDt As DateTimeOffset
	Private _SeasonEndDt As DateTimeOffset
	Private _Infant_9to11In As Boolean
	Private _Child_12to17In As Boolean
	Private _Child_18to23In As Boolean
	Private _Child_24to35In As Boolean
	Private _Child_36to47In As Boolean
	Private _Child_48to60In As Boolean
	''' <summary>
	''' The convertor calls Add on this pre-created list rather than assigning a new one, so it must
	''' not be Nothing when a load runs.
	''' </summary>
	Private _LAFMDetailList As New ServiceList(Of LAFMDetail)
	''' <summary>
	''' Not filled by the convertor; it stays empty after a load unless a caller adds items.
	''' </summary>
	Private _LAFMDetailDeletedList As New ServiceList(Of LAFMDetail)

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
	Public Overridable Property ChecksPerBookNr() As Byte
		Get
			Return _ChecksPerBookNr
		End Get
		Set(ByVal value As Byte)
			_ChecksPerBookNr = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property PricePerCheckAmt() As Decimal
		Get
			Return _PricePerCheckAmt
		End Get
		Set(ByVal value As Decimal)
			_PricePerCheckAmt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property BooksPerBoxNr() As Short
		Get
			Return _BooksPerBoxNr
		End Get
		Set(ByVal value As Short)
			_BooksPerBoxNr = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property BudgetAmt() As Nullable(Of Decimal)
		Get
			Return _BudgetAmt
		End Get
		Set(ByVal value As Nullable(Of Decimal))
			_BudgetAmt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property RedemptionPercent() As Nullable(Of Decimal)
		Get
			Return _RedemptionPercent
		End Get
		Set(ByVal value As Nullable(Of Decimal))
			_RedemptionPercent = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property DeclinePercent() As Nullable(Of Decimal)
		Get
			Return _DeclinePercent
		End Get
		Set(ByVal value As Nullable(Of Decimal))
			_DeclinePercent = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property EstimatedAmt() As Nullable(Of Decimal)
		Get
			Return _EstimatedAmt
		End Get
		Set(ByVal value As Nullable(Of Decimal))
			_EstimatedAmt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property EstimatedPartCount() As Nullable(Of Integer)
		Get
			Return _EstimatedPartCount
		End Get
		Set(ByVal value As Nullable(Of Integer))
			_EstimatedPartCount = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property ProcessIn() As Boolean
		Get
			Return _ProcessIn
		End Get
		Set(ByVal value As Boolean)
			_ProcessIn = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property PregnantIn() As Boolean
		Get
			Return _PregnantIn
		End Get
		Set(ByVal value As Boolean)
			_PregnantIn = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property BreastfeedingIn() As Boolean
		Get
			Return _BreastfeedingIn
		End Get
		Set(ByVal value As Boolean)
			_BreastfeedingIn = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property NotBreastfeedingIn() As Boolean
		Get
			Return _NotBreastfeedingIn
		End Get
		Set(ByVal value As Boolean)
			_NotBreastfeedingIn = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Infant_6to8In() As Boolean
		Get
			Return _Infant_6to8In
		End Get
		Set(ByVal value As Boolean)
			_Infant_6to8In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Status() As String
		Get
			Return _Status
		End Get
		Set(ByVal value As String)
			_Status = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property EstimatedDt() As Nullable(Of DateTimeOffset)
		Get
			Return _EstimatedDt
		End Get
		Set(ByVal value As Nullable(Of DateTimeOffset))
			_EstimatedDt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property ProcessDt() As Nullable(Of DateTimeOffset)
		Get
			Return _ProcessDt
		End Get
		Set(ByVal value As Nullable(Of DateTimeOffset))
			_ProcessDt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property SeasonStartDt() As DateTimeOffset
		Get
			Return _SeasonStartDt
		End Get
		Set(ByVal value As DateTimeOffset)
			_SeasonStartDt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property SeasonEndDt() As DateTimeOffset
		Get
			Return _SeasonEndDt
		End Get
		Set(ByVal value As DateTimeOffset)
			_SeasonEndDt = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Infant_9to11In() As Boolean
		Get
			Return _Infant_9to11In
		End Get
		Set(ByVal value As Boolean)
			_Infant_9to11In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Child_12to17In() As Boolean
		Get
			Return _Child_12to17In
		End Get
		Set(ByVal value As Boolean)
			_Child_12to17In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Child_18to23In() As Boolean
		Get
			Return _Child_18to23In
		End Get
		Set(ByVal value As Boolean)
			_Child_18to23In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Child_24to35In() As Boolean
		Get
			Return _Child_24to35In
		End Get
		Set(ByVal value As Boolean)
			_Child_24to35In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Child_36to47In() As Boolean
		Get
			Return _Child_36to47In
		End Get
		Set(ByVal value As Boolean)
			_Child_36to47In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property Child_48to60In() As Boolean
		Get
			Return _Child_48to60In
		End Get
		Set(ByVal value As Boolean)
			_Child_48to60In = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property LAFMDetailList() As ServiceList(Of LAFMDetail)
		Get
			Return _LAFMDetailList
		End Get
		Set(ByVal value As ServiceList(Of LAFMDetail))
			_LAFMDetailList = value
		End Set
	End Property

	<DataMember()> _
	Public Overridable Property LAFMDetailDeletedList() As ServiceList(Of LAFMDetail)
		Get
			Return _LAFMDetailDeletedList
		End Get
		Set(ByVal value As ServiceList(Of LAFMDetail))
			_LAFMDetailDeletedList = value
		End Set
	End Property

End Class
