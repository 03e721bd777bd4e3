' Carries vendor peer-group factors as one data-contract object: the current VendorPGFactors
' items, a separate list of items to remove, a Disconnected flag and a session Guid.
' VendorPGFactorConvertor fills VendorPGFactorsList on load and, on save, writes new or changed
' items from it and deletes rows for items in VendorPGFactorsDeletedList.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract> _
Public Class VendorPeerGroupDatasetEntity

#Region " Public Properties "

    Private _disconnected As Boolean
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(value As Boolean)
            _disconnected = value
        End Set
    End Property

    Private _sessionID As System.Guid
    <DataMember()> _
    Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(value As System.Guid)
            _sessionID = value
        End Set
    End Property

    ''' <summary>
    ''' Field initializers do not run when a data contract serializer creates the object, so after
    ''' deserialization either list can be Nothing; the convertor treats Nothing as an empty list.
    ''' </summary>
    Private _VendorPGFactorsList As New ServiceList(Of VendorPGFactors)
    <DataMember()> _
    Public Overridable Property VendorPGFactorsList() As ServiceList(Of VendorPGFactors)
        Get
            Return _VendorPGFactorsList
        End Get
        Set(ByVal value As ServiceList(Of VendorPGFactors))
            _VendorPGFactorsList = value
        End Set
    End Property

    Private _VendorPGFactorsDeletedList As New ServiceList(Of VendorPGFactors)
    <DataMember()> _
    Public Overridable Property VendorPGFactorsDeletedList() As ServiceList(Of VendorPGFactors)
        Get
            Return _VendorPGFactorsDeletedList
        End Get
        Set(ByVal value As ServiceList(Of VendorPGFactors))
            _VendorPGFactorsDeletedList = value
        End Set
    End Property

#End Region

End Class
