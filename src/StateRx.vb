' Groups SRxContents under one StateRx record with its ID and insert audit values. SRxContents in
' turn carries StateFI lists, which carry SFIContents lists, so serializing a StateRx takes the
' whole nested graph with it.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class StateRx
    Inherits WICBusinessObject

    Private _ID As Guid
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Private _InsertStfpID As Guid
    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' InsertDt is a Date with no offset, unlike the DateTimeOffset fields on the prompt classes.
    ''' </summary>
    Private _InsertDt As Date
    <DataMember()> _
    Public Overridable Property InsertDt() As Date
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As Date)
            _InsertDt = value
        End Set
    End Property

    Private _SRxContentsList As New ServiceList(Of SRxContents)
    <DataMember()> _
    Public Overridable Property SRxContentsList() As ServiceList(Of SRxContents)
        Get
            Return _SRxContentsList
        End Get
        Set(ByVal value As ServiceList(Of SRxContents))
            _SRxContentsList = value
        End Set
    End Property

    ''' <summary>
    ''' Holds SRxContents separately from SRxContentsList; the setters do not check whether an item
    ''' appears in both.
    ''' </summary>
    Private _SRxContentsDeletedList As New ServiceList(Of SRxContents)
    <DataMember()> _
    Public Overridable Property SRxContentsDeletedList() As ServiceList(Of SRxContents)
        Get
            Return _SRxContentsDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SRxContents))
            _SRxContentsDeletedList = value
        End Set
    End Property

End Class
