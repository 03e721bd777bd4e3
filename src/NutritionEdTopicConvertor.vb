' Copies nutrition education topics between the typed NutritionEdTopicsDataset and a
' NutritionEdTopicsDatasetEntity, in both directions. LoadDatasetIntoCollection builds a fresh
' entity and turns each NutritionEducationTopic row into an object. LoadCollectionIntoDataset
' walks the entity's list, adding or updating rows by ID, then deletes the rows named in the
' deleted list. Both directions go through the shared _entity field, so one instance holds one
' entity at a time and calls on it must not overlap.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Base

Public Class NutritionEdTopicConvertor

    ''' <summary>
    ''' Set at the start of both public methods and read by the private ones, which take no entity
    ''' parameter.
    ''' </summary>
    Private _entity As NutritionEdTopicsDatasetEntity

#Region "Private Methods"

    Private Sub LoadNutritionEducationTopic(ByVal tableNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicDataTable)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow In tableNutritionEducationTopic.Rows

            Dim obj As New NutritionEducationTopic

            obj.ID = row.ID
            obj.Name = row.Name
            ' Nullable flag columns are tested with the Is...Null methods before reading, because
            ' a typed row property throws on DBNull. A null column becomes an object value whose
            ' HasValue is False.
            If row.IsInfantInNull = True Then
                obj.InfantIn = Nothing
            Else
                obj.InfantIn = row.InfantIn
            End If
            If row.IsChildInNull = True Then
                obj.ChildIn = Nothing
            Else
                obj.ChildIn = row.ChildIn
            End If
            If row.IsPregnantInNull = True Then
                obj.PregnantIn = Nothing
            Else
                obj.PregnantIn = row.PregnantIn
            End If
            If row.IsBreastfeedingInNull = True Then
                obj.BreastfeedingIn = Nothing
            Else
                obj.BreastfeedingIn = row.BreastfeedingIn
            End If
            If row.IsNotBreastfeedingInNull = True Then
                obj.NotBreastfeedingIn = Nothing
            Else
                obj.NotBreastfeedingIn = row.NotBreastfeedingIn
            End If
            ' These columns are read without a null check, so each row must hold values for them
            ' or the typed getter throws.
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.Status = row.Status
            obj.InsertStfpID = row.InsertStfpID
            obj.InsertDt = row.InsertDt
            obj.ModifyStfpID = row.ModifyStfpID
            obj.ModifyDt = row.ModifyDt

            _entity.NutritionEducationTopicList.Add(obj)
        Next

    End Sub

    ''' <summary>
    ''' Copies every property onto the row and maps HasValue False to the column's Set...Null call.
    ''' InsertDt is stamped with UtcNow for new objects and otherwise kept; ModifyDt is stamped for
    ''' new or changed objects. For example, a new topic gets InsertDt and ModifyDt from two
    ''' separate UtcNow reads, so the two values can differ by a few ticks.
    ''' </summary>
    Private Sub UpdatetableNutritionEducationTopicRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow, ByVal obj As NutritionEducationTopic)

        row.ID = obj.ID
        row.Name = obj.Name
        If obj.InfantIn.HasValue = True Then
            row.InfantIn = obj.InfantIn.Value
        Else
            row.SetInfantInNull()
        End If
        If obj.ChildIn.HasValue = True Then
            row.ChildIn = obj.ChildIn.Value
        Else
            row.SetChildInNull()
        End If
        If obj.PregnantIn.HasValue = True Then
            row.PregnantIn = obj.PregnantIn.Value
        Else
            row.SetPregnantInNull()
        End If
        If obj.BreastfeedingIn.HasValue = True Then
            row.BreastfeedingIn = obj.BreastfeedingIn.Value
        Else
            row.SetBreastfeedingInNull()
        End If
        If obj.NotBreastfeedingIn.HasValue = True Then
            row.NotBreastfeedingIn = obj.NotBreastfeedingIn.Value
        Else
            row.SetNotBreastfeedingInNull()
        End If
        row.DisplaySeqNr = obj.DisplaySeqNr
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then
            row.InsertDt = System.DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = System.DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If


    End Sub

    ''' <summary>
    ''' Looks up each deleted object by ID and skips IDs that have no row in the table.
    ''' DataRow.Delete removes an added row outright and marks any other row Deleted, leaving the
    ''' actual removal to whatever saves the dataset.
    ''' </summary>
    Private Sub DeletetableNutritionEducationTopicRow(ByVal NutritionEducationTopicList As ServiceList(Of NutritionEducationTopic), ByVal tableNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicDataTable)
        For Each obj As NutritionEducationTopic In If(NutritionEducationTopicList, New ServiceList(Of NutritionEducationTopic))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow = tableNutritionEducationTopic.FindByID(obj.ID)
            If row IsNot Nothing Then row.Delete()
        Next
    End Sub

    Private Sub DeletetableNutritionEducationTopicRow(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow In rows
            row.Delete()
        Next
    End Sub

    Private Sub LoadNutritionEducationTopicList(ByVal tableNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicDataTable)
        For Each obj As NutritionEducationTopic In If(_entity.NutritionEducationTopicList, New ServiceList(Of NutritionEducationTopic))
            ' Select Case True takes the first case that holds, so an object flagged both new and
            ' changed is handled as new. Objects with neither flag leave their rows untouched.
            Select Case True
                Case obj.isNew
                    ' A new object whose ID is already in the table updates that row instead of
                    ' adding a second row with the same key.
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow = tableNutritionEducationTopic.FindByID(obj.ID)
                    If row Is Nothing Then
                        row = tableNutritionEducationTopic.NewRow
                        UpdatetableNutritionEducationTopicRow(row, obj)
                        tableNutritionEducationTopic.AddNutritionEducationTopicRow(row)
                    Else
                        UpdatetableNutritionEducationTopicRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicRow = tableNutritionEducationTopic.FindByID(obj.ID)
                    ' A changed object whose row is not in the table is skipped, so the dataset
                    ' must already hold those rows for the edits to apply.
                    If row IsNot Nothing Then UpdatetableNutritionEducationTopicRow(row, obj)
            End Select
        Next
        ' Deletions run after the adds and updates, so an object that is in both lists ends up
        ' deleted.
        DeletetableNutritionEducationTopicRow(_entity.NutritionEducationTopicDeletedList, tableNutritionEducationTopic)
    End Sub

#End Region

#Region "Public Methods"

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset) As NutritionEdTopicsDatasetEntity
        ' Creates a new entity on each call, so results returned by earlier calls are not altered.
        ' SessionID and EntityException stay at their defaults, and an empty table yields an empty
        ' list.
        _entity = New NutritionEdTopicsDatasetEntity

        Dim tableNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicDataTable = thisDataset.NutritionEducationTopic
        LoadNutritionEducationTopic(tableNutritionEducationTopic)

        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset, ByVal entity As NutritionEdTopicsDatasetEntity)
        ' Uses the caller's entity as is, without copying it. The table is not cleared and
        ' AcceptChanges is not called, so the row states are left for the caller to save.
        _entity = entity

        Dim tableNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEdTopicsDataset.NutritionEducationTopicDataTable = thisDataset.NutritionEducationTopic
        LoadNutritionEducationTopicList(tableNutritionEducationTopic)

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Returns whichever entity the last public call loaded or applied.
    ''' </summary>
    Public Overridable Property Entity() As NutritionEdTopicsDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As NutritionEdTopicsDatasetEntity)
            _entity = value
        End Set
    End Property


#End Region

End Class
