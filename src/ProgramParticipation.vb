' Moves program type records in both directions between a typed ProgramParticipationDataset and a
' serializable ProgramParticipationDatasetEntity. LoadDatasetIntoCollection builds a fresh entity
' from every ProgramType row. LoadCollectionIntoDataset takes a caller's entity and writes it
' back: it inserts or updates rows for items flagged isNew or isChanged, then deletes rows whose
' IDs are in the deleted list. Both directions go through the shared _entity field, which each
' public method sets before the private helpers read it. Rows and objects are matched only by ID.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
Public Class ProgramParticipationConvertor
    ''' <summary>
    ''' Set by both public methods; the private loaders read and write through it, so they must not
    ''' run before one of those methods has assigned it.
    ''' </summary>
    Private _entity As ProgramParticipationDatasetEntity
    Public Overridable Property Entity() As ProgramParticipationDatasetEntity
        Get
            Return _entity
        End Get
        Set(value As ProgramParticipationDatasetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(thisDataset As Datasets.ProgramParticipationDataset) As ProgramParticipationDatasetEntity
        _entity = New ProgramParticipationDatasetEntity()
        Dim tableProgramType = thisDataset.ProgramType
        LoadProgramType(tableProgramType)
        Return _entity
    End Function
    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As Datasets.ProgramParticipationDataset, entity As ProgramParticipationDatasetEntity)
        ' The caller's entity is used as it is, not copied; its lists are read but not changed.
        _entity = entity
        Dim tableProgramType = thisDataset.ProgramType
        LoadProgramTypeList(tableProgramType)
    End Sub
    Private Sub LoadProgramType(tableProgramType As Datasets.ProgramParticipationDataset.ProgramTypeDataTable)
        ' Each row in the table is copied in row order; an empty table yields an entity whose
        ' lists are empty.
        For Each rowProgramType As Datasets.ProgramParticipationDataset.ProgramTypeRow In tableProgramType.Rows
            Dim newProgramType As New ProgramType

            newProgramType.ID = rowProgramType.ID
            newProgramType.Name = rowProgramType.Name
            ' NutritionIn is the only Nullable property on ProgramType, so it is the only column
            ' tested for null; a null column becomes Nothing.
            If rowProgramType.IsNutritionInNull() Then
                newProgramType.NutritionIn = Nothing
            Else
                newProgramType.NutritionIn = rowProgramType.NutritionIn
            End If
            newProgramType.DisplaySeqNr = rowProgramType.DisplaySeqNr
            newProgramType.Status = rowProgramType.Status
            newProgramType.InsertStfpID = rowProgramType.InsertStfpID
            newProgramType.InsertDt = rowProgramType.InsertDt
            newProgramType.ModifyStfpID = rowProgramType.ModifyStfpID
            newProgramType.ModifyDt = rowProgramType.ModifyDt
            _entity.ProgramTypeList.Add(newProgramType)

        Next
    End Sub
    ''' <summary>
    ''' Copies one ProgramType into a row, overwriting every column; InsertDt and ModifyDt are
    ''' stamped by the rules below rather than always taken from the object.
    ''' </summary>
    Private Sub UpdatetableProgramTypeRow(row As Datasets.ProgramParticipationDataset.ProgramTypeRow, obj As ProgramType)
        row.ID = obj.ID
        row.Name = obj.Name
        ' The reverse of the null test in LoadProgramType: Nothing is written with
        ' SetNutritionInNull, so an unset flag comes back from a round trip as a null column
        ' instead of as False.
        If obj.NutritionIn.HasValue() Then
            row.NutritionIn = obj.NutritionIn.Value
        Else
            row.SetNutritionInNull()
        End If
        row.DisplaySeqNr = obj.DisplaySeqNr
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        ' Example: an item loaded with InsertDt 08:00 and edited so that isChanged is True keeps
        ' 08:00 and gets ModifyDt set to the current UTC time. The same item with isNew True gets
        ' both stamps set to now, from two separate UtcNow calls that may differ slightly.
        If obj.isNew Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
    End Sub
    ''' <summary>
    ''' Removes rows by matching each listed item's ID. An ID with no row is skipped silently, so
    ''' deleting an item twice, or one that was never saved, does nothing.
    ''' </summary>
    Private Sub DeletetableProgramTypeRow(ProgramTypeList As ServiceList(Of ProgramType), tableProgramType As Datasets.ProgramParticipationDataset.ProgramTypeDataTable)
        For Each ProgramTypeElement As ProgramType In If(ProgramTypeList, New ServiceList(Of ProgramType))
            Dim ProgramTypeDelete As Datasets.ProgramParticipationDataset.ProgramTypeRow
            ProgramTypeDelete = tableProgramType.FindByID(ProgramTypeElement.ID)
            If Not ProgramTypeDelete Is Nothing Then
                ' Delete marks the row for removal when the dataset is later saved; a row added
                ' earlier in the same pass is still in the Added state, so it is removed from the
                ' table outright.
                ProgramTypeDelete.Delete()
            End If
        Next
    End Sub
    Private Sub DeletetableProgramTypeRow(rows As Datasets.ProgramParticipationDataset.ProgramTypeRow())
        For Each row As Datasets.ProgramParticipationDataset.ProgramTypeRow In rows
            row.Delete()
        Next
    End Sub


    Private Sub LoadProgramTypeList(tableProgramType As Datasets.ProgramParticipationDataset.ProgramTypeDataTable)

        ' isNew is checked first, so an item with both flags set is handled as new.
        For Each ProgramTypeElement As ProgramType In If(_entity.ProgramTypeList, New ServiceList(Of ProgramType))
            If ProgramTypeElement.isNew Then
                Dim ProgramTypeUpdate As Datasets.ProgramParticipationDataset.ProgramTypeRow
                ' FindByID searches on the table's primary key, so an item flagged new whose ID
                ' already has a row updates that row instead of adding a duplicate key.
                ProgramTypeUpdate = tableProgramType.FindByID(ProgramTypeElement.ID)
                If ProgramTypeUpdate Is Nothing Then
                    ' The row is filled before AddProgramTypeRow so that it enters the table with
                    ' its key and values set; adding it empty would put a null key into the table,
                    ' which a primary key does not allow.
                    ProgramTypeUpdate = CType(tableProgramType.NewRow, Datasets.ProgramParticipationDataset.ProgramTypeRow)
                    UpdatetableProgramTypeRow(ProgramTypeUpdate, ProgramTypeElement)
                    tableProgramType.AddProgramTypeRow(ProgramTypeUpdate)
                Else
                    UpdatetableProgramTypeRow(ProgramTypeUpdate, ProgramTypeElement)
                End If
            ElseIf ProgramTypeElement.isChanged Then
                Dim ProgramTypeUpdate As Datasets.ProgramParticipationDataset.ProgramTypeRow
                ProgramTypeUpdate = tableProgramType.FindByID(ProgramTypeElement.ID)
                ' A changed item whose ID has no row is skipped, not inserted; only items flagged
                ' new can create rows.
                If Not ProgramTypeUpdate Is Nothing Then
                    UpdatetableProgramTypeRow(ProgramTypeUpdate, ProgramTypeElement)
                End If
            End If
        Next

        ' Deletes run after all inserts and updates, so an item present in both lists ends with
        ' its row deleted, and a row added moments earlier disappears entirely.
        DeletetableProgramTypeRow(_entity.ProgramTypeDeletedList, tableProgramType)

    End Sub
