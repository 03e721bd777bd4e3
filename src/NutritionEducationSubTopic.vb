' Converts between a typed ADO.NET dataset and a three-level object graph in which topic objects
' hold sub-topic objects and sub-topic objects hold counseling-point objects, linked in the
' dataset through each row's child-row accessor. LoadDatasetIntoCollection walks the topic table
' from the top down and builds a fresh NutritionEducationSubTopicDatasetEntity.
' LoadCollectionIntoDataset works the other way: it writes added and changed objects into rows,
' recurses into an object's children once that object's row exists, and then deletes the rows
' named in the deleted lists, children before parents. Both directions overwrite the convertor's
' _entity field, so two conversions running at once on one instance would share it. The entity
' class and the read-only class are data contracts whose DataMember properties carry these lists
' across serialization.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization

#Region " NutritionEducationSubTopicConvertor "
'------------------------------------------------------------------------------
' <summary>
'   NutritionEducationSubTopicConvertor.
'   This class embodies business rules for the NutritionEducationSubTopicConvertor object.
' </summary>
' <remarks>
' </remarks>
'------------------------------------------------------------------------------
Public Class NutritionEducationSubTopicConvertor

#Region " NutritionEducationSubTopicConvertor Declarations "
    'attributes property
    Private _entity As NutritionEducationSubTopicDatasetEntity

#End Region

#Region " NutritionEducationSubTopicConvertor Properties "
    '------------------------------------------------------------------------------
    '    property to access/modify items in the object entity
    '------------------------------------------------------------------------------
    Public Overridable Property Entity() As NutritionEducationSubTopicDatasetEntity
        Get
            ' Returns what the last LoadDatasetIntoCollection built or what the last
            ' LoadCollectionIntoDataset was given. It is Nothing until one of them runs or the
            ' setter is used.
            Return _entity
        End Get
        Set(ByVal Value As NutritionEducationSubTopicDatasetEntity)
            ' A value set here does not reach the next conversion, because both public methods
            ' assign _entity before they read it.
            _entity = Value
        End Set
    End Property

#End Region

#Region " NutritionEducationSubTopicConvertor Base Public Methods "
    '------------------------------------------------------------------------------
    '    method for Converting Dataset into object Entity
    '------------------------------------------------------------------------------
    Public Overridable Function LoadDatasetIntoCollection( _
                    ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset _
                    ) As NutritionEducationSubTopicDatasetEntity

        ' A fresh entity is created on every call, so rows are never appended to a list left over
        ' from an earlier call. The top-level lists start empty from the entity's field
        ' initializers.
        _entity = New NutritionEducationSubTopicDatasetEntity

        With thisDataset
            Dim tableSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicDataTable
            tableSubTopicNutritionEducationTopic = .SubTopicNutritionEducationTopic
            ' Only the topic table is read directly. Sub-topic and counseling-point rows are
            ' reached through each parent row's child-row accessor, so a child row whose parent is
            ' not in the topic table never reaches the entity.
            Me.LoadSubTopicNutritionEducationTopic(tableSubTopicNutritionEducationTopic)
        End With

        ' This is the same object now held in _entity, so the return value and the Entity property
        ' refer to one instance.
        Return _entity
    End Function

    '------------------------------------------------------------------------------
    '    method for Converting object Entity into DataTable
    '------------------------------------------------------------------------------
    Public Overridable Sub LoadCollectionIntoDataset( _
                    ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset _
                        , ByVal entity As NutritionEducationSubTopicDatasetEntity _
                    )

        ' <summary>
        ' Loads the Datasets
        ' </summary>
        ' <remarks>
        ' </remarks>

        ' Build both SubTopicNutritionEducationTopic and NutritionEducationSubTopic
        With Me
            ' entity must not be Nothing, because the helpers read its lists through _entity
            ' without a check.
            ._entity = entity
        End With

        'SubTopicNutritionEducationTopic
        With thisDataset
            Dim table As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicDataTable
            table = .SubTopicNutritionEducationTopic
            ' Only the top table is passed in. The helpers reach the child tables through this
            ' table's DataSet, so the table must belong to a NutritionEducationSubTopicDataset.
            LoadSubTopicNutritionEducationTopicList(table)
        End With

    End Sub

#End Region

