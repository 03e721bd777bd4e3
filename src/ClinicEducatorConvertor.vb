' Moves clinic educator data in both directions between a typed ClinicEducator table and a
' ClinicEducatorDatasetEntity. Loading reads every row into a new ClinicEducator object; saving
' walks the entity's list, inserting rows for new objects and updating rows for changed ones
' through UpdatetableClinicEducatorRow, then marks rows named in the deleted list for deletion.
' Both directions work through the _entity field, which each public method sets before calling its
' private helper.
Option Strict On
Option Explicit On
Option Compare Binary

Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets


Public Class ClinicEducatorConvertor

    #Region "Entity Batch Property"

    Private _entity As ClinicEducatorDatasetEntity

    Public Overridable Property Entity() As ClinicEducatorDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal Value As ClinicEducatorDatasetEntity)
             _entity = Value
        End Set
    End Property

    #End Region

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As ClinicEducatorDataset) As ClinicEducatorDatasetEntity
        ' A fresh entity per load, so its deleted list always starts empty here.
        _entity = New ClinicEducatorDatasetEntity
        Dim tableClinicEducator As ClinicEducatorDataset.ClinicEducatorDataTable = thisDataset.ClinicEducator
        LoadClinicEducator(tableClinicEducator)

        LoadDatasetIntoCollection = _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As ClinicEducatorDataset, ByVal entity As ClinicEducatorDatasetEntity)
        ' Rows for objects that are neither new nor changed are left untouched, and deletions run
        ' after inserts and updates, so an object present in both lists ends with its row deleted.
        _entity = entity

        Dim tableClinicEducator As ClinicEducatorDataset.ClinicEducatorDataTable = thisDataset.ClinicEducator
        LoadClinicEducatorList(tableClinicEducator)
    End Sub

    Private Sub LoadClinicEducator(ByVal tableClinicEducator As ClinicEducatorDataset.ClinicEducatorDataTable)
        For Each row As ClinicEducatorDataset.ClinicEducatorRow In tableClinicEducator.Rows
            Dim obj As New ClinicEducator()
            obj.ID = row.ID
            obj.Cln_ID = row.Cln_ID
            ' Only Name is checked for DBNull; every other column is read through its typed
            ' accessor, which would throw on a null.
            If (row.IsNameNull) Then
                obj.Name = Nothing
            Else
                obj.Name = row.Name
            End If
            obj.Status = row.Status
            obj.InsertStfpID = row.InsertStfpID
            obj.InsertDt = row.InsertDt
            obj.ModifyStfpID = row.ModifyStfpID
            obj.ModifyDt = row.ModifyDt

            _entity.ClinicEducatorList.Add(obj)
        Next

    End Sub

    Private Sub UpdatetableClinicEducatorRow(ByVal row As ClinicEducatorDataset.ClinicEducatorRow, obj As ClinicEducator)
        row.ID = obj.ID
        row.Cln_ID = obj.Cln_ID
        ' Both Nothing and an empty string store DB null, so a name of "" is read back as Nothing
        ' on the next load.
        If Not String.IsNullOrEmpty(obj.Name) Then
            row.Name = obj.Name
        Else
            row.SetNameNull()
        End If
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID

        ' New objects take the save time as their insert date, overriding any InsertDt they carry;
        ' existing objects keep theirs.
        If Not obj.isNew Then
            row.InsertDt = obj.InsertDt
        Else
            row.InsertDt = Date.UtcNow
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' Or evaluates both flags and either one stamps the modify date; a new object therefore
        ' gets InsertDt and ModifyDt from two separate UtcNow reads, which can differ slightly.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    Private Sub DeletetableClinicEducatorRow(ClinicEducatorList As ServiceList(Of ClinicEducator), ByVal tableClinicEducator As ClinicEducatorDataset.ClinicEducatorDataTable)
        ' A Nothing list, as after deserializing a message that lacked it, is treated as empty.
        For Each obj As ClinicEducator In If(ClinicEducatorList, New ServiceList(Of ClinicEducator))

            Dim row As ClinicEducatorDataset.ClinicEducatorRow

            row = tableClinicEducator.FindByID(obj.ID)

            ' IDs with no matching row are skipped. Delete removes a row added in this session
            ' outright; any other row is marked Deleted and stays in the table until changes are
            ' accepted.
            If row IsNot Nothing Then
                row.Delete()
            End If
        Next
    End Sub

    Private Sub DeletetableClinicEducatorRow(ByVal rows() As ClinicEducatorDataset.ClinicEducatorRow)


        For Each row As ClinicEducatorDataset.ClinicEducatorRow In rows
            row.Delete()
        Next
    End Sub

    Private Sub LoadClinicEducatorList(ByVal tableClinicEducator As ClinicEducatorDataset.ClinicEducatorDataTable)
        For Each obj As ClinicEducator In If(_entity.ClinicEducatorList, New ServiceList(Of ClinicEducator))
            ' A new object whose ID already has a row updates that row rather than adding a
            ' second row with the same key.
            If obj.isNew Then
                Dim row As ClinicEducatorDataset.ClinicEducatorRow
                row = tableClinicEducator.FindByID(obj.ID)
                If row Is Nothing Then
                    row = CType(tableClinicEducator.NewRow, ClinicEducatorDataset.ClinicEducatorRow)
                    UpdatetableClinicEducatorRow(row, obj)
                    tableClinicEducator.AddClinicEducatorRow(row)
                Else
                    UpdatetableClinicEducatorRow(row, obj)
                End If
            ElseIf obj.isChanged Then
                Dim row As ClinicEducatorDataset.ClinicEducatorRow
                row = tableClinicEducator.FindByID(obj.ID)
                If row IsNot Nothing Then UpdatetableClinicEducatorRow(row, obj)
            End If

            tableClinicEducator.FindByID(obj.ID)
        Next

        DeletetableClinicEducatorRow(_entity.ClinicEducatorDeletedList, tableClinicEducator)

    End Sub

End Class
