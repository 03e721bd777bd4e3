' Serializable pamphlet item holding a name, a description, two Guid values named CateogryID and
' TypeID, and a display order. It has no ID property of its own and inherits its remaining state
' from WICBusinessObject.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization


<DataContract()> _
Public Class PamphletItems
    Inherits WICBusinessObject



    Private _Name As String
    Private _CateogryID As Guid
    Private _TypeID As Guid
    Private _Description As String
    ''' <summary>
    ''' Stored as a Byte, so display order values are limited to 0 through 255.
    ''' </summary>
    Private _DisplaySeqNr As Byte


    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property CateogryID() As Guid
        Get
            Return _CateogryID
        End Get
        Set(value As Guid)
            _CateogryID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property TypeID() As Guid
        Get
            Return _TypeID
        End Get
        Set(value As Guid)
            _TypeID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Description() As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(value As Byte)
            _DisplaySeqNr = value
        End Set
    End Property


End Class