#Region " NutritionEducationSubTopicConvertor Private Methods "
    '------------------------------------------------------------------------------
    ' Layer: [BusinessObject]
    ' Subject: [SubTopicNutritionEducationTopic]
    '------------------------------------------------------------------------------
    '------------------------------------------------------------------------------
    '    method for Converting Dataset into object Entity
    '------------------------------------------------------------------------------
    Private Sub LoadSubTopicNutritionEducationTopic( _
                ByVal tableSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicDataTable _
                )

        ' Each row in Rows is converted in table order. A row in Deleted state would throw
        ' DeletedRowInaccessibleException on its first field read.
        For Each rowSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow In tableSubTopicNutritionEducationTopic.Rows

            Dim newSubTopicNutritionEducationTopic As New SubTopicNutritionEducationTopic

            'ID
            newSubTopicNutritionEducationTopic.ID = rowSubTopicNutritionEducationTopic.ID
            'Name
            newSubTopicNutritionEducationTopic.Name = rowSubTopicNutritionEducationTopic.Name
            'InfantIn
            newSubTopicNutritionEducationTopic.InfantIn = rowSubTopicNutritionEducationTopic.InfantIn
            'ChildIn
            newSubTopicNutritionEducationTopic.ChildIn = rowSubTopicNutritionEducationTopic.ChildIn
            'PregnantIn
            newSubTopicNutritionEducationTopic.PregnantIn = rowSubTopicNutritionEducationTopic.PregnantIn
            'BreastfeedingIn
            newSubTopicNutritionEducationTopic.BreastfeedingIn = rowSubTopicNutritionEducationTopic.BreastfeedingIn
            'NotBreastfeedingIn
            newSubTopicNutritionEducationTopic.NotBreastfeedingIn = rowSubTopicNutritionEducationTopic.NotBreastfeedingIn
            'DisplaySeqNr
            newSubTopicNutritionEducationTopic.DisplaySeqNr = rowSubTopicNutritionEducationTopic.DisplaySeqNr
            'Status
            newSubTopicNutritionEducationTopic.Status = rowSubTopicNutritionEducationTopic.Status
            'InsertStfpID
            newSubTopicNutritionEducationTopic.InsertStfpID = rowSubTopicNutritionEducationTopic.InsertStfpID
            'InsertDt
            newSubTopicNutritionEducationTopic.InsertDt = rowSubTopicNutritionEducationTopic.InsertDt
            'ModifyStfpID
            newSubTopicNutritionEducationTopic.ModifyStfpID = rowSubTopicNutritionEducationTopic.ModifyStfpID
            'ModifyDt
            newSubTopicNutritionEducationTopic.ModifyDt = rowSubTopicNutritionEducationTopic.ModifyDt

            ' The relation accessor returns an empty array when a topic has no sub-topics, so such
            ' a topic ends with an empty list. The call recurses one more level into counseling
            ' points before the topic object is added.
            LoadNutritionEducationSubTopic(rowSubTopicNutritionEducationTopic.GetNutritionEducationSubTopicRows, newSubTopicNutritionEducationTopic.NutritionEducationSubTopicList)

            ' Objects are appended in table-row order, so the list follows the table and not
            ' DisplaySeqNr.
            _entity.SubTopicNutritionEducationTopicList.Add(newSubTopicNutritionEducationTopic)
        Next
    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub UpdatetableSubTopicNutritionEducationTopicRow( _
                    ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow _
                    , ByVal obj As SubTopicNutritionEducationTopic _
                    )

        ' <summary>
        ' Load Datasets
        ' </summary>
        ' <remarks>
        ' </remarks>

        'ID
        row.ID = obj.ID
        'Name
        row.Name = obj.Name
        'InfantIn
        row.InfantIn = obj.InfantIn
        'ChildIn
        row.ChildIn = obj.ChildIn
        'PregnantIn
        row.PregnantIn = obj.PregnantIn
        'BreastfeedingIn
        row.BreastfeedingIn = obj.BreastfeedingIn
        'NotBreastfeedingIn
        row.NotBreastfeedingIn = obj.NotBreastfeedingIn
        'DisplaySeqNr
        row.DisplaySeqNr = obj.DisplaySeqNr
        'Status
        row.Status = obj.Status
        'InsertStfpID
        row.InsertStfpID = obj.InsertStfpID
        'InsertDt
        If obj.isNew Then
            ' A new object's insert time is the current UTC time, whatever InsertDt the object
            ' holds. The stamp goes only to the row; the object keeps its own value.
            row.InsertDt = Date.UtcNow
        Else
            ' An object that is not new writes back the insert time it was loaded with.
            row.InsertDt = obj.InsertDt
        End If
        'ModifyStfpID
        row.ModifyStfpID = obj.ModifyStfpID
        'ModifyDt
        If obj.isChanged Or obj.isNew Then
            ' For a new object, InsertDt and ModifyDt come from two separate reads of Date.UtcNow,
            ' so the two stamps can differ slightly.
            row.ModifyDt = Date.UtcNow
        Else
            ' An unchanged object keeps its ModifyDt.
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    '------------------------------------------------------------------------------
    '    method for Deleting from object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub DeletetableSubTopicNutritionEducationTopicRow( _
                    ByVal SubTopicNutritionEducationTopicList As ServiceList(Of SubTopicNutritionEducationTopic) _
                    , ByVal tableSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicDataTable _
                    )

        ' A Nothing list is replaced by an empty one, so the loop does nothing. Every list loop
        ' here uses the same guard, because a list sent as Nothing stays Nothing after
        ' deserialization: DataContractSerializer does not run field initializers.
        For Each obj As SubTopicNutritionEducationTopic In If(SubTopicNutritionEducationTopicList, New ServiceList(Of SubTopicNutritionEducationTopic))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow
            ' Objects are matched to rows by ID only. An object whose ID has no row, for example
            ' one added and deleted before any save, is skipped.
            row = tableSubTopicNutritionEducationTopic.FindByID(obj.ID)
            If row IsNot Nothing Then
                ' The sub-topic rows are fetched and deleted while this row is still readable.
                ' After Delete, reading child rows through this row can throw, because a deleted
                ' row has no current version.
                DeletetableNutritionEducationSubTopicRow(row.GetNutritionEducationSubTopicRows)
                ' Delete marks a previously accepted row as Deleted so that an adapter update can
                ' remove it. A row added since the last AcceptChanges is removed from the table at
                ' once.
                row.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes every row in the array, together with its sub-topic and counseling-point rows,
    ''' without matching the rows against any object. rows must not be Nothing, because For Each
    ''' over Nothing throws.
    ''' </summary>
    Private Sub DeletetableSubTopicNutritionEducationTopicRow( _
                        ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow _
                        )

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow In rows
            ' Children are deleted before their parent row, for the same reason as in the list
            ' overload above.
            DeletetableNutritionEducationSubTopicRow(row.GetNutritionEducationSubTopicRows)
            row.Delete()
        Next

    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting Table into object Entity List
    '------------------------------------------------------------------------------
    Private Sub LoadSubTopicNutritionEducationTopicList( _
                        ByVal tableSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicDataTable _
                        )

        ' Each object takes one of three paths according to its flags: new (add or overwrite),
        ' changed (update if found), or neither (row left alone). In every case its children are
        ' handled afterwards if a row for its ID exists.
        For Each objSubTopicNutritionEducationTopic As SubTopicNutritionEducationTopic In If(_entity.SubTopicNutritionEducationTopicList, New ServiceList(Of SubTopicNutritionEducationTopic))
            ' A new object whose ID already has a row in the table overwrites that row instead
            ' of adding a second one. Adding a second row with the same primary key would
            ' throw a ConstraintException.
            If objSubTopicNutritionEducationTopic.isNew Then
                'Add
                Dim rowSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow
                ' Example: two new objects in the list share ID X. The first adds a row; the
                ' second finds that row here and overwrites it. The table ends with one row
                ' holding the second object's values.
                rowSubTopicNutritionEducationTopic = tableSubTopicNutritionEducationTopic.FindByID(objSubTopicNutritionEducationTopic.ID)
                If rowSubTopicNutritionEducationTopic Is Nothing Then
                    ' NewRow gives a detached row with the table's schema and defaults. It is
                    ' filled before it is added, so column rules such as AllowDBNull are checked
                    ' against the filled values when the row joins the table.
                    rowSubTopicNutritionEducationTopic = DirectCast(tableSubTopicNutritionEducationTopic.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow)
                    UpdatetableSubTopicNutritionEducationTopicRow(rowSubTopicNutritionEducationTopic, objSubTopicNutritionEducationTopic)
                    tableSubTopicNutritionEducationTopic.AddSubTopicNutritionEducationTopicRow(rowSubTopicNutritionEducationTopic)
                Else
                    ' Overwriting an existing Unchanged row sets its RowState to Modified.
                    ' InsertDt is reset to now, because the object is flagged new.
                    UpdatetableSubTopicNutritionEducationTopicRow(rowSubTopicNutritionEducationTopic, objSubTopicNutritionEducationTopic)
                End If
            Else
                ' An object that is neither new nor changed writes nothing here, but its children
                ' are still visited below. A change deep in the tree is therefore saved even when
                ' its parents are unchanged.
                If objSubTopicNutritionEducationTopic.isChanged Then
                    'Update
                    Dim rowSubTopicNutritionEducationTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.SubTopicNutritionEducationTopicRow
                    rowSubTopicNutritionEducationTopic = tableSubTopicNutritionEducationTopic.FindByID(objSubTopicNutritionEducationTopic.ID)
                    ' A changed object with no row in the table is skipped without error and no
                    ' row is created. The FindByID check below then fails as well, so its children
                    ' are skipped too.
                    If rowSubTopicNutritionEducationTopic IsNot Nothing Then
                        UpdatetableSubTopicNutritionEducationTopicRow(rowSubTopicNutritionEducationTopic, objSubTopicNutritionEducationTopic)
                    End If
                End If
            End If
            'Add or Update NutritionEducationSubTopic of this SubTopicNutritionEducationTopic
            If tableSubTopicNutritionEducationTopic.FindByID(objSubTopicNutritionEducationTopic.ID) IsNot Nothing Then
                ' The child step runs only when the parent row now exists. Sub-topic rows are
                ' therefore written after their topic row is in place, which a foreign-key
                ' constraint on the relation would need.
                Dim table As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicDataTable
                ' DirectCast throws InvalidCastException if the table belongs to a different
                ' DataSet type. A table that is in no DataSet yields Nothing here.
                table = DirectCast(tableSubTopicNutritionEducationTopic.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset).NutritionEducationSubTopic
                ' Each topic passes its own child lists, so that topic's deleted sub-topics are
                ' removed right after its remaining sub-topics are written.
                LoadNutritionEducationSubTopicList(objSubTopicNutritionEducationTopic.NutritionEducationSubTopicList, objSubTopicNutritionEducationTopic.NutritionEducationSubTopicDeletedList, table)
            End If
        Next

        ' Deletions run after all adds and updates. An object that is in both the list and the
        ' deleted list ends with its row deleted. Deleting a topic also deletes every sub-topic
        ' and counseling-point row reached through the relations.
        DeletetableSubTopicNutritionEducationTopicRow(_entity.SubTopicNutritionEducationTopicDeletedList, tableSubTopicNutritionEducationTopic)

    End Sub


    '------------------------------------------------------------------------------
    ' Layer: [BusinessObject]
    ' Subject: [NutritionEducationSubTopic]
    '------------------------------------------------------------------------------
    '------------------------------------------------------------------------------
    '    method for Converting Dataset into object Entity
    '------------------------------------------------------------------------------
    Private Sub LoadNutritionEducationSubTopic( _
                ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow _
                , ByVal NutritionEducationSubTopicList As ServiceList(Of NutritionEducationSubTopic) _
                )

        ' rows comes from GetNutritionEducationSubTopicRows and is an array, empty when there are
        ' no children; an empty array leaves the list unchanged.
        For Each rowNutritionEducationSubTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow In rows

            Dim newNutritionEducationSubTopic As New NutritionEducationSubTopic

            'ID
            newNutritionEducationSubTopic.ID = rowNutritionEducationSubTopic.ID
            'NETop_ID
            newNutritionEducationSubTopic.NETop_ID = rowNutritionEducationSubTopic.NETop_ID
            'Name
            newNutritionEducationSubTopic.Name = rowNutritionEducationSubTopic.Name
            'DisplaySeqNr
            newNutritionEducationSubTopic.DisplaySeqNr = rowNutritionEducationSubTopic.DisplaySeqNr
            'Status
            newNutritionEducationSubTopic.Status = rowNutritionEducationSubTopic.Status
            'InsertStfpID
            newNutritionEducationSubTopic.InsertStfpID = rowNutritionEducationSubTopic.InsertStfpID
            'InsertDt
            newNutritionEducationSubTopic.InsertDt = rowNutritionEducationSubTopic.InsertDt
            'ModifyStfpID
            newNutritionEducationSubTopic.ModifyStfpID = rowNutritionEducationSubTopic.ModifyStfpID
            'ModifyDt
            newNutritionEducationSubTopic.ModifyDt = rowNutritionEducationSubTopic.ModifyDt

            ' Recurses into counseling points, the last level, which has no children of its own.
            LoadNutritionEducationCounselingPoint(rowNutritionEducationSubTopic.GetNutritionEducationCounselingPointRows, newNutritionEducationSubTopic.NutritionEducationCounselingPointList)

            ' Appends to the list passed in; any items already in that list are kept.
            NutritionEducationSubTopicList.Add(newNutritionEducationSubTopic)
        Next
    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub UpdatetableNutritionEducationSubTopicRow( _
                    ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow _
                    , ByVal obj As NutritionEducationSubTopic _
                    )

        ' <summary>
        ' Load Datasets
        ' </summary>
        ' <remarks>
        ' </remarks>

        'ID
        row.ID = obj.ID
        'NETop_ID
        row.NETop_ID = obj.NETop_ID
        'Name
        row.Name = obj.Name
        'DisplaySeqNr
        row.DisplaySeqNr = obj.DisplaySeqNr
        'Status
        row.Status = obj.Status
        'InsertStfpID
        row.InsertStfpID = obj.InsertStfpID
        'InsertDt
        If obj.isNew Then
            ' As for topics, a new sub-topic takes the current UTC time, and any InsertDt on the
            ' object is not written.
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        'ModifyStfpID
        row.ModifyStfpID = obj.ModifyStfpID
        'ModifyDt
        If obj.isChanged Or obj.isNew Then
            ' Example: a sub-topic loaded from the dataset and then edited so that isChanged is
            ' True keeps its InsertDt from the branch above but gets a fresh ModifyDt here.
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    '------------------------------------------------------------------------------
    '    method for Deleting from object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub DeletetableNutritionEducationSubTopicRow( _
                    ByVal NutritionEducationSubTopicList As ServiceList(Of NutritionEducationSubTopic) _
                    , ByVal tableNutritionEducationSubTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicDataTable _
                    )

        ' The same Nothing guard as for topics. Here it reads one topic object's deleted list, not
        ' the entity's.
        For Each obj As NutritionEducationSubTopic In If(NutritionEducationSubTopicList, New ServiceList(Of NutritionEducationSubTopic))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow
            ' FindByID searches the whole sub-topic table, not only the rows under the current
            ' topic. An ID listed under a different topic's deleted list still deletes its row.
            row = tableNutritionEducationSubTopic.FindByID(obj.ID)
            If row IsNot Nothing Then
                ' Counseling-point rows are deleted before their sub-topic row, while the relation
                ' can still be read from it.
                DeletetableNutritionEducationCounselingPointRow(row.GetNutritionEducationCounselingPointRows)
                row.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Used when a topic row is deleted. For each sub-topic row in the array, the counseling points
    ''' under it are deleted first, then the sub-topic row, with no ID check.
    ''' </summary>
    Private Sub DeletetableNutritionEducationSubTopicRow( _
                        ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow _
                        )

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow In rows
            DeletetableNutritionEducationCounselingPointRow(row.GetNutritionEducationCounselingPointRows)
            row.Delete()
        Next

    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting Table into object Entity List
    '------------------------------------------------------------------------------
    Private Sub LoadNutritionEducationSubTopicList( _
                        ByVal NutritionEducationSubTopicList As ServiceList(Of NutritionEducationSubTopic) _
                        , ByVal NutritionEducationSubTopicDeletedList As ServiceList(Of NutritionEducationSubTopic) _
                        , ByVal tableNutritionEducationSubTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicDataTable _
                        )

        ' Runs once for each topic whose row exists, using that topic's own child lists. The add,
        ' overwrite, update and delete logic is the same as for topics, one level down.
        For Each objNutritionEducationSubTopic As NutritionEducationSubTopic In If(NutritionEducationSubTopicList, New ServiceList(Of NutritionEducationSubTopic))
            If objNutritionEducationSubTopic.isNew Then
                'Add
                Dim rowNutritionEducationSubTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow
                ' The ID is looked up across the whole table. A new sub-topic that reuses the ID
                ' of a sub-topic under another topic overwrites that row, including NETop_ID,
                ' which moves the row to the new parent.
                rowNutritionEducationSubTopic = tableNutritionEducationSubTopic.FindByID(objNutritionEducationSubTopic.ID)
                If rowNutritionEducationSubTopic Is Nothing Then
                    rowNutritionEducationSubTopic = DirectCast(tableNutritionEducationSubTopic.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow)
                    UpdatetableNutritionEducationSubTopicRow(rowNutritionEducationSubTopic, objNutritionEducationSubTopic)
                    tableNutritionEducationSubTopic.AddNutritionEducationSubTopicRow(rowNutritionEducationSubTopic)
                Else
                    UpdatetableNutritionEducationSubTopicRow(rowNutritionEducationSubTopic, objNutritionEducationSubTopic)
                End If
            Else
                ' A changed sub-topic whose row is missing is skipped, and its counseling points
                ' are skipped with it.
                If objNutritionEducationSubTopic.isChanged Then
                    'Update
                    Dim rowNutritionEducationSubTopic As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationSubTopicRow
                    rowNutritionEducationSubTopic = tableNutritionEducationSubTopic.FindByID(objNutritionEducationSubTopic.ID)
                    If rowNutritionEducationSubTopic IsNot Nothing Then
                        UpdatetableNutritionEducationSubTopicRow(rowNutritionEducationSubTopic, objNutritionEducationSubTopic)
                    End If
                End If
            End If
            'Add or Update NutritionEducationCounselingPoint of this NutritionEducationSubTopic
            If tableNutritionEducationSubTopic.FindByID(objNutritionEducationSubTopic.ID) IsNot Nothing Then
                Dim table As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointDataTable
                ' The counseling-point table comes from the same DataSet, under the same cast
                ' rules as the sub-topic table. It is reached only once the sub-topic row exists.
                table = DirectCast(tableNutritionEducationSubTopic.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset).NutritionEducationCounselingPoint
                LoadNutritionEducationCounselingPointList(objNutritionEducationSubTopic.NutritionEducationCounselingPointList, objNutritionEducationSubTopic.NutritionEducationCounselingPointDeletedList, table)
            End If
        Next

        ' Runs once per topic, each time against that topic's own deleted list, and only after all
        ' of that topic's sub-topics have been written.
        DeletetableNutritionEducationSubTopicRow(NutritionEducationSubTopicDeletedList, tableNutritionEducationSubTopic)

    End Sub


    '------------------------------------------------------------------------------
    ' Layer: [BusinessObject]
    ' Subject: [NutritionEducationCounselingPoint]
    '------------------------------------------------------------------------------
    '------------------------------------------------------------------------------
    '    method for Converting Dataset into object Entity
    '------------------------------------------------------------------------------
    Private Sub LoadNutritionEducationCounselingPoint( _
                ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow _
                , ByVal NutritionEducationCounselingPointList As ServiceList(Of NutritionEducationCounselingPoint) _
                )

        ' Leaf level: fields are copied and the object is appended, with no further recursion.
        For Each rowNutritionEducationCounselingPoint As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow In rows

            Dim newNutritionEducationCounselingPoint As New NutritionEducationCounselingPoint

            'ID
            newNutritionEducationCounselingPoint.ID = rowNutritionEducationCounselingPoint.ID
            'NESubTop_ID
            newNutritionEducationCounselingPoint.NESubTop_ID = rowNutritionEducationCounselingPoint.NESubTop_ID
            'Name
            newNutritionEducationCounselingPoint.Name = rowNutritionEducationCounselingPoint.Name
            'DisplaySeqNr
            newNutritionEducationCounselingPoint.DisplaySeqNr = rowNutritionEducationCounselingPoint.DisplaySeqNr
            'Status
            newNutritionEducationCounselingPoint.Status = rowNutritionEducationCounselingPoint.Status
            'InsertStfpID
            newNutritionEducationCounselingPoint.InsertStfpID = rowNutritionEducationCounselingPoint.InsertStfpID
            'InsertDt
            newNutritionEducationCounselingPoint.InsertDt = rowNutritionEducationCounselingPoint.InsertDt
            'ModifyStfpID
            newNutritionEducationCounselingPoint.ModifyStfpID = rowNutritionEducationCounselingPoint.ModifyStfpID
            'ModifyDt
            newNutritionEducationCounselingPoint.ModifyDt = rowNutritionEducationCounselingPoint.ModifyDt


            ' Points are appended in the order of the array from the relation accessor.
            NutritionEducationCounselingPointList.Add(newNutritionEducationCounselingPoint)
        Next
    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub UpdatetableNutritionEducationCounselingPointRow( _
                    ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow _
                    , ByVal obj As NutritionEducationCounselingPoint _
                    )

        ' <summary>
        ' Load Datasets
        ' </summary>
        ' <remarks>
        ' </remarks>

        'ID
        row.ID = obj.ID
        'NESubTop_ID
        row.NESubTop_ID = obj.NESubTop_ID
        'Name
        row.Name = obj.Name
        'DisplaySeqNr
        row.DisplaySeqNr = obj.DisplaySeqNr
        'Status
        row.Status = obj.Status
        'InsertStfpID
        row.InsertStfpID = obj.InsertStfpID
        'InsertDt
        If obj.isNew Then
            ' New counseling points get the current UTC time as InsertDt, the same as the other
            ' two levels.
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        'ModifyStfpID
        row.ModifyStfpID = obj.ModifyStfpID
        'ModifyDt
        If obj.isChanged Or obj.isNew Then
            ' Both new and changed points get a fresh ModifyDt; only an unchanged point writes
            ' back its loaded value.
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    '------------------------------------------------------------------------------
    '    method for Deleting from object Entity into DataTable
    '------------------------------------------------------------------------------
    Private Sub DeletetableNutritionEducationCounselingPointRow( _
                    ByVal NutritionEducationCounselingPointList As ServiceList(Of NutritionEducationCounselingPoint) _
                    , ByVal tableNutritionEducationCounselingPoint As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointDataTable _
                    )

        ' Loops over one sub-topic's deleted counseling points. An ID with no row is skipped.
        For Each obj As NutritionEducationCounselingPoint In If(NutritionEducationCounselingPointList, New ServiceList(Of NutritionEducationCounselingPoint))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow
            row = tableNutritionEducationCounselingPoint.FindByID(obj.ID)
            If row IsNot Nothing Then
                ' There are no child rows at this level, so the row is deleted directly.
                row.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Used when a sub-topic row is deleted: every counseling-point row under it is deleted, with
    ''' no ID check.
    ''' </summary>
    Private Sub DeletetableNutritionEducationCounselingPointRow( _
                        ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow _
                        )

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow In rows
            row.Delete()
        Next

    End Sub

    '------------------------------------------------------------------------------
    '    method for Converting Table into object Entity List
    '------------------------------------------------------------------------------
    Private Sub LoadNutritionEducationCounselingPointList( _
                        ByVal NutritionEducationCounselingPointList As ServiceList(Of NutritionEducationCounselingPoint) _
                        , ByVal NutritionEducationCounselingPointDeletedList As ServiceList(Of NutritionEducationCounselingPoint) _
                        , ByVal tableNutritionEducationCounselingPoint As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointDataTable _
                        )

        ' Leaf version of the add and update loop. Counseling points have no children, so only
        ' deletions follow it.
        For Each objNutritionEducationCounselingPoint As NutritionEducationCounselingPoint In If(NutritionEducationCounselingPointList, New ServiceList(Of NutritionEducationCounselingPoint))
            If objNutritionEducationCounselingPoint.isNew Then
                'Add
                Dim rowNutritionEducationCounselingPoint As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow
                ' Example: a new point whose ID is already in the table overwrites that row,
                ' including NESubTop_ID, so the row moves under the sub-topic the object names.
                rowNutritionEducationCounselingPoint = tableNutritionEducationCounselingPoint.FindByID(objNutritionEducationCounselingPoint.ID)
                If rowNutritionEducationCounselingPoint Is Nothing Then
                    rowNutritionEducationCounselingPoint = DirectCast(tableNutritionEducationCounselingPoint.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow)
                    UpdatetableNutritionEducationCounselingPointRow(rowNutritionEducationCounselingPoint, objNutritionEducationCounselingPoint)
                    tableNutritionEducationCounselingPoint.AddNutritionEducationCounselingPointRow(rowNutritionEducationCounselingPoint)
                Else
                    UpdatetableNutritionEducationCounselingPointRow(rowNutritionEducationCounselingPoint, objNutritionEducationCounselingPoint)
                End If
            Else
                ' Points that are neither new nor changed are left as they are in the table.
                If objNutritionEducationCounselingPoint.isChanged Then
                    'Update
                    Dim rowNutritionEducationCounselingPoint As TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationSubTopicDataset.NutritionEducationCounselingPointRow
                    rowNutritionEducationCounselingPoint = tableNutritionEducationCounselingPoint.FindByID(objNutritionEducationCounselingPoint.ID)
                    If rowNutritionEducationCounselingPoint IsNot Nothing Then
                        UpdatetableNutritionEducationCounselingPointRow(rowNutritionEducationCounselingPoint, objNutritionEducationCounselingPoint)
                    End If
                End If
            End If

            tableNutritionEducationCounselingPoint.FindByID(objNutritionEducationCounselingPoint.ID)
        Next

        ' Deletions run after the adds and updates for this sub-topic, so a point found in both
        ' lists ends up deleted.
        DeletetableNutritionEducationCounselingPointRow(NutritionEducationCounselingPointDeletedList, tableNutritionEducationCounselingPoint)

    End Sub

#End Region

End Class
#End Region

#Region " NutritionEducationSubTopicDatasetEntity "
'------------------------------------------------------------------------------
' <summary>
'   NutritionEducationSubTopicEntity.
'   This child class embodies business rules for the NutritionEducationSubTopicEntity object.
' </summary>
' <remarks>
' </remarks>
'------------------------------------------------------------------------------
<DataContract()> Public Class NutritionEducationSubTopicDatasetEntity

#Region " NutritionEducationSubTopicDatasetEntity Declarations "
    'Data
    Private _disconnected As Boolean
    'sessionID
    Private _sessionID As Guid
    'SubTopicNutritionEducationTopic
    Private _SubTopicNutritionEducationTopicList As ServiceList(Of SubTopicNutritionEducationTopic) = New ServiceList(Of SubTopicNutritionEducationTopic)
    ''' <summary>
    ''' Starts empty, so an entity built in code deletes no rows unless objects are put here.
    ''' Objects in this list are matched to rows by ID only.
    ''' </summary>
    Private _SubTopicNutritionEducationTopicDeletedList As ServiceList(Of SubTopicNutritionEducationTopic) = New ServiceList(Of SubTopicNutritionEducationTopic)

#End Region

#Region " NutritionEducationSubTopicDatasetEntity Properties "
    ''' <summary>
    ''' Carried with the entity across serialization. The convertor neither reads nor sets it.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return Me._disconnected
        End Get
        Set(ByVal Value As Boolean)
            Me._disconnected = Value
        End Set
    End Property
    ''' <summary>
    ''' Serialized with the entity. The convertor never reads or assigns it, so
    ''' LoadDatasetIntoCollection leaves it at its default.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return Me._sessionID
        End Get
        Set(ByVal Value As Guid)
            Me._sessionID = Value
        End Set
    End Property
    '------------------------------------------------------------------------------
    '    property to access/modify items in the object collectionList
    '------------------------------------------------------------------------------
    <DataMember()> _
    Public Overridable Property SubTopicNutritionEducationTopicList() As ServiceList(Of SubTopicNutritionEducationTopic)
        Get
            ' Returns the live list, so objects added through it are what the next
            ' LoadCollectionIntoDataset walks.
            Return _SubTopicNutritionEducationTopicList
        End Get
        Set(ByVal Value As ServiceList(Of SubTopicNutritionEducationTopic))
            ' Replacing the list replaces the object the convertor will walk. Setting Nothing
            ' here makes LoadCollectionIntoDataset treat the list as empty.
            _SubTopicNutritionEducationTopicList = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property SubTopicNutritionEducationTopicDeletedList() As ServiceList(Of SubTopicNutritionEducationTopic)
        Get
            ' The convertor reads this list last, after all adds and updates, and deletes the rows
            ' whose IDs it holds along with their child rows.
            Return _SubTopicNutritionEducationTopicDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of SubTopicNutritionEducationTopic))
            ' Setting Nothing makes the final deletion pass treat the list as empty, so it
            ' deletes no rows.
            _SubTopicNutritionEducationTopicDeletedList = Value
        End Set
    End Property

