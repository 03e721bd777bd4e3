' Turns a typed SignaturePadPromptReadonlyDataset into a SignaturePadPromptReadonlyDatasetEntity.
' LoadDatasetIntoCollection creates a fresh entity in the shared _entity field.
' LoadSignaturePadPromptReadonly then walks the table rows and appends one
' SignaturePadPromptReadonly per row to that entity's list, so the private loader must run only
' after _entity is set. The Entity property exposes the same field the load methods write.
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.Base.Exceptions
Partial Public Class SignaturePadPromptReadonlyConvertor
    Private _entity As SignaturePadPromptReadonlyDatasetEntity

    Public Overridable Property Entity() As SignaturePadPromptReadonlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As SignaturePadPromptReadonlyDatasetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As SignaturePadPromptReadonlyDataset) As SignaturePadPromptReadonlyDatasetEntity

        ' Creates a new entity on each call, so a second load replaces the previous result rather
        ' than adding to it; an empty table yields an entity with an empty list.
        _entity = New SignaturePadPromptReadonlyDatasetEntity
        Dim tableSignaturePadPromptReadonly As SignaturePadPromptReadonlyDataset.SignaturePadPromptReadonlyDataTable = thisDataset.SignaturePadPromptReadonly

        ' load the data from the various tables
        LoadSignaturePadPromptReadonly(tableSignaturePadPromptReadonly)

        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As SignaturePadPromptReadonlyDataset, ByVal entity As SignaturePadPromptReadonlyDatasetEntity)

        ' Stores the given entity so that the Entity property returns it.
        _entity = entity

    End Sub

    Private Sub LoadSignaturePadPromptReadonly(ByVal tableSignaturePadPromptReadonly As SignaturePadPromptReadonlyDataset.SignaturePadPromptReadonlyDataTable)

        ' translate from the SignaturePadPromptReadonly table to the SignaturePadPromptReadonlyList
        For Each rowSignaturePadPromptReadonly As SignaturePadPromptReadonlyDataset.SignaturePadPromptReadonlyRow In tableSignaturePadPromptReadonly.Rows
            ' instantiate a new bo
            Dim boSignaturePadPromptReadonly As New SignaturePadPromptReadonly

            ' load the properties
            boSignaturePadPromptReadonly.ID = rowSignaturePadPromptReadonly.ID
            boSignaturePadPromptReadonly.SignatureTypeCd = rowSignaturePadPromptReadonly.SignatureTypeCd
            boSignaturePadPromptReadonly.OutputLanguageCd = rowSignaturePadPromptReadonly.OutputLanguageCd
            boSignaturePadPromptReadonly.DisplayText = rowSignaturePadPromptReadonly.DisplayText
            boSignaturePadPromptReadonly.RecordedDt = rowSignaturePadPromptReadonly.RecordedDt
            boSignaturePadPromptReadonly.EffectiveDt = rowSignaturePadPromptReadonly.EffectiveDt
            ' A typed dataset row throws when a null column is read through its property, so
            ' IsEndDtNull is checked first and a null maps to an empty Nullable.
            If rowSignaturePadPromptReadonly.IsEndDtNull Then
                boSignaturePadPromptReadonly.EndDt = Nothing
            Else
                boSignaturePadPromptReadonly.EndDt = rowSignaturePadPromptReadonly.EndDt
            End If

            ' add the bo to the dataset entity
            _entity.SignaturePadPromptReadonlyList.Add(boSignaturePadPromptReadonly)
        Next

    End Sub

End Class
