' Serializable container that carries participant risk codes and their deleted counterparts
' between the dataset and RiskConvertor.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class RiskDatasetEntity

    ''' <summary>
    ''' Not read by RiskConvertor.
    ''' </summary>
    <DataMember()> _
    Overridable Property Disconnected() As Boolean

    <DataMember()> _
    Overridable Property SessionID() As Guid

    <DataMember()> _
    Overridable Property ParticipantRiskCodeList() As New ServiceList(Of ParticipantRiskCode)

    ''' <summary>
    ''' RiskConvertor deletes the rows for these IDs after applying ParticipantRiskCodeList.
    ''' </summary>
    <DataMember()> _
    Overridable Property ParticipantRiskCodeDeletedList() As New ServiceList(Of ParticipantRiskCode)

End Class
