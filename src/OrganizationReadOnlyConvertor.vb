''' <summary>
''' Turns an OrganizationReadOnlyDataset into an OrganizationReadOnlyDatasetEntity.
''' LoadDatasetIntoCollection replaces the held entity with a new one; for each row of the
''' OrganizationReadOnly table it builds an OrganizationReadOnly and appends it to
''' OrganizationReadOnlyList, so the Entity property then returns the same result. A null Cln_ID
''' becomes a Guid.Empty value whose HasValue stays True, and a null WICUseCd becomes String.Empty.
''' ID, Name, OrganizationTypeCd and Status are read without null checks, so those columns must hold
''' values; a table with no rows yields an empty list.
''' </summary>
Public Class OrganizationReadOnlyConvertor

    Private _entity As OrganizationReadOnlyDatasetEntity

    Public Overridable Property Entity() As OrganizationReadOnlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(value As OrganizationReadOnlyDatasetEntity)
            _entity = value
        End Set
    End Property

    Public Overridable Function LoadDatasetIntoCollection(thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationReadOnlyDataset) As OrganizationReadOnlyDatasetEntity
        _entity = New OrganizationReadOnlyDatasetEntity()

        Dim tableOrganizationReadOnly As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationReadOnlyDataset.OrganizationReadOnlyDataTable = thisDataset.OrganizationReadOnly
        LoadOrganizationReadOnly(tableOrganizationReadOnly)

        Return _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationReadOnlyDataset, entity As OrganizationReadOnlyDatasetEntity)
        _entity = entity

    End Sub

    Private Sub LoadOrganizationReadOnly(tableOrganizationReadOnly As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationReadOnlyDataset.OrganizationReadOnlyDataTable)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationReadOnlyDataset.OrganizationReadOnlyRow In tableOrganizationReadOnly.Rows
            Dim objOrganizationReadOnly As New OrganizationReadOnly()
            objOrganizationReadOnly.ID = row.ID
            objOrganizationReadOnly.Name = row.Name
            objOrganizationReadOnly.OrganizationTypeCd = row.OrganizationTypeCd
            If (row.IsCln_IDNull()) Then
                objOrganizationReadOnly.Cln_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objOrganizationReadOnly.Cln_ID = New Nullable(Of Guid)(row.Cln_ID)
            End If
            If (row.IsWICUseCdNull()) Then
                objOrganizationReadOnly.WICUseCd = String.Empty
            Else
                objOrganizationReadOnly.WICUseCd = row.WICUseCd
            End If
            objOrganizationReadOnly.Status = row.Status

            _entity.OrganizationReadOnlyList.Add(objOrganizationReadOnly)
        Next
    End Sub

End Class
