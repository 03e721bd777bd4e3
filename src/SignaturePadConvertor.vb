''' <summary>
''' Converts between the SignaturePadPrompt table of a typed SignaturePadDataset and a
''' SignaturePadDatasetEntity. LoadDatasetIntoCollection builds a new entity from every row.
''' LoadCollectionIntoDataset adds or overwrites new prompts, updates changed ones that have rows,
''' and then deletes the rows listed in SignaturePadPromptDeletedList. Both entry points store the
''' entity in _entity before the private helpers run, and the helpers depend on it.
''' </summary>
Public Class SignaturePadConvertor

    ''' <summary>
    ''' Shared between the entry points and the helpers; each public call replaces it.
    ''' </summary>
    Private _entity As SignaturePadDatasetEntity
    Public Overridable Property Entity() As SignaturePadDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As SignaturePadDatasetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset) As SignaturePadDatasetEntity

        ' A new entity each time, so earlier results are never mixed in.
        _entity = New SignaturePadDatasetEntity()

        Dim tableSignaturePadPrompt As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptDataTable = thisDataset.SignaturePadPrompt
        LoadSignaturePadPrompt(tableSignaturePadPrompt)

        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset, ByVal entity As SignaturePadDatasetEntity)

        _entity = entity

        Dim tableSignaturePadPrompt As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptDataTable = thisDataset.SignaturePadPrompt
        LoadSignaturePadPromptList(tableSignaturePadPrompt)

    End Sub

    Private Sub LoadSignaturePadPrompt(ByVal tableSignaturePadPrompt As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptDataTable)

        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow In tableSignaturePadPrompt.Rows

            Dim obj As New SignaturePadPrompt()
            obj.ID = row.ID
            obj.SignatureTypeCd = row.SignatureTypeCd
            obj.OutputLanguageCd = row.OutputLanguageCd
            obj.DisplayText = row.DisplayText
            obj.InsertStfpID = row.InsertStfpID
            obj.InsertDt = row.InsertDt
            obj.ModifyStfpID = row.ModifyStfpID
            obj.ModifyDt = row.ModifyDt
            obj.RecordedDt = row.RecordedDt
            obj.EffectiveDt = row.EffectiveDt
            ' IsEndDtNull is checked first because reading a null column through a typed row
            ' property throws. A database null becomes Nothing on the object.
            If row.IsEndDtNull Then obj.EndDt = Nothing Else obj.EndDt = row.EndDt

            _entity.SignaturePadPromptList.Add(obj)

        Next

    End Sub

    ''' <summary>
    ''' Stamps timestamps here: a new prompt gets UtcNow for InsertDt and ModifyDt, and a changed
    ''' one gets UtcNow for ModifyDt. RecordedDt and EffectiveDt are copied unchanged.
    ''' </summary>
    Private Sub UpdatetableSignaturePadPromptRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow, ByVal obj As SignaturePadPrompt)

        row.ID = obj.ID
        row.SignatureTypeCd = obj.SignatureTypeCd
        row.OutputLanguageCd = obj.OutputLanguageCd
        row.DisplayText = obj.DisplayText
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then row.InsertDt = Date.UtcNow Else row.InsertDt = obj.InsertDt
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged Or obj.isNew Then row.ModifyDt = Date.UtcNow Else row.ModifyDt = obj.ModifyDt
        row.RecordedDt = obj.RecordedDt
        row.EffectiveDt = obj.EffectiveDt
        ' A missing EndDt is written as a database null through SetEndDtNull, the reverse of the
        ' read in LoadSignaturePadPrompt.
        If obj.EndDt.HasValue Then row.EndDt = obj.EndDt.Value Else row.SetEndDtNull()

    End Sub

    ''' <summary>
    ''' Deletes the rows matching the listed IDs. Missing rows are skipped, and a Nothing list
    ''' counts as empty.
    ''' </summary>
    Private Sub DeletetableSignaturePadPromptRow(ByVal SignaturePadPromptList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of SignaturePadPrompt), ByVal tableSignaturePadPrompt As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptDataTable)
        For Each entity As SignaturePadPrompt In If(SignaturePadPromptList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of SignaturePadPrompt))
            Dim row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow = tableSignaturePadPrompt.FindByID(entity.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub

    Private Sub DeletetableSignaturePadPromptRow(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow())
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' The deleted list is applied after all adds and updates, so an ID present in both lists ends
    ''' up removed.
    ''' </summary>
    Private Sub LoadSignaturePadPromptList(ByVal tableSignaturePadPrompt As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptDataTable)

        For Each obj As SignaturePadPrompt In If(_entity.SignaturePadPromptList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of SignaturePadPrompt))
            ' The first true case wins: new takes precedence over changed, and an object that is
            ' neither leaves its row alone.
            Select Case True
                Case obj.isNew
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow = tableSignaturePadPrompt.FindByID(obj.ID)
                    ' The row is added only when no row with this ID exists. Otherwise it is
                    ' overwritten in place, which avoids a duplicate ID.
                    If row Is Nothing Then
                        row = tableSignaturePadPrompt.NewRow()
                        UpdatetableSignaturePadPromptRow(row, obj)
                        tableSignaturePadPrompt.AddSignaturePadPromptRow(row)
                    Else
                        UpdatetableSignaturePadPromptRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.SignaturePadDataset.SignaturePadPromptRow = tableSignaturePadPrompt.FindByID(obj.ID)
                    ' A changed prompt with no row is not inserted.
                    If Not row Is Nothing Then
                        UpdatetableSignaturePadPromptRow(row, obj)
                    End If
            End Select
            tableSignaturePadPrompt.FindByID(obj.ID)
        Next

        DeletetableSignaturePadPromptRow(_entity.SignaturePadPromptDeletedList, tableSignaturePadPrompt)

    End Sub


End Class
