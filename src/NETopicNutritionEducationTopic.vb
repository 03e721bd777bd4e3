' A serializable topic record with an ID, a name, status text and a display order.
' NETopicPamphletsDatasetEntity holds a current list and a deleted list of these.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class NETopicNutritionEducationTopic
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property ID As Guid

    <DataMember()> Public Overridable Property Name As String

    <DataMember()> Public Overridable Property Status As String

    ''' <summary>
    ''' Byte, so display order runs from 0 to 255.
    ''' </summary>
    <DataMember()> Public Overridable Property DisplaySeqNr As Byte

#End Region

End Class
