' Serializable holder that pairs a BFPC_ID with a count; the two values are independent fields
' behind overridable, serialized properties.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

<DataContract()> _
Public Class ParticipantCount
    Inherits WICBusinessObject

#Region "Fields"
    Private _BFPC_ID As Guid
    ''' <summary>
    ''' Nullable, so an absent count stays Nothing instead of reading as 0; check HasValue before
    ''' using Value.
    ''' </summary>
    Private _ParticipantCountMember As Nullable(Of Int32)
#End Region

#Region "Properties"

    <DataMember()>
    Public Overridable Property BFPC_ID() As Guid
        Get
            Return _BFPC_ID
        End Get
        Set(value As Guid)
            _BFPC_ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property ParticipantCountMember() As Nullable(Of Int32)
        Get
            Return _ParticipantCountMember
        End Get
        Set(value As Nullable(Of Int32))
            _ParticipantCountMember = value
        End Set
    End Property
#End Region

End Class
