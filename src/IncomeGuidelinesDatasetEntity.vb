' Serializable container exchanged with IncomeGuidelineConvertor. IncomeGuidelineList holds
' current records, whose own isNew and isChanged flags decide whether rows are added or updated.
' IncomeGuidelineDeletedList holds records whose matching rows the convertor deletes.
' Disconnected, SessionID and ServiceMessages are carried as data members alongside.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Data
Imports System.Runtime.Serialization

<DataContract()>   
Public Class IncomeGuidelinesDatasetEntity


    #Region "Private Variables"

    'Standard Dataset Entity Private variables
    Private _disconnected As Boolean
    Private _sessionID As System.Guid

    ''' <summary>
    ''' A new instance starts with empty lists from these initializers. DataContractSerializer skips
    ''' initializers when deserializing, so a list absent from a message arrives as Nothing; the
    ''' convertor reads a Nothing list as empty.
    ''' </summary>
    Private _ServiceMessages As ServiceList(Of String) = New ServiceList(Of String)
    Private _IncomeGuidelineList As ServiceList(Of IncomeGuideline) = New ServiceList(Of IncomeGuideline)()
    ''' <summary>
    ''' Only IDs matter here: the convertor deletes the row with each ID, and an object also left in
    ''' IncomeGuidelineList still loses its row, because deletions run last.
    ''' </summary>
    Private _IncomeGuidelineDeletedList As ServiceList(Of IncomeGuideline) = New ServiceList(Of IncomeGuideline)()

    #End Region


    #Region "Standard Properties"

    'Standard Dataset Entity Properties
    <DataMember()>
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal value As Boolean)
            _disconnected = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As System.Guid)
            _sessionID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property ServiceMessages() As ServiceList(Of String)
        Get
            Return _ServiceMessages
        End Get
        Set(ByVal value As ServiceList(Of String))
            _ServiceMessages = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property IncomeGuidelineList() As ServiceList(Of IncomeGuideline)
        Get
            Return _IncomeGuidelineList
        End Get
        Set(ByVal value As ServiceList(Of IncomeGuideline))
            _IncomeGuidelineList = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property IncomeGuidelineDeletedList() As ServiceList(Of IncomeGuideline)
        Get
            Return _IncomeGuidelineDeletedList
        End Get
        Set(ByVal value As ServiceList(Of IncomeGuideline))
            _IncomeGuidelineDeletedList = value
        End Set
    End Property

    #End Region


End Class
