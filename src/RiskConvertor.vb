''' <summary>
''' Converts between the typed RiskDataset and a RiskDatasetEntity graph of ParticipantRiskCode
''' objects, each owning its ParticipantRiskCodePriority children. LoadDatasetIntoCollection builds
''' a fresh entity from the table rows and their related priority rows. LoadCollectionIntoDataset
''' goes the other way: new objects are added or overwritten, changed objects update existing rows,
''' and the deleted lists remove rows at the end. Both public methods store the entity in the shared
''' _entity field first, and the private helpers read that field, so the helpers only work after one
''' of them has set it.
''' </summary>
Public Class RiskConvertor

    ''' <summary>
    ''' Working entity shared by the public entry points and the private helpers; each public call
    ''' replaces it.
    ''' </summary>
    Private _entity As RiskDatasetEntity
    Public Overridable Property Entity() As RiskDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As RiskDatasetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset) As RiskDatasetEntity

        ' A new entity each time, so repeated loads never append to an earlier result.
        _entity = New RiskDatasetEntity()

        Dim tableParticipantRiskCode As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeDataTable = thisDataset.ParticipantRiskCode
        LoadParticipantRiskCode(tableParticipantRiskCode)

        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset, ByVal entity As RiskDatasetEntity)

        _entity = entity

        Dim tableParticipantRiskCode As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeDataTable = thisDataset.ParticipantRiskCode
        LoadParticipantRiskCodeList(tableParticipantRiskCode)

    End Sub

    Private Sub LoadParticipantRiskCode(ByVal tableParticipantRiskCode As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeDataTable)

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow In tableParticipantRiskCode.Rows

            Dim obj As New ParticipantRiskCode()
            obj.ID = row.ID
            obj.ParticipantRiskCd = row.ParticipantRiskCd
            obj.Name = row.Name
            obj.DisplaySeqNr = row.DisplaySeqNr
            obj.CanEditIn = row.CanEditIn
            obj.Status = row.Status
            obj.InsertStfpID = row.InsertStfpID
            obj.InsertDt = row.InsertDt
            obj.ModifyStfpID = row.ModifyStfpID
            obj.ModifyDt = row.ModifyDt

            ' Children come through the typed relation accessor, so only priority rows linked to
            ' this parent row land in its list.
            LoadParticipantRiskCodePriority(row.GetParticipantRiskCodePriorityRows(), obj.ParticipantRiskCodePriorityList)
            _entity.ParticipantRiskCodeList.Add(obj)

        Next

    End Sub

    ''' <summary>
    ''' Copies every field onto the row but stamps timestamps itself. For a new object, InsertDt and
    ''' ModifyDt both become the current UTC time, whatever the object carried. For a changed,
    ''' non-new object, only ModifyDt is refreshed. Otherwise both keep the object's values.
    ''' </summary>
    Private Sub UpdatetableParticipantRiskCodeRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow, ByVal obj As ParticipantRiskCode)

        row.ID = obj.ID
        row.ParticipantRiskCd = obj.ParticipantRiskCd
        row.Name = obj.Name
        row.DisplaySeqNr = obj.DisplaySeqNr
        row.CanEditIn = obj.CanEditIn
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then row.InsertDt = Date.UtcNow Else row.InsertDt = obj.InsertDt
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged Or obj.isNew Then row.ModifyDt = Date.UtcNow Else row.ModifyDt = obj.ModifyDt

    End Sub

    ''' <summary>
    ''' Deletes the rows whose IDs appear in the given list. IDs with no matching row are skipped,
    ''' and a Nothing list is treated as empty. A parent's priority rows are deleted before the
    ''' parent row itself.
    ''' </summary>
    Private Sub DeletetableParticipantRiskCodeRow(ByVal ParticipantRiskCodeList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCode), ByVal tableParticipantRiskCode As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeDataTable)
        For Each entity As ParticipantRiskCode In If(ParticipantRiskCodeList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCode))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow = tableParticipantRiskCode.FindByID(entity.ID)
            If Not row Is Nothing Then
                DeletetableParticipantRiskCodePriorityRow(row.GetParticipantRiskCodePriorityRows())
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the given rows and, before each, its related priority rows.
    ''' </summary>
    Private Sub DeletetableParticipantRiskCodeRow(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow())
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow In rows
            DeletetableParticipantRiskCodePriorityRow(row.GetParticipantRiskCodePriorityRows())
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Writes the entity's code list into the table, then applies ParticipantRiskCodeDeletedList.
    ''' Deletions run last, so an ID present in both lists ends up deleted.
    ''' </summary>
    Private Sub LoadParticipantRiskCodeList(ByVal tableParticipantRiskCode As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeDataTable)

        ' If(...) substitutes an empty list when the property is Nothing, for example after
        ' deserialization skipped the initializer.
        For Each obj As ParticipantRiskCode In If(_entity.ParticipantRiskCodeList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCode))
            ' Select Case True takes the first true case, so an object flagged both new and
            ' changed follows the new path only. An object that is neither writes nothing to its
            ' own row.
            Select Case True
                Case obj.isNew
                    ' A new object whose ID already has a row overwrites that row instead of
                    ' adding another, which would clash on the ID key that FindByID searches.
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow = tableParticipantRiskCode.FindByID(obj.ID)
                    If row Is Nothing Then
                        row = tableParticipantRiskCode.NewRow()
                        UpdatetableParticipantRiskCodeRow(row, obj)
                        tableParticipantRiskCode.AddParticipantRiskCodeRow(row)
                    Else
                        UpdatetableParticipantRiskCodeRow(row, obj)
                    End If
                Case obj.isChanged
                    ' A changed object with no row is skipped silently rather than inserted.
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodeRow = tableParticipantRiskCode.FindByID(obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableParticipantRiskCodeRow(row, obj)
                    End If
            End Select
            ' Children are synchronized only when the parent row now exists. A changed parent with
            ' no row therefore has its priority edits and deletions skipped, while an unchanged
            ' parent with a row still has them applied.
            If Not tableParticipantRiskCode.FindByID(obj.ID) Is Nothing Then
                ' The priority table is reached through the parent table's DataSet, so it belongs
                ' to the same RiskDataset instance that was passed in.
                Dim tableParticipantRiskCodePriority As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityDataTable = CType(tableParticipantRiskCode.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset).ParticipantRiskCodePriority
                LoadParticipantRiskCodePriorityList(obj.ParticipantRiskCodePriorityList, obj.ParticipantRiskCodePriorityDeletedList, tableParticipantRiskCodePriority)
            End If
        Next

        DeletetableParticipantRiskCodeRow(_entity.ParticipantRiskCodeDeletedList, tableParticipantRiskCode)

    End Sub

    ''' <summary>
    ''' Maps priority rows into the list owned by the parent object, appending to whatever the list
    ''' already holds.
    ''' </summary>
    Private Sub LoadParticipantRiskCodePriority(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow(), ByVal ParticipantRiskCodePriorityList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority))

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow In rows

            Dim obj As New ParticipantRiskCodePriority()
            obj.ID = row.ID
            obj.PRC_ID = row.PRC_ID
            obj.ParticipantTypeCd = row.ParticipantTypeCd
            obj.RiskPrtyNr = row.RiskPrtyNr
            obj.HighRiskIn = row.HighRiskIn
            obj.Status = row.Status
            obj.InsertStfpID = row.InsertStfpID
            obj.InsertDt = row.InsertDt
            obj.ModifyStfpID = row.ModifyStfpID
            obj.ModifyDt = row.ModifyDt

            ParticipantRiskCodePriorityList.Add(obj)

        Next

    End Sub

    ''' <summary>
    ''' Follows the same timestamp rule as the parent update: new objects get UtcNow for InsertDt
    ''' and ModifyDt, and changed objects get UtcNow for ModifyDt.
    ''' </summary>
    Private Sub UpdatetableParticipantRiskCodePriorityRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow, ByVal obj As ParticipantRiskCodePriority)

        row.ID = obj.ID
        row.PRC_ID = obj.PRC_ID
        row.ParticipantTypeCd = obj.ParticipantTypeCd
        row.RiskPrtyNr = obj.RiskPrtyNr
        row.HighRiskIn = obj.HighRiskIn
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then row.InsertDt = Date.UtcNow Else row.InsertDt = obj.InsertDt
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged Or obj.isNew Then row.ModifyDt = Date.UtcNow Else row.ModifyDt = obj.ModifyDt

    End Sub

    ''' <summary>
    ''' Removes priority rows by the IDs in the deleted list, ignoring IDs that have no row and
    ''' treating a Nothing list as empty.
    ''' </summary>
    Private Sub DeletetableParticipantRiskCodePriorityRow(ByVal ParticipantRiskCodePriorityList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority), ByVal tableParticipantRiskCodePriority As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityDataTable)
        For Each entity As ParticipantRiskCodePriority In If(ParticipantRiskCodePriorityList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow = tableParticipantRiskCodePriority.FindByID(entity.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub

    Private Sub DeletetableParticipantRiskCodePriorityRow(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow())
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Child counterpart of LoadParticipantRiskCodeList. It adds or overwrites new objects, updates
    ''' changed ones that have rows, and then deletes the rows listed in the deleted list, in that
    ''' order.
    ''' </summary>
    Private Sub LoadParticipantRiskCodePriorityList(ByVal ParticipantRiskCodePriorityList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority), ByVal ParticipantRiskCodePriorityDeletedList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority), ByVal tableParticipantRiskCodePriority As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityDataTable)

        For Each obj As ParticipantRiskCodePriority In If(ParticipantRiskCodePriorityList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantRiskCodePriority))
            Select Case True
                ' The new case wins over changed because Select Case True stops at the first
                ' match.
                Case obj.isNew
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow = tableParticipantRiskCodePriority.FindByID(obj.ID)
                    If row Is Nothing Then
                        row = tableParticipantRiskCodePriority.NewRow()
                        UpdatetableParticipantRiskCodePriorityRow(row, obj)
                        tableParticipantRiskCodePriority.AddParticipantRiskCodePriorityRow(row)
                    Else
                        UpdatetableParticipantRiskCodePriorityRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.RiskDataset.ParticipantRiskCodePriorityRow = tableParticipantRiskCodePriority.FindByID(obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableParticipantRiskCodePriorityRow(row, obj)
                    End If
            End Select
            tableParticipantRiskCodePriority.FindByID(obj.ID)
        Next

        ' The deleted list is applied after adds and updates, so it overrides them for a shared
        ' ID.
        DeletetableParticipantRiskCodePriorityRow(ParticipantRiskCodePriorityDeletedList, tableParticipantRiskCodePriority)

    End Sub


End Class