#End Region

#Region " NutritionEducationSubTopicDatasetEntity Private Methods "

#End Region

#Region " NutritionEducationSubTopicDatasetEntity Construction and Finalization "
#End Region

End Class '" NutritionEducationSubTopicDatasetEntity "
#End Region

#Region " NutritionEducationSubTopicReadOnly "
''' <summary>
''' NutritionEducationSubTopicReadOnly.
''' This class embodies business rules for the NutritionEducationSubTopicReadOnly object.
''' </summary>
''' <remarks>
''' </remarks>
<DataContract()> Public Class NutritionEducationSubTopicReadOnly
    Inherits WICBusinessObject

#Region "Declarations"
    'ID
    Private _ID As Guid
    'NETop_ID
    Private _NETop_ID As Guid
    'Name
    Private _Name As String
    'DisplaySeqNr
    Private _DisplaySeqNr As Byte
    'Status
    Private _Status As String
    'NutritionEducationCounselingPoint
    Private _NutritionEducationCounselingPointReadOnlyList As ServiceList(Of NutritionEducationCounselingPointReadOnly) = New ServiceList(Of NutritionEducationCounselingPointReadOnly)
    ''' <summary>
    ''' Read-only counterpart of a sub-topic with its counseling points. The convertor neither fills
    ''' nor reads any member of this class, including this deleted list.
    ''' </summary>
    Private _NutritionEducationCounselingPointReadOnlyDeletedList As ServiceList(Of NutritionEducationCounselingPointReadOnly) = New ServiceList(Of NutritionEducationCounselingPointReadOnly)


