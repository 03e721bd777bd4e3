' Holds one StateFI record: an ID, an Integer ReportingFINr, insert audit values, and a current
' and a deleted list of SFIContents children, each a DataMember wrapped in an Overridable
' property.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
<DataContract()> _
Partial Public Class StateFI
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

    ''' <summary>
    ''' ReportingFINr is an Integer that defaults to 0, so an unset value cannot be told apart from
    ''' a real 0.
    ''' </summary>
    Private _ReportingFINr As Integer
    <DataMember()> _
    Public Overridable Property ReportingFINr() As Integer
        Get
            Return _ReportingFINr
        End Get
        Set(ByVal value As Integer)
            _ReportingFINr = value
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
    ''' The list objects start empty, and the setter replaces the whole list. Code that holds a
    ''' reference to the old list keeps changing that old list after a reassignment.
    ''' </summary>
    Private _SFIContentsList As New ServiceList(Of SFIContents)
    <DataMember()> _
    Public Overridable Property SFIContentsList() As ServiceList(Of SFIContents)
        Get
            Return _SFIContentsList
        End Get
        Set(ByVal value As ServiceList(Of SFIContents))
            _SFIContentsList = value
        End Set
    End Property

    Private _SFIContentsDeletedList As New ServiceList(Of SFIContents)
    <DataMember()> _
    Public Overridable Property SFIContentsDeletedList() As ServiceList(Of SFIContents)
        Get
            Return _SFIContentsDeletedList
        End Get
        Set(ByVal value As ServiceList(Of SFIContents))
            _SFIContentsDeletedList = value
        End Set
    End Property

End Class
