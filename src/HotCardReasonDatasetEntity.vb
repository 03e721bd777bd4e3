' Serializable container for hot card reason data: a list of HotCardReasonReadOnly records, a
' second list of the same type for deleted records, and disconnected and session values.
' DataContractSerializer writes only members marked DataMember, and every property here carries
' that mark.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Data
Imports System.Runtime.Serialization

<DataContract()>
Public Class HotCardReasonDatasetEntity


#Region "Private Variables"

'Standard Dataset Entity Private variables
Private _disconnected As Boolean
Private _sessionID As System.Guid


''' <summary>
''' Field initializers give a new instance empty lists. DataContractSerializer does not run
''' initializers when it deserializes, so a list missing from a message arrives as Nothing.
''' </summary>
Private _HotCardReasonReadOnlyList As ServiceList(Of HotCardReasonReadOnly) = New ServiceList(Of HotCardReasonReadOnly)()
Private _HotCardReasonReadOnlyDeletedList As ServiceList(Of HotCardReasonReadOnly) = New ServiceList(Of HotCardReasonReadOnly)()

#End Region


#Region "Standard Properties"

'Standard Dataset Entity Properties
<DataMember()>
Public Overridable Property Disconnected() As Boolean
	Get
		Return _disconnected
	End Get
	Set(ByVal value As Boolean)
		_disconnected = value
	End Set
End Property

<DataMember()>
Public Overridable Property SessionID() As System.Guid
	Get
		Return _sessionID
	End Get
	Set(ByVal value As System.Guid)
		_sessionID = value
	End Set
End Property

	<DataMember()>
Public Overridable Property HotCardReasonReadOnlyList() As ServiceList(Of HotCardReasonReadOnly)
	Get
		Return _HotCardReasonReadOnlyList
	End Get
	Set(ByVal value As ServiceList(Of HotCardReasonReadOnly))
		_HotCardReasonReadOnlyList = value
	End Set
End Property

<DataMember()>
Public Overridable Property HotCardReasonReadOnlyDeletedList() As ServiceList(Of HotCardReasonReadOnly)
	Get
		Return _HotCardReasonReadOnlyDeletedList
	End Get
	Set(ByVal value As ServiceList(Of HotCardReasonReadOnly))
		_HotCardReasonReadOnlyDeletedList = value
	End Set
End Property

#End Region


End Class
