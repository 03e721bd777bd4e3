Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationTopicsDataset
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Reads the topics dataset into read-only objects. Each topic holds its pamphlets and
''' subtopics, each subtopic holds its counseling points, and pamphlet items form a separate
''' flat list.
''' </summary>
Public Class NutritionEducationTopicConvertor

    '***** Entity Property
    Private _entity As NutritionEducationTopicsDatasetEntity
    Public Overridable Property Entity() As NutritionEducationTopicsDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As NutritionEducationTopicsDatasetEntity)
            _entity = value
        End Set
    End Property

    '***** Conversion Function that Loads all Data from the DataSet into
    '***** populated Collections within a new DatasetEntity
    '----------------------------------------------------------------------------------
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As NutritionEducationTopicsDataset) As NutritionEducationTopicsDatasetEntity

        ' create new entity
        _entity = New NutritionEducationTopicsDatasetEntity
        ' A new entity is built on every call, so earlier results on this instance are
        ' replaced.
        Dim tblNutritionEducationTopicReadOnly As NutritionEducationTopicsDataset.NutritionEducationTopicReadOnlyDataTable = thisDataset.NutritionEducationTopicReadOnly

        ' load all collections
        ''''''''''''''''''''''''''''''''''''
        LoadNutritionEducationTopicReadOnly(tblNutritionEducationTopicReadOnly)
        ''''''''''''''''''''''''''''''''''''

        Dim tblPamphletItemsReadOnly As NutritionEducationTopicsDataset.PamphletItemsReadOnlyDataTable = thisDataset.PamphletItemsReadOnly
        ''''''''''''''''''''''''''''''''''''
        LoadPamphletItemsReadOnly(tblPamphletItemsReadOnly)
        ''''''''''''''''''''''''''''''''''''

        ' return filled entity
        Return _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As NutritionEducationTopicsDataset, ByVal entity As NutritionEducationTopicsDatasetEntity)

        ' set entity
        _entity = entity

    End Sub

    ' bind the list to the Dataset
    Private Sub LoadNutritionEducationTopicReadOnly(ByVal tableNutritionEducationTopicReadOnly As NutritionEducationTopicsDataset.NutritionEducationTopicReadOnlyDataTable)

        ' for each datarow, create an entity BO
        For Each thisrow As NutritionEducationTopicsDataset.NutritionEducationTopicReadOnlyRow In tableNutritionEducationTopicReadOnly.Rows

            ' for each datarow, create an entity BO and store in the list
            Dim obj As New NutritionEducationTopicReadOnly
            obj.ID = thisrow.ID
            obj.Name = thisrow.Name
            ' Only ChildIn is null-checked. InfantIn, PregnantIn, BreastfeedingIn and
            ' NotBreastfeedingIn are read directly, so the typed row raises
            ' StrongTypingException if any of them is DBNull.
            obj.InfantIn = thisrow.InfantIn
            ' A null ChildIn becomes a Nullable with no value, unlike LA_ID, which is mapped
            ' to Guid.Empty.
            If thisrow.IsChildInNull Then
                obj.ChildIn = New Nullable(Of Boolean)
            Else
                obj.ChildIn = New Nullable(Of Boolean)(thisrow.ChildIn)
            End If
            obj.PregnantIn = thisrow.PregnantIn
            obj.BreastfeedingIn = thisrow.BreastfeedingIn
            obj.NotBreastfeedingIn = thisrow.NotBreastfeedingIn
            obj.DisplaySeqNr = thisrow.DisplaySeqNr
            obj.Status = thisrow.Status

            ' add list to child collection property
            LoadNutritionEducationPamphletReadOnly(thisrow.GetNutritionEducationPamphletReadOnlyRows, obj.NutritionEducationPamphletReadOnlyList)
            ' Children come only through the typed relation accessors. A pamphlet or subtopic
            ' row whose topic is not in the topic table is never loaded.
            LoadNutritionEducationSubTopicReadOnly(thisrow.GetNutritionEducationSubTopicReadOnlyRows, obj.NutritionEducationSubTopicReadOnlyList)

            ' add new BO to top level list
            _entity.NutritionEducationTopicReadOnlyList.Add(obj)

        Next

    End Sub

    ' bind the list to the Dataset
    Private Sub LoadNutritionEducationPamphletReadOnly(ByVal rows() As NutritionEducationTopicsDataset.NutritionEducationPamphletReadOnlyRow, ByVal NutritionEducationPamphletReadOnlyList As ServiceList(Of NutritionEducationPamphletReadOnly))

        ' for each datarow, create an entity BO and store in the list
        Dim row As NutritionEducationTopicsDataset.NutritionEducationPamphletReadOnlyRow
        For Each row In rows

            Dim obj As New NutritionEducationPamphletReadOnly
            obj.ID = row.ID
            obj.NETop_ID = row.NETop_ID
            ' A null LA_ID is carried as Guid.Empty, matching how class titles treat the same
            ' column.
            If row.IsLA_IDNull Then
                obj.LA_ID = New Nullable(Of Guid)(System.Guid.Empty)
            Else
                obj.LA_ID = New Nullable(Of Guid)(row.LA_ID)
            End If
            obj.Name = row.Name
            obj.Status = row.Status

            ' add new BO to top level list
            NutritionEducationPamphletReadOnlyList.Add(obj)

        Next

    End Sub

    ' bind the list to the Dataset
    Private Sub LoadNutritionEducationSubTopicReadOnly(ByVal rows() As NutritionEducationTopicsDataset.NutritionEducationSubTopicReadOnlyRow, ByVal NutritionEducationSubTopicReadOnlyList As ServiceList(Of NutritionEducationSubTopicReadOnly))

        ' for each datarow, create an entity BO and store in the list
        Dim row As NutritionEducationTopicsDataset.NutritionEducationSubTopicReadOnlyRow
        For Each row In rows

            Dim obj As New NutritionEducationSubTopicReadOnly
            obj.ID = row.ID
            obj.NETop_ID = row.NETop_ID
            obj.Name = row.Name
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.Status = row.Status

            ' add list to child collection property
            LoadNutritionEducationCounselingPointReadOnly(row.GetNutritionEducationCounselingPointReadOnlyRows, obj.NutritionEducationCounselingPointReadOnlyList)

            ' add new BO to top level list
            NutritionEducationSubTopicReadOnlyList.Add(obj)

        Next

    End Sub

    ' bind the list to the Dataset
    Private Sub LoadNutritionEducationCounselingPointReadOnly(ByVal rows() As NutritionEducationTopicsDataset.NutritionEducationCounselingPointReadOnlyRow, ByVal NutritionEducationCounselingPointReadOnlyList As ServiceList(Of NutritionEducationCounselingPointReadOnly))

        ' for each datarow, create an entity BO and store in the list
        Dim row As NutritionEducationTopicsDataset.NutritionEducationCounselingPointReadOnlyRow
        For Each row In rows

            Dim obj As New NutritionEducationCounselingPointReadOnly
            obj.ID = row.ID
            obj.NESubTop_ID = row.NESubTop_ID
            obj.Name = row.Name
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.Status = row.Status

            ' add new BO to top level list
            NutritionEducationCounselingPointReadOnlyList.Add(obj)

        Next

    End Sub

    ' bind the list to the Dataset
    Private Sub LoadPamphletItemsReadOnly(ByVal tablePamphletItemsReadOnly As NutritionEducationTopicsDataset.PamphletItemsReadOnlyDataTable)

        Dim thisRow As NutritionEducationTopicsDataset.PamphletItemsReadOnlyRow
        ' Each item in Rows is cast to the typed row. Its columns are then copied with no null
        ' checks, so a DBNull in any of them raises on read.
        For Each thisRow In tablePamphletItemsReadOnly.Rows

            Dim obj As New PamphletItemsReadOnly

            obj.CategoryID = thisRow.CategoryID
            obj.Name = thisRow.Name
            obj.TypeID = thisRow.TypeID
            obj.DisplaySeqNr = thisRow.DisplaySeqNr
            obj.Description = thisRow.Description

            _entity.PamphletItemsReadOnlyList.Add(obj)

        Next

    End Sub

End Class
