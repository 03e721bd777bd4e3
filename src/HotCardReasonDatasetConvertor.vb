' Builds a HotCardReasonDatasetEntity from a typed HotCardReasonDataset by copying each row of its
' HotCardReasonReadOnly table into a HotCardReasonReadOnly object. Both public methods write the
' shared _entity field, which the Entity property exposes. The private loader appends to that
' field, so it only works after a public method has set it.
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class HotCardReasonDatasetConvertor

    Private _entity As HotCardReasonDatasetEntity

    Public Overridable Property Entity() As HotCardReasonDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As HotCardReasonDatasetEntity)
            _entity = value
        End Set
    End Property

    ''' <summary>
    ''' Each call replaces _entity with a new entity, so an entity returned earlier is no longer the
    ''' one Entity returns. An empty table yields an entity with an empty list, and a Nothing
    ''' dataset throws NullReferenceException when the With block reads its table.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As Datasets.HotCardReasonDataset) As HotCardReasonDatasetEntity

        'Create the Entity
        _entity = New HotCardReasonDatasetEntity

        With thisDataset

                LoadHotCardReasonReadOnly(.HotCardReasonReadOnly)

        End With

        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As Datasets.HotCardReasonDataset, ByVal entity As HotCardReasonDatasetEntity)

        'Set shared Entity
        _entity = entity

    End Sub

        Private Sub LoadHotCardReasonReadOnly(ByVal tableHotCardReasonReadOnly As Datasets.HotCardReasonDataset.HotCardReasonReadOnlyDataTable)

        ' One object per row, appended in table order. A row marked Deleted throws when its values
        ' are read, and typed-row getters throw StrongTypingException on a DBNull cell by default.
        For Each rowHotCardReasonReadOnly As Datasets.HotCardReasonDataset.HotCardReasonReadOnlyRow In tableHotCardReasonReadOnly.Rows
            Dim objHotCardReasonReadOnly As New HotCardReasonReadOnly
            objHotCardReasonReadOnly.ID = rowHotCardReasonReadOnly.ID
            objHotCardReasonReadOnly.Name = rowHotCardReasonReadOnly.Name
            objHotCardReasonReadOnly.HotCardReasonCd = rowHotCardReasonReadOnly.HotCardReasonCd
            objHotCardReasonReadOnly.PermanentIn = rowHotCardReasonReadOnly.PermanentIn

            objHotCardReasonReadOnly.Status = rowHotCardReasonReadOnly.Status
            _entity.HotCardReasonReadOnlyList.Add(objHotCardReasonReadOnly)
        Next
    End Sub

End Class
