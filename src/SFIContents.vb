' Serializable link record tying PCon_ID and SFI_ID with an item quantity. It carries only insert
' audit stamps, with no modify stamps.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class SFIContents
    Inherits WICBusinessObject

    <DataMember()> _
    Overridable Property ID() As Guid

    <DataMember()> _
    Overridable Property PCon_ID() As Guid

    <DataMember()> _
    Overridable Property SFI_ID() As Guid

    ''' <summary>
    ''' Short, so the quantity is limited to 16-bit signed values.
    ''' </summary>
    <DataMember()> _
    Overridable Property ItemQt() As Short

    <DataMember()> _
    Overridable Property InsertStfpID() As Guid

    <DataMember()> _
    Overridable Property InsertDt() As Date

End Class
