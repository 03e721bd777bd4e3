' A serializable item with a name, category and type IDs, a description and a display order.
' Unlike the sibling records, it has no ID property.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class NETopicPamphletItems
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property Name As String

    ''' <summary>
    ''' The serialized member name comes from the property name as spelled, so renaming this changes
    ''' the contract.
    ''' </summary>
    <DataMember()> Public Overridable Property CateogryID As Guid

    <DataMember()> Public Overridable Property TypeID As Guid

    <DataMember()> Public Overridable Property Description As String

    <DataMember()> Public Overridable Property DisplaySeqNr As Byte

#End Region

End Class
