' Translates wait-list criteria in both directions between the WaitListCriteria table of a typed
' WaitlistDataset and a WaitlistDatasetEntity that holds WaitListCriteria objects. Reading builds
' a fresh entity and copies every row, turning null columns into Guid.Empty, an empty string or an
' empty Nullable. Writing walks the entity's list and inserts or updates rows by ID according to
' each object's isNew and isChanged flags, then deletes the rows for the objects in the deleted
' list. Both directions go through the shared _entity field, which each public method sets before
' the private helpers read or fill it.
Imports System.Collections.Generic
Imports System.Data
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.Base
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class WaitListConvertor

#Region "Variables"

    ''' <summary>
    ''' Shared working entity. LoadDatasetIntoCollection replaces it with a new one, and
    ''' LoadCollectionIntoDataset points it at the caller's entity. The private helpers read or fill
    ''' whatever it holds when they run, so they must only run after one of those public methods has
    ''' set it.
    ''' </summary>
    Private _entity As WaitlistDatasetEntity

#End Region

#Region "Constructor"
    Public Sub New()

    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Entity data structure
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Overridable Property Entity() As WaitlistDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As WaitlistDatasetEntity)
            _entity = value
        End Set
    End Property
#End Region

#Region "Conversion functions"

    ''' <summary>
    ''' Translates the dataset into the entity data structure
    ''' </summary>
    ''' <param name="thisDataset"></param>
    ''' <returns></returns>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As WaitlistDataset) As WaitlistDatasetEntity

        ' A new entity is created on every call, so rows from an earlier load never carry over
        ' into this result.
        _entity = New WaitlistDatasetEntity

        Dim tableWaitListCriteria As WaitlistDataset.WaitListCriteriaDataTable = thisDataset.WaitListCriteria

        ' Fills _entity.WaitListCriteriaList row by row; the entity's deleted list stays as the
        ' empty list a new WaitlistDatasetEntity starts with.
        LoadWaitListCriteria(tableWaitListCriteria)

        Return _entity

    End Function

    ''' <summary>
    ''' Translates the entity data structure into the dataset
    ''' </summary>
    ''' <param name="thisDataset"></param>
    ''' <param name="entity"></param>
    ''' <remarks></remarks>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As WaitlistDataset, ByVal entity As WaitlistDatasetEntity)
        ' Keeps a reference to the caller's entity rather than a copy, so LoadWaitListCriteriaList
        ' reads the caller's own lists.
        _entity = entity

        Dim tableWaitListCriteria As WaitlistDataset.WaitListCriteriaDataTable = thisDataset.WaitListCriteria

        ' Applies inserts and updates, then deletions, to the given table only; the rows just
        ' carry their changed DataRowState until something else saves them.
        LoadWaitListCriteriaList(tableWaitListCriteria)

    End Sub


    ''' <summary>
    ''' Translates the WaitListCriteria table data into the entity object
    ''' </summary>
    ''' <param name="tableWaitListCriteria"></param>
    ''' <remarks></remarks>
    Private Sub LoadWaitListCriteria(ByVal tableWaitListCriteria As WaitlistDataset.WaitListCriteriaDataTable)
        ' Each row becomes one new WaitListCriteria appended in table order; an empty table leaves
        ' the list empty.
        For Each rowWaitListCriteria As WaitlistDataset.WaitListCriteriaRow In tableWaitListCriteria.Rows

            'Add the row to the collection

            Dim newWaitListCriteria As New WaitListCriteria
            newWaitListCriteria.ID = rowWaitListCriteria.ID
            ' A null LA_ID becomes New Guid(), which equals Guid.Empty, rather than an empty
            ' Nullable; UpdatetableWaitListCriteriaRow writes Guid.Empty back as null, so the
            ' round trip keeps the column null.
            If rowWaitListCriteria.IsLA_IDNull Then
                newWaitListCriteria.LA_ID = New Guid()
            Else
                newWaitListCriteria.LA_ID = rowWaitListCriteria.LA_ID
            End If
            newWaitListCriteria.InfantIn = rowWaitListCriteria.InfantIn
            newWaitListCriteria.ChildIn = rowWaitListCriteria.ChildIn
            ' A null ChildAgeCd is held as an empty string; on the way back, empty and Nothing
            ' both become a null column.
            If rowWaitListCriteria.IsChildAgeCdNull Then
                newWaitListCriteria.ChildAgeCd = String.Empty
            Else
                newWaitListCriteria.ChildAgeCd = rowWaitListCriteria.ChildAgeCd
            End If
            newWaitListCriteria.PregnantIn = rowWaitListCriteria.PregnantIn
            newWaitListCriteria.BreastfeedingIn = rowWaitListCriteria.BreastfeedingIn
            newWaitListCriteria.NotBreastfeedingIn = rowWaitListCriteria.NotBreastfeedingIn

            ' Assigning Nothing leaves the Nullable(Of Short) without a value, which the write
            ' side turns back into a null column.
            If rowWaitListCriteria.IsIncomeLevelNrNull Then
                newWaitListCriteria.IncomeLevelNr = Nothing
            Else
                newWaitListCriteria.IncomeLevelNr = rowWaitListCriteria.IncomeLevelNr
            End If

            newWaitListCriteria.Priority1In = rowWaitListCriteria.Priority1In
            newWaitListCriteria.Priority2In = rowWaitListCriteria.Priority2In
            newWaitListCriteria.Priority3In = rowWaitListCriteria.Priority3In
            newWaitListCriteria.Priority4In = rowWaitListCriteria.Priority4In
            newWaitListCriteria.Priority5In = rowWaitListCriteria.Priority5In
            newWaitListCriteria.Priority6In = rowWaitListCriteria.Priority6In
            newWaitListCriteria.Priority7In = rowWaitListCriteria.Priority7In
            ' The audit and date columns are copied without null checks, so a null in any of them
            ' makes the typed row accessor throw a StrongTypingException.
            newWaitListCriteria.InsertStfpID = rowWaitListCriteria.InsertStfpID
            newWaitListCriteria.InsertDt = rowWaitListCriteria.InsertDt
            newWaitListCriteria.ModifyStfpID = rowWaitListCriteria.ModifyStfpID
            newWaitListCriteria.ModifyDt = rowWaitListCriteria.ModifyDt
            newWaitListCriteria.RecordedDt = rowWaitListCriteria.RecordedDt
            newWaitListCriteria.EffectiveDt = rowWaitListCriteria.EffectiveDt

            ' Same null handling as IncomeLevelNr: no value on load, null column on write.
            If rowWaitListCriteria.IsEndDtNull Then
                newWaitListCriteria.EndDt = Nothing
            Else
                newWaitListCriteria.EndDt = rowWaitListCriteria.EndDt
            End If

            _entity.WaitListCriteriaList.Add(newWaitListCriteria)

        Next
    End Sub

    ''' <summary>
    ''' Move WaitListCriteria from the object to the datatable row
    ''' </summary>
    ''' <param name="row">Row from Datatable</param>
    ''' <param name="obj">Object containing data</param>
    ''' <remarks></remarks>
    Private Sub UpdatetableWaitListCriteriaRow(ByVal row As WaitlistDataset.WaitListCriteriaRow, ByVal obj As WaitListCriteria)

        row.ID = obj.ID
        ' LA_ID is written only when it has a value other than Guid.Empty; both no value and
        ' Guid.Empty map to a null column, matching the load side.
        If obj.LA_ID.HasValue Then
            If obj.LA_ID <> Guid.Empty Then
                row.LA_ID = obj.LA_ID.Value
            Else
                row.SetLA_IDNull()
            End If
        Else
            row.SetLA_IDNull()
        End If
        row.InfantIn = obj.InfantIn
        row.ChildIn = obj.ChildIn
        If Not String.IsNullOrEmpty(obj.ChildAgeCd) Then
            row.ChildAgeCd = obj.ChildAgeCd
        Else
            row.SetChildAgeCdNull()
        End If
        row.PregnantIn = obj.PregnantIn
        row.BreastfeedingIn = obj.BreastfeedingIn
        row.NotBreastfeedingIn = obj.NotBreastfeedingIn

        If obj.IncomeLevelNr.HasValue Then
            row.IncomeLevelNr = obj.IncomeLevelNr.Value
        Else
            row.SetIncomeLevelNrNull()
        End If

        row.Priority1In = obj.Priority1In
        row.Priority2In = obj.Priority2In
        row.Priority3In = obj.Priority3In
        row.Priority4In = obj.Priority4In
        row.Priority5In = obj.Priority5In
        row.Priority6In = obj.Priority6In
        row.Priority7In = obj.Priority7In
        row.InsertStfpID = obj.InsertStfpID
        ' A new object gets the current UTC time as InsertDt, replacing any InsertDt it carries;
        ' existing objects keep their stored value.
        If obj.isNew Then
            row.InsertDt = DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' New or changed objects are restamped with UTC now; unchanged ones keep their ModifyDt.
        ' For a new object, InsertDt and ModifyDt are two separate clock reads.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
        row.RecordedDt = obj.RecordedDt
        row.EffectiveDt = obj.EffectiveDt

        If obj.EndDt.HasValue Then
            row.EndDt = obj.EndDt.Value
        Else
            row.SetEndDtNull()
        End If

    End Sub

    ''' <summary>
    ''' Deletes a table record based on the contents of the object
    ''' </summary>
    ''' <param name="WaitListCriteriaList">Object containing data</param>
    ''' <param name="tableWaitListCriteria">Table to be modified</param>
    ''' <remarks></remarks>
    Private Sub DeletetableWaitListCriteriaRow(ByVal WaitListCriteriaList As ServiceList(Of WaitListCriteria), ByVal tableWaitListCriteria As WaitlistDataset.WaitListCriteriaDataTable)
        ' A Nothing list is walked as empty. Objects whose ID has no row in the table are skipped,
        ' so listing an already-removed record does nothing.
        For Each obj As WaitListCriteria In If(WaitListCriteriaList, New ServiceList(Of WaitListCriteria))
            Dim row As WaitlistDataset.WaitListCriteriaRow = tableWaitListCriteria.FindByID( _
                obj.ID)
            If row IsNot Nothing Then
                ' Delete removes a row still in the Added state from the table outright; otherwise
                ' it marks the row Deleted so a later data adapter update can issue the delete.
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the selected row from the db
    ''' </summary>
    ''' <param name="rows">List of datasets record to be deleted</param>
    ''' <remarks></remarks>
    Private Sub DeletetableWaitListCriteriaRow(ByVal rows() As WaitlistDataset.WaitListCriteriaRow)
        ' Deletes every row passed in directly, with no lookup by ID.
        For Each row As WaitlistDataset.WaitListCriteriaRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Transfers records from the object into the table
    ''' </summary>
    ''' <param name="tableWaitListCriteria">Table to be modified</param>
    ''' <remarks></remarks>
    Private Sub LoadWaitListCriteriaList(ByVal tableWaitListCriteria As WaitlistDataset.WaitListCriteriaDataTable)
        ' A Nothing list is walked as empty, so no rows are inserted or updated.
        For Each obj As WaitListCriteria In If(_entity.WaitListCriteriaList, New ServiceList(Of WaitListCriteria))

            ' Select Case True runs only the first case whose flag is True, so an object that is
            ' both new and changed takes the isNew branch. Objects with neither flag are skipped,
            ' and their rows are left untouched.
            Select Case True
                Case obj.isNew
                    Dim row As WaitlistDataset.WaitListCriteriaRow = _
                        tableWaitListCriteria.FindByID(obj.ID)
                    ' If a new object's ID already has a row, that row is updated instead of a
                    ' second row with the same key being added, which AddWaitListCriteriaRow would
                    ' reject.
                    If row Is Nothing Then
                        row = tableWaitListCriteria.NewRow
                        ' The fields are filled while the row is still detached, so it enters the
                        ' table with its values already set.
                        UpdatetableWaitListCriteriaRow(row, obj)
                        tableWaitListCriteria.AddWaitListCriteriaRow(row)
                    Else
                        UpdatetableWaitListCriteriaRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As WaitlistDataset.WaitListCriteriaRow = _
                        tableWaitListCriteria.FindByID(obj.ID)
                    ' A changed object with no matching row is ignored, not inserted.
                    If row IsNot Nothing Then
                        UpdatetableWaitListCriteriaRow(row, obj)
                    End If
            End Select

            tableWaitListCriteria.FindByID(obj.ID)

        Next

        ' Deletions run after inserts and updates, so an object in both lists ends with its row
        ' deleted.
        DeletetableWaitListCriteriaRow(_entity.WaitListCriteriaDeletedList, tableWaitListCriteria)

    End Sub

#End Region

End Class
