' A serializable record that links an LA_ID to an FMGS_ID and holds optional starting and ending
' coupon numbers.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class LAFMDetail
    Inherits WICBusinessObject

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Properties"

    <DataMember()> Public Overridable Property LA_ID As Guid

    <DataMember()> Public Overridable Property FMGS_ID As Guid

    ''' <summary>
    ''' Both coupon numbers are nullable, so either one can be absent without the other.
    ''' </summary>
    <DataMember()> Public Overridable Property StartingCouponNr As Nullable(Of Integer)

    <DataMember()> Public Overridable Property EndingCouponNr As Nullable(Of Integer)

#End Region

End Class
