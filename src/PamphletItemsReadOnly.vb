' Carries one pamphlet item's category, type, name, description and display order as a
' serializable data contract with no behavior of its own. Each value is a plain field behind an
' overridable property, and every property has a public setter, so the class does not itself stop
' writes.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
<DataContract()> _
Public Class PamphletItemsReadOnly
    Inherits WICBusinessObject

#Region "Fields"
    Private _categoryID As Guid
    Private _name As String
    Private _typeID As Guid
    ''' <summary>
    ''' Short, so display order values range from -32768 to 32767; the class does no ordering or
    ''' range checking itself.
    ''' </summary>
    Private _displaySeqNr As Short
    Private _description As String
#End Region

#Region "Properties"

    <DataMember()> _
    Public Overridable Property CategoryID() As System.Guid
        Get
            Return _categoryID
        End Get
        Set(ByVal value As System.Guid)
            _categoryID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property TypeID() As Guid
        Get
            Return _typeID
        End Get
        Set(ByVal value As Guid)
            _typeID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Short
        Get
            Return _displaySeqNr
        End Get
        Set(ByVal value As Short)
            _displaySeqNr = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property
#End Region
End Class
