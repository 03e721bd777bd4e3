' Describes one data change for the merge utility: a table name, a target ID, the affected record
' IDs and SET clause text. MergeUtilityEntity carries a list of these.
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class MergeUtilityDataChange

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property TableName As String

    <DataMember()> Public Overridable Property ChangeToId As Guid

    ''' <summary>
    ''' Unlike the lists on the entity classes, this list is not initialised, so it starts as
    ''' Nothing.
    ''' </summary>
    <DataMember()> Public Overridable Property RecordId As List(Of Guid)

    <DataMember()> Public Overridable Property SetClause As String

#End Region

End Class
