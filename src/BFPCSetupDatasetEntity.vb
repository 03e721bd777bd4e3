' Data contract that carries a set of peer counselors between the converter and its callers, along
' with session and message fields. The converter writes BFPeerCounselorList by its isNew and
' isChanged flags, and deletes rows for BFPeerCounselorDeletedList. Both lists start empty, but
' their setters accept Nothing, which the converter treats as an empty list.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Public Class BFPCSetupDatasetEntity


    Private _Disconnected As Boolean
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _Disconnected
        End Get
        Set(ByVal value As Boolean)
            _Disconnected = value
        End Set
    End Property

    Private _SessionID As Guid
    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _SessionID
        End Get
        Set(ByVal value As Guid)
            _SessionID = value
        End Set
    End Property

    Private _ServiceMessages As New ServiceList(Of String)
    <DataMember()> _
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal value As ServiceList(Of String))
            _ServiceMessages = Value
        End Set
    End Property

    Private _thisBFPeerCounselorList As New ServiceList(Of BFPeerCounselor)

    <DataMember()> _
    Public Overridable Property BFPeerCounselorList() As ServiceList(Of BFPeerCounselor)
        Get
            Return _thisBFPeerCounselorList
        End Get
        Set(ByVal value As ServiceList(Of BFPeerCounselor))
            _thisBFPeerCounselorList = value
        End Set
    End Property

    ''' <summary>
    ''' Rows are matched by ID only, so the objects here need only a correct ID; they are deleted
    ''' after the live list has been written.
    ''' </summary>
    Private _thisBFPeerCounselorDeletedList As New ServiceList(Of BFPeerCounselor)

    <DataMember()> _
    Public Overridable Property BFPeerCounselorDeletedList() As ServiceList(Of BFPeerCounselor)
        Get
            Return _thisBFPeerCounselorDeletedList
        End Get
        Set(ByVal value As ServiceList(Of BFPeerCounselor))
            _thisBFPeerCounselorDeletedList = value
        End Set
    End Property
End Class
