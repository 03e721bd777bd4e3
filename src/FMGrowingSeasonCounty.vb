' Carries a county number with two Guid keys and insert stamps as a data-contract object,
' inheriting shared behaviour from WICBusinessObject.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

''' <summary>
''' DataContractSerializer serializes only the members marked DataMember.
''' </summary>
<DataContract()> _
Public Class FMGrowingSeasonCounty
    Inherits WICBusinessObject

    <DataMember()> _
    Public Overridable Property ID As System.Guid

    <DataMember()> _
    Public Overridable Property FMGS_ID As System.Guid

    <DataMember()> _
    Public Overridable Property CountyNr As Integer

    <DataMember()> _
    Public Overridable Property InsertStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property Insertdt As Date
End Class
