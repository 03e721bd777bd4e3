' Holds one serializable SRx contents row: its own ID, the SRx_ID and SFI_ID Guids it links, the
' FISeqNr position, insert audit values, and a pair of StateFI lists. Every property is an
' Overridable wrapper over a private field, marked as a DataMember.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class SRxContents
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

    Private _SRx_ID As Guid
    <DataMember()> _
    Public Overridable Property SRx_ID() As Guid
        Get
            Return _SRx_ID
        End Get
        Set(ByVal value As Guid)
            _SRx_ID = value
        End Set
    End Property

    Private _SFI_ID As Guid
    <DataMember()> _
    Public Overridable Property SFI_ID() As Guid
        Get
            Return _SFI_ID
        End Get
        Set(ByVal value As Guid)
            _SFI_ID = value
        End Set
    End Property

    ''' <summary>
    ''' FISeqNr is a Byte, so it holds only 0 to 255; converting a value such as 256 into it raises
    ''' an OverflowException rather than wrapping around.
    ''' </summary>
    Private _FISeqNr As Byte
    <DataMember()> _
    Public Overridable Property FISeqNr() As Byte
        Get
            Return _FISeqNr
        End Get
        Set(ByVal value As Byte)
            _FISeqNr = value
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

    ''' <summary>
    ''' The field starts as an empty ServiceList, but the setter stores whatever it is given,
    ''' including Nothing, so code that replaces the list must not assume it stays non-null.
    ''' </summary>
    Private _StateFIList As New ServiceList(Of StateFI)
    <DataMember()> _
    Public Overridable Property StateFIList() As ServiceList(Of StateFI)
        Get
            Return _StateFIList
        End Get
        Set(ByVal value As ServiceList(Of StateFI))
            _StateFIList = value
        End Set
    End Property

    ''' <summary>
    ''' A second StateFI list, serialized alongside StateFIList; the class never moves items between
    ''' the two, so keeping them consistent is up to the caller.
    ''' </summary>
    Private _StateFIDeletedList As New ServiceList(Of StateFI)
    <DataMember()> _
    Public Overridable Property StateFIDeletedList() As ServiceList(Of StateFI)
        Get
            Return _StateFIDeletedList
        End Get
        Set(ByVal value As ServiceList(Of StateFI))
            _StateFIDeletedList = value
        End Set
    End Property

End Class
