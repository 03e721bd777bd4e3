Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Merge request passed between client and service, with FromId, ToId and the per-table
''' changes.
''' </summary>
<DataContract()> _
Public Class MergeUtilityEntity

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"
    'we need this property for the methods in the Interface IServiceStatus

    <DataMember()> Public Overridable Property Disconnected As Boolean

    'we need this property for the methods in the Interface IServiceStatus
    <DataMember()> Public Overridable Property SessionID As Guid

    ''' <summary>
    ''' ServiceMessages and MergeUtilityDataChangeList start as empty lists, so callers can add
    ''' to them without creating them.
    ''' </summary>
    <DataMember()> Public Overridable Property ServiceMessages As New ServiceList(Of String)

    'to id
    <DataMember()> Public Overridable Property ToId As Guid

    'from id
    <DataMember()> Public Overridable Property FromId As Guid

    'list of data changes
    <DataMember()> Public Overridable Property MergeUtilityDataChangeList As New ServiceList(Of MergeUtilityDataChange)

#End Region

End Class
