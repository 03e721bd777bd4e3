' A serializable record with an ID that ties an optional FI_ID and an optional MRx_ID to an
' optional GroupID, plus a sequence number and insert audit fields.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class MFIGrouping
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property ID As Guid

    ''' <summary>
    ''' FI_ID, MRx_ID and GroupID are all nullable Guids, and each can be absent on its own.
    ''' </summary>
    <DataMember()> Public Overridable Property FI_ID As Nullable(Of Guid)

    <DataMember()> Public Overridable Property MRx_ID As Nullable(Of Guid)

    <DataMember()> Public Overridable Property GroupID As Nullable(Of Guid)

    ''' <summary>
    ''' Nullable Byte, so its value is absent or from 0 to 255.
    ''' </summary>
    <DataMember()> Public Overridable Property SequenceNR As Nullable(Of Byte)

    <DataMember()> Public Overridable Property InsertStfpID As Guid

    <DataMember()> Public Overridable Property InsertDt As Date

#End Region

End Class
