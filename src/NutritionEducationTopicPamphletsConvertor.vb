' Converts pamphlet and topic rows between a typed NETopicPamphletsDataset and a
' NETopicPamphletsDatasetEntity that holds lists of business objects. LoadDatasetIntoCollection
' builds a fresh entity by copying every row of both tables. LoadCollectionIntoDataset goes the
' other way: it inserts new objects, updates changed ones, and deletes rows named in the entity's
' deleted lists. Both directions share the _entity field, which each public method sets first and
' the private helpers then read. Pamphlet rows get audit dates stamped in UTC here; topic rows
' carry no dates.
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.SystemAdministration.Datasets.NETopicPamphletsDataset
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class NutritionEducationTopicPamphletsConvertor


    ''' <summary>
    ''' Working entity read by every private helper. Both public methods overwrite it, so after a
    ''' call it holds whichever entity that call last used.
    ''' </summary>
    Private _entity As NETopicPamphletsDatasetEntity = Nothing
    Public Overridable Property Entity() As NETopicPamphletsDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As NETopicPamphletsDatasetEntity)
            _entity = value
        End Set
    End Property

    '''' <summary>
    '''' Load Dataset into entity
    '''' </summary>
    '''' <param name="thisdataset"></param>
    '''' <returns></returns>
    '''' <remarks></remarks>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As NETopicPamphletsDataset) As NETopicPamphletsDatasetEntity

        ' A new entity is made on each call, so repeated loads never append to the lists of an
        ' earlier result.
        _entity = New NETopicPamphletsDatasetEntity()
        ' The two loaders only read the dataset and add objects to the entity's lists, in table
        ' row order.
        LoadNETopicPamphlet(thisDataset.NETopicPamphlet)
        LoadNETopicNutritionEducationTopic(thisDataset.NETopicNutritionEducationTopic)

        Return _entity
    End Function

    '''' <summary>
    '''' Update Dataset with collection
    '''' </summary>
    '''' <param name="thisDataset"></param>
    '''' <remarks></remarks>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As NETopicPamphletsDataset, ByVal entity As NETopicPamphletsDatasetEntity)
        ' Adopts the caller's entity so that the list helpers below read its live lists and
        ' deleted lists; the same object is then returned by Entity.
        _entity = entity

        ' Load dataset
        LoadNETopicPamphletList(thisDataset.NETopicPamphlet)
        ' Pamphlets are written before topics. Each helper finishes its own inserts, updates and
        ' deletions before the next table is touched.
        LoadNETopicNutritionEducationTopicList(thisDataset.NETopicNutritionEducationTopic)


    End Sub

    Private Sub LoadNETopicPamphlet(ByVal tableNETopicPamphlet As NETopicPamphletDataTable)
        For Each rowNETopicPamphlet As NETopicPamphletRow In tableNETopicPamphlet.Rows
            Dim NETopicPamphlet As New NETopicPamphlet()
            NETopicPamphlet.ID = rowNETopicPamphlet.ID
            NETopicPamphlet.NETop_ID = rowNETopicPamphlet.NETop_ID
            ' A null LA_ID column becomes Guid.Empty here. UpdatetableNETopicPamphletRow turns
            ' Guid.Empty back into a null column, so a null survives a load and save round trip.
            If rowNETopicPamphlet.IsLA_IDNull Then
                NETopicPamphlet.LA_ID = Guid.Empty
            Else
                NETopicPamphlet.LA_ID = rowNETopicPamphlet.LA_ID
            End If
            NETopicPamphlet.Name = rowNETopicPamphlet.Name
            NETopicPamphlet.Status = rowNETopicPamphlet.Status
            NETopicPamphlet.InsertStfpID = rowNETopicPamphlet.InsertStfpID
            NETopicPamphlet.InsertDt = rowNETopicPamphlet.InsertDt
            NETopicPamphlet.ModifyStfpID = rowNETopicPamphlet.ModifyStfpID
            NETopicPamphlet.ModifyDt = rowNETopicPamphlet.ModifyDt
            _entity.NETopicPamphletList.Add(NETopicPamphlet)
        Next
    End Sub

    ''' <summary>
    ''' Copies every field of obj onto row and sets the audit dates from the object's flags. A new
    ''' object gets InsertDt and ModifyDt set to now. A changed object gets only ModifyDt. An
    ''' untouched object keeps both dates it already held.
    ''' </summary>
    Private Sub UpdatetableNETopicPamphletRow(ByVal row As NETopicPamphletRow, ByVal obj As NETopicPamphlet)
        row.ID = obj.ID
        row.NETop_ID = obj.NETop_ID
        ' Both Nothing and Guid.Empty are written as a null column rather than as a GUID value.
        If obj.LA_ID IsNot Nothing Then
            If Not obj.LA_ID.Equals(Guid.Empty) Then
                row.LA_ID = obj.LA_ID
            Else
                row.SetLA_IDNull()
            End If
        Else
            row.SetLA_IDNull()
        End If
        row.Name = obj.Name
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        ' Example: for a new object, whatever InsertDt it held is replaced by the current UTC
        ' time. An existing object writes back the InsertDt read from the dataset.
        If obj.isNew Then
            row.InsertDt = DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' Or evaluates both flags and is true if either is set. The two UtcNow reads are separate,
        ' so on a new row InsertDt and ModifyDt can differ slightly.
        If (obj.isChanged Or obj.isNew) Then
            row.ModifyDt = DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row for each object in the deleted list, found by primary-key lookup. IDs with
    ''' no row are skipped, and a Nothing list deletes nothing.
    ''' </summary>
    Private Sub DeletetableNETopicPamphletRow(ByVal NETopicPamphletList As ServiceList(Of NETopicPamphlet), ByVal tableNETopicPamphlet As NETopicPamphletDataTable)
        For Each obj As NETopicPamphlet In If(NETopicPamphletList, New ServiceList(Of NETopicPamphlet))
            Dim row As NETopicPamphletRow = tableNETopicPamphlet.FindByID(obj.ID)
            If row IsNot Nothing Then
                ' On a row added since the last AcceptChanges, Delete removes it from the table
                ' outright. On an existing row it only marks the row Deleted.
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every row passed in, with no lookup. Nothing in this class calls this
    ''' overload.
    ''' </summary>
    Private Sub DeletetableNETopicPamphletRow(ByVal rows() As NETopicPamphletRow)
        Dim row As NETopicPamphletRow
        For Each row In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Load table NETopicPamphlet with list
    ''' </summary>
    ''' <param name="tableNETopicPamphlet"></param>
    ''' <remarks></remarks>
    Private Sub LoadNETopicPamphletList(ByVal tableNETopicPamphlet As NETopicPamphletDataTable)
        ' Check if anythere there should be delete from dataset
        For Each obj As NETopicPamphlet In If(_entity.NETopicPamphletList, New ServiceList(Of NETopicPamphlet))

            ' Select Case True runs only the first case whose flag is true, so an object that is
            ' both new and changed takes the isNew branch. An object with neither flag leaves its
            ' row untouched.
            Select Case True
                Case obj.isNew
                    Dim row As NETopicPamphletRow = tableNETopicPamphlet.FindByID(obj.ID)
                    ' If a new object's ID already has a row, that row is updated instead of
                    ' adding a second row with the same key.
                    If (row Is Nothing) Then
                        row = tableNETopicPamphlet.NewRow()
                        UpdatetableNETopicPamphletRow(row, obj)
                        tableNETopicPamphlet.AddNETopicPamphletRow(row)
                    Else
                        UpdatetableNETopicPamphletRow(row, obj)
                    End If

                Case obj.isChanged
                    Dim row As NETopicPamphletRow = tableNETopicPamphlet.FindByID(obj.ID)
                    ' A changed object whose row is missing is skipped, not inserted.
                    If (row IsNot Nothing) Then
                        UpdatetableNETopicPamphletRow(row, obj)
                    End If

            End Select
            tableNETopicPamphlet.FindByID(obj.ID)
        Next
        ' Deletions run after all inserts and updates. An ID that appears in both the live list
        ' and the deleted list therefore ends up with its row deleted.
        DeletetableNETopicPamphletRow(_entity.NETopicPamphletDeletedList, tableNETopicPamphlet)
    End Sub


    ''' <summary>
    ''' Copies each topic row into a new object in table order. Unlike pamphlets, no null column is
    ''' mapped and no audit fields are read.
    ''' </summary>
    Private Sub LoadNETopicNutritionEducationTopic(ByVal tableNETopicNutritionEducationTopic As NETopicNutritionEducationTopicDataTable)
        For Each rowNETopicNutritionEducationTopic As NETopicNutritionEducationTopicRow In tableNETopicNutritionEducationTopic.Rows
            Dim NETopicNutritionEducationTopic As New NETopicNutritionEducationTopic()
            NETopicNutritionEducationTopic.ID = rowNETopicNutritionEducationTopic.ID
            NETopicNutritionEducationTopic.Name = rowNETopicNutritionEducationTopic.Name
            NETopicNutritionEducationTopic.Status = rowNETopicNutritionEducationTopic.Status
            NETopicNutritionEducationTopic.DisplaySeqNr = rowNETopicNutritionEducationTopic.DisplaySeqNr
            _entity.NETopicNutritionEducationTopicList.Add(NETopicNutritionEducationTopic)
        Next
    End Sub

    ''' <summary>
    ''' Only these four fields are written and no dates are stamped, so a new topic object and a
    ''' changed one produce identical row content.
    ''' </summary>
    Private Sub UpdatetableNETopicNutritionEducationTopicRow(ByVal row As NETopicNutritionEducationTopicRow, ByVal obj As NETopicNutritionEducationTopic)
        row.ID = obj.ID
        row.Name = obj.Name
        row.Status = obj.Status
        row.DisplaySeqNr = obj.DisplaySeqNr
    End Sub

    ''' <summary>
    ''' Works the same way as the pamphlet version: missing IDs are skipped and a Nothing list is
    ''' treated as empty.
    ''' </summary>
    Private Sub DeletetableNETopicNutritionEducationTopicRow(ByVal NETopicNutritionEducationTopicList As ServiceList(Of NETopicNutritionEducationTopic), ByVal tableNETopicNutritionEducationTopic As NETopicNutritionEducationTopicDataTable)
        For Each obj As NETopicNutritionEducationTopic In If(NETopicNutritionEducationTopicList, New ServiceList(Of NETopicNutritionEducationTopic))
            Dim row As NETopicNutritionEducationTopicRow = tableNETopicNutritionEducationTopic.FindByID(obj.ID)
            If row IsNot Nothing Then
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes each row in the array directly, with no ID lookup. A Nothing element would throw
    ''' when Delete is called on it.
    ''' </summary>
    Private Sub DeletetableNETopicNutritionEducationTopicRow(ByVal rows() As NETopicNutritionEducationTopicRow)
        Dim row As NETopicNutritionEducationTopicRow
        For Each row In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Load table NETopicNutritionEducationTopic with list
    ''' </summary>
    ''' <param name="tableNETopicNutritionEducationTopic"></param>
    ''' <remarks></remarks>
    Private Sub LoadNETopicNutritionEducationTopicList(ByVal tableNETopicNutritionEducationTopic As NETopicNutritionEducationTopicDataTable)
        ' Check if anythere there should be delete from dataset
        For Each obj As NETopicNutritionEducationTopic In If(_entity.NETopicNutritionEducationTopicList, New ServiceList(Of NETopicNutritionEducationTopic))

            ' Follows the same rules as the pamphlet loop. isNew wins over isChanged, an existing
            ' row is updated rather than duplicated, and a changed object without a row is
            ' ignored.
            Select Case True
                Case obj.isNew
                    Dim row As NETopicNutritionEducationTopicRow = tableNETopicNutritionEducationTopic.FindByID(obj.ID)
                    If (row Is Nothing) Then
                        row = tableNETopicNutritionEducationTopic.NewRow()
                        UpdatetableNETopicNutritionEducationTopicRow(row, obj)
                        tableNETopicNutritionEducationTopic.AddNETopicNutritionEducationTopicRow(row)
                    Else
                        UpdatetableNETopicNutritionEducationTopicRow(row, obj)
                    End If

                Case obj.isChanged
                    Dim row As NETopicNutritionEducationTopicRow = tableNETopicNutritionEducationTopic.FindByID(obj.ID)
                    If (row IsNot Nothing) Then
                        UpdatetableNETopicNutritionEducationTopicRow(row, obj)
                    End If

            End Select
            tableNETopicNutritionEducationTopic.FindByID(obj.ID)
        Next
        ' Topic deletions are applied last, after the loop, so a deleted topic stays deleted even
        ' if it also appears in the live list.
        DeletetableNETopicNutritionEducationTopicRow(_entity.NETopicNutritionEducationTopicDeletedList, tableNETopicNutritionEducationTopic)
    End Sub



End Class
