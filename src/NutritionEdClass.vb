' A serializable nutrition education class record with an ID, an optional LA_ID, a name, status
' text, a display order, and insert and modify audit fields.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class NutritionEdClass
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property ID As Guid

    ''' <summary>
    ''' Nullable, so a class does not need an LA_ID.
    ''' </summary>
    <DataMember()> Public Overridable Property LA_ID As Nullable(Of Guid)

    <DataMember()> Public Overridable Property Name As String

    ''' <summary>
    ''' Short here, while the topic records use Byte, so the value can range from -32768 to 32767.
    ''' </summary>
    <DataMember()> Public Overridable Property DisplaySeqNr As Short

    <DataMember()> Public Overridable Property Status As String

    <DataMember()> Public Overridable Property InsertStfpID As Guid

    <DataMember()> Public Overridable Property InsertDt As Date

    <DataMember()> Public Overridable Property ModifyStfpID As Guid

    <DataMember()> Public Overridable Property ModifyDt As Date

#End Region

End Class
