Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

''' <summary>
''' Save payload. Rows to add or update travel in InterviewStarterList, and rows to remove
''' travel in InterviewStarterDeletedList.
''' </summary>
<DataContract()> _
Public Class InterviewStartersDatasetEntity

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"
    'we need this property for the methods in the Interface IServiceStatus
    <DataMember()> Public Overridable Property EntityException As Exception

    'we need this property for the methods in the Interface IServiceStatus
    <DataMember()> Public Overridable Property SessionID As Guid

    <DataMember()> Public Overridable Property InterviewStarterList As New ServiceList(Of InterviewStarter)

    ''' <summary>
    ''' Only each item's ID is used on delete. IDs with no row in the table are skipped.
    ''' </summary>
    <DataMember()> Public Overridable Property InterviewStarterDeletedList As New ServiceList(Of InterviewStarter)


#End Region

End Class
