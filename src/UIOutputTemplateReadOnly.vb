' Represents one output template as a data-contract object derived from WICBusinessObject, holding
' only a name and a listing code, each copied unchanged from a table row by
' UIOutputTemplateReadOnlyConvertor.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<System.Runtime.Serialization.DataContractAttribute()> _
Public Class UIOutputTemplateReadOnly

    Inherits WICBusinessObject
#Region " Public Properties "
    Private _Name As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal value As String)
            Me._Name = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; no code here checks its format or length.
    ''' </summary>
    Private _CSListingCd As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property CSListingCd() As String
        Get
            Return Me._CSListingCd
        End Get
        Set(ByVal value As String)
            Me._CSListingCd = value
        End Set
    End Property

#End Region
End Class
