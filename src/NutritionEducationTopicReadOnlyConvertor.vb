' Turns a NutritionEducationTopicsDataset into a NutritionEducationTopicsDatasetEntity for
' reading. Each topic row becomes a NutritionEducationTopicReadOnly whose pamphlet and subtopic
' lists are filled from that row's child rows. Each subtopic in turn gets its own counseling
' points, so the entity holds a tree three levels deep. Pamphlet items are copied into a separate
' flat list with no link to topics. The reverse method only stores the entity and writes nothing
' to the dataset.
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationTopicsDataset
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class NutritionEducationTopicReadOnlyConvertor


    ''' <summary>
    ''' Target of the load helpers. Each public method sets it before anything reads it.
    ''' </summary>
    Private _entity As NutritionEducationTopicsDatasetEntity = Nothing
    Public Overridable Property Entity() As NutritionEducationTopicsDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As NutritionEducationTopicsDatasetEntity)
            _entity = value
        End Set
    End Property

    '''' <summary>
    '''' Load Dataset into entity
    '''' </summary>
    '''' <param name="thisdataset"></param>
    '''' <returns></returns>
    '''' <remarks></remarks>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As NutritionEducationTopicsDataset) As NutritionEducationTopicsDatasetEntity

        ' A fresh entity is made on each call, so repeated loads do not append to earlier results.
        _entity = New NutritionEducationTopicsDatasetEntity()

        ' Topics and their nested children are loaded before the flat pamphlet-item list. The two
        ' loads read different tables and fill different lists.
        LoadNutritionEducationTopicReadOnly(thisDataset.NutritionEducationTopicReadOnly)
        LoadPamphletItemsReadOnly(thisDataset.PamphletItemsReadOnly)

        Return _entity
    End Function

    '''' <summary>
    '''' Update Dataset with collection
    '''' </summary>
    '''' <param name="thisDataset"></param>
    '''' <remarks></remarks>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As NutritionEducationTopicsDataset, ByVal entity As NutritionEducationTopicsDatasetEntity)
        ' Only adopts the entity. No table is written, so the dataset is returned to the caller
        ' unchanged.
        _entity = entity

        ' No code for DataSetType of Report found


    End Sub



    Private Sub LoadNutritionEducationTopicReadOnly(ByVal tableNutritionEducationTopicReadOnly As NutritionEducationTopicReadOnlyDataTable)
        For Each rowNutritionEducationTopicReadOnly As NutritionEducationTopicReadOnlyRow In tableNutritionEducationTopicReadOnly.Rows
            Dim NutritionEducationTopicReadOnly As New NutritionEducationTopicReadOnly()
            NutritionEducationTopicReadOnly.ID = rowNutritionEducationTopicReadOnly.ID
            NutritionEducationTopicReadOnly.Name = rowNutritionEducationTopicReadOnly.Name
            NutritionEducationTopicReadOnly.InfantIn = rowNutritionEducationTopicReadOnly.InfantIn
            ' A null ChildIn becomes Nothing, keeping unknown distinct from False. The other flag
            ' columns are read directly, and a typed-dataset getter throws if such a column holds
            ' DBNull.
            If rowNutritionEducationTopicReadOnly.IsChildInNull Then
                NutritionEducationTopicReadOnly.ChildIn = Nothing
            Else
                NutritionEducationTopicReadOnly.ChildIn = rowNutritionEducationTopicReadOnly.ChildIn
            End If
            NutritionEducationTopicReadOnly.PregnantIn = rowNutritionEducationTopicReadOnly.PregnantIn
            NutritionEducationTopicReadOnly.BreastfeedingIn = rowNutritionEducationTopicReadOnly.BreastfeedingIn
            NutritionEducationTopicReadOnly.NotBreastfeedingIn = rowNutritionEducationTopicReadOnly.NotBreastfeedingIn
            NutritionEducationTopicReadOnly.DisplaySeqNr = rowNutritionEducationTopicReadOnly.DisplaySeqNr
            NutritionEducationTopicReadOnly.Status = rowNutritionEducationTopicReadOnly.Status
            ' Child rows come from the dataset relation for this topic row. They are appended to
            ' lists the topic object already owns, which is why those lists must exist as empty
            ' lists beforehand.
            LoadNutritionEducationPamphletReadOnly(rowNutritionEducationTopicReadOnly.GetNutritionEducationPamphletReadOnlyRows, NutritionEducationTopicReadOnly.NutritionEducationPamphletReadOnlyList)
            LoadNutritionEducationSubTopicReadOnly(rowNutritionEducationTopicReadOnly.GetNutritionEducationSubTopicReadOnlyRows, NutritionEducationTopicReadOnly.NutritionEducationSubTopicReadOnlyList)
            _entity.NutritionEducationTopicReadOnlyList.Add(NutritionEducationTopicReadOnly)
        Next
    End Sub

    Private Sub LoadNutritionEducationPamphletReadOnly(ByVal rows() As NutritionEducationPamphletReadOnlyRow, ByVal NutritionEducationPamphletReadOnlyList As ServiceList(Of NutritionEducationPamphletReadOnly))
        For Each row As NutritionEducationPamphletReadOnlyRow In rows
            Dim obj As New NutritionEducationPamphletReadOnly()
            obj.ID = row.ID
            obj.NETop_ID = row.NETop_ID
            ' As with the editable pamphlets, a null LA_ID is represented as Guid.Empty.
            If row.IsLA_IDNull Then
                obj.LA_ID = Guid.Empty
            Else
                obj.LA_ID = row.LA_ID
            End If
            obj.Name = row.Name
            obj.Status = row.Status
            NutritionEducationPamphletReadOnlyList.Add(obj)
        Next
    End Sub

    Private Sub LoadNutritionEducationSubTopicReadOnly(ByVal rows() As NutritionEducationSubTopicReadOnlyRow, ByVal NutritionEducationSubTopicReadOnlyList As ServiceList(Of NutritionEducationSubTopicReadOnly))
        For Each row As NutritionEducationSubTopicReadOnlyRow In rows
            Dim obj As New NutritionEducationSubTopicReadOnly()
            obj.ID = row.ID
            obj.NETop_ID = row.NETop_ID
            obj.Name = row.Name
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.Status = row.Status
            ' Goes one level deeper: the counseling points under this subtopic are gathered from
            ' its own child rows before the subtopic is added to its list.
            LoadNutritionEducationCounselingPointReadOnly(row.GetNutritionEducationCounselingPointReadOnlyRows, obj.NutritionEducationCounselingPointReadOnlyList)
            NutritionEducationSubTopicReadOnlyList.Add(obj)
        Next
    End Sub

    Private Sub LoadNutritionEducationCounselingPointReadOnly(ByVal rows() As NutritionEducationCounselingPointReadOnlyRow, ByVal NutritionEducationCounselingPointReadOnlyList As ServiceList(Of NutritionEducationCounselingPointReadOnly))
        For Each row As NutritionEducationCounselingPointReadOnlyRow In rows
            Dim obj As New NutritionEducationCounselingPointReadOnly()
            obj.ID = row.ID
            obj.NESubTop_ID = row.NESubTop_ID
            obj.Name = row.Name
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.Status = row.Status
            NutritionEducationCounselingPointReadOnlyList.Add(obj)
        Next
    End Sub
    ''' <summary>
    ''' Pamphlet items are copied flat, one object per row in table order. Nothing here attaches
    ''' them to a topic object.
    ''' </summary>
    Private Sub LoadPamphletItemsReadOnly(ByVal tablePamphletItemsReadOnly As PamphletItemsReadOnlyDataTable)
        For Each rowPamphletItemsReadOnly As PamphletItemsReadOnlyRow In tablePamphletItemsReadOnly.Rows
            Dim PamphletItemsReadOnly As New PamphletItemsReadOnly()
            PamphletItemsReadOnly.CategoryID = rowPamphletItemsReadOnly.CategoryID
            PamphletItemsReadOnly.Name = rowPamphletItemsReadOnly.Name
            PamphletItemsReadOnly.TypeID = rowPamphletItemsReadOnly.TypeID
            PamphletItemsReadOnly.DisplaySeqNr = rowPamphletItemsReadOnly.DisplaySeqNr
            PamphletItemsReadOnly.Description = rowPamphletItemsReadOnly.Description
            _entity.PamphletItemsReadOnlyList.Add(PamphletItemsReadOnly)
        Next
    End Sub

End Class
