' Carries one interview starter record over the service contract; InterviewStarterConvertor copies
' dataset rows into it and back, and it finds each row by ID.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

<DataContract()> _
Public Class InterviewStarter
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property ID As Guid

    <DataMember()> Public Overridable Property PartTypeCd As String

    <DataMember()> Public Overridable Property SectionCd As String

    ''' <summary>
    ''' When saved, empty text is written as a null column, and a null column loads back as Nothing.
    ''' </summary>
    <DataMember()> Public Overridable Property StarterText As String

    <DataMember()> Public Overridable Property InsertStfpID As Guid

    <DataMember()> Public Overridable Property InsertDt As Date

    <DataMember()> Public Overridable Property ModifyStfpID As Guid

    ''' <summary>
    ''' On save this is set to the current UTC time if the object is new or changed.
    ''' </summary>
    <DataMember()> Public Overridable Property ModifyDt As Date

#End Region

End Class
