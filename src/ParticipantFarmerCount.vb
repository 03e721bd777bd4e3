' Turns the rows of a typed participant farmer count table into serializable
' ParticipantFarmerCount objects gathered in a ParticipantFarmerCountDataSetEntity.
' ParticipantFarmerCountConvertor.LoadDatasetIntoCollection creates a fresh entity and stores it
' in the shared _entity field. It then hands the table to LoadParticipantFarmerCount, which copies
' each row into a new object and appends it to the entity's list. The entity also carries a
' deleted-items list, a session ID and a disconnected flag, which the shown converter does not
' fill.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

<DataContract()> _
Public Class ParticipantFarmerCount
    Inherits WICBusinessObject

#Region "Fields"
    Private _ParticipantTypeCd As String
    ''' <summary>
    ''' County_Loc_Num and PartCount are nullable, so a null database column can be carried as
    ''' Nothing rather than as a made-up 0.
    ''' </summary>
    Private _County_Loc_Num As Nullable(Of Int32)
    Private _Cln_ID As Guid
    Private _LA_ID As Guid
    Private _PartCount As Nullable(Of Int32)
#End Region

#Region "Properties"

    <DataMember()>
    Public Overridable Property ParticipantTypeCd() As String
        Get
            Return _ParticipantTypeCd
        End Get
        Set(value As String)
            _ParticipantTypeCd = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property County_Loc_Num() As Nullable(Of Int32)
        Get
            Return _County_Loc_Num
        End Get
        Set(value As Nullable(Of Int32))
            _County_Loc_Num = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property Cln_ID() As Guid
        Get
            Return _Cln_ID
        End Get
        Set(value As Guid)
            _Cln_ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property LA_ID() As Guid
        Get
            Return _LA_ID
        End Get
        Set(value As Guid)
            _LA_ID = value
        End Set
    End Property

    <DataMember()>
    Public Overridable Property PartCount() As Nullable(Of Int32)
        Get
            Return _PartCount
        End Get
        Set(value As Nullable(Of Int32))
            _PartCount = value
        End Set
    End Property
#End Region


End Class
Public Class ParticipantFarmerCountConvertor
    ''' <summary>
    ''' Shared between the public methods and LoadParticipantFarmerCount: the loader appends to
    ''' whatever entity this field holds, so the field must be set before the loader runs.
    ''' </summary>
    Private _entity As ParticipantFarmerCountDataSetEntity
    Public Overridable Property Entity() As ParticipantFarmerCountDataSetEntity
        Get
            Return _entity
        End Get
        Set(value As ParticipantFarmerCountDataSetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(thisDataset As Datasets.ParticipantFarmerCountDataSet) As ParticipantFarmerCountDataSetEntity
        ' A new entity on every call, so an entity returned earlier is never appended to again;
        ' two loads give two separate results.
        _entity = New ParticipantFarmerCountDataSetEntity()
        Dim tableParticipantFarmerCount = thisDataset.ParticipantFarmerCount
        LoadParticipantFarmerCount(tableParticipantFarmerCount)
        Return _entity
    End Function
    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As Datasets.ParticipantFarmerCountDataSet, entity As ParticipantFarmerCountDataSetEntity)
        _entity = entity

    End Sub
    Private Sub LoadParticipantFarmerCount(tableParticipantFarmerCount As Datasets.ParticipantFarmerCountDataSet.ParticipantFarmerCountDataTable)
        ' Rows are copied in the table's row order; an empty table leaves the new entity's list
        ' empty rather than Nothing.
        For Each rowParticipantFarmerCount As Datasets.ParticipantFarmerCountDataSet.ParticipantFarmerCountRow In tableParticipantFarmerCount.Rows
            Dim newParticipantFarmerCount As New ParticipantFarmerCount

            ' A typed row throws when a null column is read through its property, so each nullable
            ' column is tested with its Is...Null method first. A null type code becomes
            ' String.Empty rather than Nothing, so callers cannot tell it apart from a stored
            ' empty string.
            If rowParticipantFarmerCount.IsParticipantTypeCdNull() Then
                newParticipantFarmerCount.ParticipantTypeCd = String.Empty
            Else
                newParticipantFarmerCount.ParticipantTypeCd = rowParticipantFarmerCount.ParticipantTypeCd
            End If
            If rowParticipantFarmerCount.IsCounty_Loc_NumNull() Then
                newParticipantFarmerCount.County_Loc_Num = Nothing
            Else
                ' Wrapping the value keeps it distinct from a missing one: a stored 0 arrives as 0
                ' with HasValue True, while a null column arrives as Nothing.
                newParticipantFarmerCount.County_Loc_Num = New System.Nullable(Of Int32)(rowParticipantFarmerCount.County_Loc_Num)
            End If
            newParticipantFarmerCount.Cln_ID = rowParticipantFarmerCount.Cln_ID
            newParticipantFarmerCount.LA_ID = rowParticipantFarmerCount.LA_ID
            If rowParticipantFarmerCount.IsPartCountNull() Then
                newParticipantFarmerCount.PartCount = Nothing
            Else
                newParticipantFarmerCount.PartCount = New System.Nullable(Of Int32)(rowParticipantFarmerCount.PartCount)
            End If
            ' Goes into the entity created by LoadDatasetIntoCollection; nothing here writes to
            ' the deleted list.
            _entity.ParticipantFarmerCountList.Add(newParticipantFarmerCount)

        Next
    End Sub


End Class
''' <summary>
''' Not derived from WICBusinessObject, so MyBase.New in its constructor runs only Object's
''' constructor; the class just bundles the counts with session data.
''' </summary>
<DataContract()> _
Public Class ParticipantFarmerCountDataSetEntity

#Region "Fields"
    Private _disconnected As Boolean
    Private _sessionID As Guid
    Private _ParticipantFarmerCountList As ServiceList(Of ParticipantFarmerCount)
    Private _ParticipantFarmerCountDeletedList As ServiceList(Of ParticipantFarmerCount)
#End Region

#Region "Properties"
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(value As Boolean)
            _disconnected = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(value As Guid)
            _sessionID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ParticipantFarmerCountList() As ServiceList(Of ParticipantFarmerCount)
        Get
            Return _ParticipantFarmerCountList
        End Get
        Set(value As ServiceList(Of ParticipantFarmerCount))
            _ParticipantFarmerCountList = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ParticipantFarmerCountDeletedList() As ServiceList(Of ParticipantFarmerCount)
        Get
            Return _ParticipantFarmerCountDeletedList
        End Get
        Set(value As ServiceList(Of ParticipantFarmerCount))
            _ParticipantFarmerCountDeletedList = value
        End Set
    End Property

#End Region

#Region "Constructor"
    Sub New()
        MyBase.New()

        ' Both lists exist on a locally built entity, so LoadParticipantFarmerCount can call Add
        ' straight away. An instance produced by DataContractSerializer skips this constructor, so
        ' a list absent from the message stays Nothing.
        _ParticipantFarmerCountList = New ServiceList(Of ParticipantFarmerCount)
        _ParticipantFarmerCountDeletedList = New ServiceList(Of ParticipantFarmerCount)
    End Sub

#End Region
End Class
