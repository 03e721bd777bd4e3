' A serializable pamphlet record tied to a topic through NETop_ID, with an optional LA_ID and
' insert/modify audit fields. NETopicPamphletsDatasetEntity holds a current list and a deleted
' list of these.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class NETopicPamphlet
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property ID As Guid

    ''' <summary>
    ''' A Guid rather than a nullable, so it always holds a value, even if that value is Guid.Empty.
    ''' </summary>
    <DataMember()> Public Overridable Property NETop_ID As Guid

    ''' <summary>
    ''' Nullable, unlike NETop_ID, so a pamphlet can have no LA_ID.
    ''' </summary>
    <DataMember()> Public Overridable Property LA_ID As Nullable(Of Guid)

    <DataMember()> Public Overridable Property Name As String

    <DataMember()> Public Overridable Property Status As String

    <DataMember()> Public Overridable Property InsertStfpID As Guid

    <DataMember()> Public Overridable Property InsertDt As Date

    <DataMember()> Public Overridable Property ModifyStfpID As Guid

    <DataMember()> Public Overridable Property ModifyDt As Date

#End Region

End Class