#End Region

#Region "Properties"
    ''' <summary>
    ''' Has the same key fields as the editable sub-topic the convertor fills, but nothing in this
    ''' class links the two.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal Value As Guid)
            Me._ID = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property NETop_ID() As Guid
        Get
            Return Me._NETop_ID
        End Get
        Set(ByVal Value As Guid)
            Me._NETop_ID = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(ByVal Value As String)
            Me._Name = Value
        End Set
    End Property
    ''' <summary>
    ''' Byte limits display positions to 0 through 255. Converting a larger integer to Byte in
    ''' Visual Basic throws OverflowException.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Byte
        Get
            Return Me._DisplaySeqNr
        End Get
        Set(ByVal Value As Byte)
            Me._DisplaySeqNr = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return Me._Status
        End Get
        Set(ByVal Value As String)
            Me._Status = Value
        End Set
    End Property

    '------------------------------------------------------------------------------
    '    property to access/modify items in the object collectionList
    '------------------------------------------------------------------------------
    <DataMember()> _
    Public Overridable Property NutritionEducationCounselingPointReadOnlyList() As ServiceList(Of NutritionEducationCounselingPointReadOnly)
        Get
            ' Returns the live list. After deserialization this can be Nothing if Nothing was
            ' serialized, because field initializers do not run.
            Return _NutritionEducationCounselingPointReadOnlyList
        End Get
        Set(ByVal Value As ServiceList(Of NutritionEducationCounselingPointReadOnly))
            _NutritionEducationCounselingPointReadOnlyList = Value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property NutritionEducationCounselingPointReadOnlyDeletedList() As ServiceList(Of NutritionEducationCounselingPointReadOnly)
        Get
            Return _NutritionEducationCounselingPointReadOnlyDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of NutritionEducationCounselingPointReadOnly))
            _NutritionEducationCounselingPointReadOnlyDeletedList = Value
        End Set
    End Property
#End Region

#Region "Private methods"

#End Region

#Region "Constructors"
#End Region

End Class

#End Region