End Class
<DataContract()> _
Public Class ProgramParticipationDatasetEntity


#Region "Fields"
    Private _entityException As Exception
    Private _sessionID As Guid

    Private _ProgramTypeList As ServiceList(Of ProgramType)
    Private _ProgramTypeDeletedList As ServiceList(Of ProgramType)
#End Region

#Region "Properties"
    <DataMember()> _
    Public Overridable Property EntityException() As Exception
        Get
            Return _entityException
        End Get
        Set(value As Exception)
            _entityException = value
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
    Public Overridable Property ProgramTypeList() As ServiceList(Of ProgramType)
        Get
            Return _ProgramTypeList
        End Get
        Set(value As ServiceList(Of ProgramType))
            _ProgramTypeList = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ProgramTypeDeletedList() As ServiceList(Of ProgramType)
        Get
            Return _ProgramTypeDeletedList
        End Get
        Set(value As ServiceList(Of ProgramType))
            _ProgramTypeDeletedList = value
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The lists start empty only for entities built locally. Deserialization skips this
    ''' constructor, so a missing list arrives as Nothing, and the For Each loops of the
    ''' write-back treat it as empty.
    ''' </summary>
    Sub New()
        MyBase.New()

        _ProgramTypeList = New ServiceList(Of ProgramType)
        _ProgramTypeDeletedList = New ServiceList(Of ProgramType)
    End Sub

#End Region
End Class


<DataContract()> _
Public Class ProgramType
    Inherits WICBusinessObject

#Region "Fields"
    Private _ID As Guid
    Private _Name As String
    ''' <summary>
    ''' Nullable(Of Boolean), so the flag has three states, True, False and Nothing; Nothing maps to
    ''' a null NutritionIn column.
    ''' </summary>
    Private _NutritionIn As Nullable(Of Boolean)
    Private _DisplaySeqNr As Byte
    Private _Status As String
    Private _InsertStfpID As Guid
    ''' <summary>
    ''' DateTime is the same type as the Date used in the converter; the write-back sets the two
    ''' stamps from Date.UtcNow for new or changed items.
    ''' </summary>
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
#End Region

#Region "Properties"

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property


    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property NutritionIn() As Nullable(Of Boolean)
        Get
            Return _NutritionIn
        End Get
        Set(value As Nullable(Of Boolean))
            _NutritionIn = value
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

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As DateTime)
            _InsertDt = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As DateTime)
            _ModifyDt = value
        End Set
    End Property

#End Region


End Class
