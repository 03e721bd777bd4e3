Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Carries pamphlets and topics together. Each has a list of current items and a list of items
''' to delete.
''' </summary>
<DataContract()> _
Public Class NETopicPamphletsDatasetEntity

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"
    'we need this property for the methods in the Interface IServiceStatus

    <DataMember()> Public Overridable Property Disconnected As Boolean

    'we need this property for the methods in the Interface IServiceStatus
    <DataMember()> Public Overridable Property SessionID As Guid

    'nu topic pamphlet
    <DataMember()> Public Overridable Property NETopicPamphletList As New ServiceList(Of NETopicPamphlet)

    ''' <summary>
    ''' All four lists start empty, so a side with no changes can be sent as it is.
    ''' </summary>
    <DataMember()> Public Overridable Property NETopicPamphletDeletedList As New ServiceList(Of NETopicPamphlet)

    'ne topic nutrition education topic
    <DataMember()> Public Overridable Property NETopicNutritionEducationTopicList As New ServiceList(Of NETopicNutritionEducationTopic)

    ''' <summary>
    ''' Nothing here stops one item from being in both a list and its deleted list.
    ''' </summary>
    <DataMember()> Public Overridable Property NETopicNutritionEducationTopicDeletedList As New ServiceList(Of NETopicNutritionEducationTopic)

#End Region

End Class
