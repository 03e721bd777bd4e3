' Reads a typed read-only clinic educator table into ClinicEducatorReadOnly objects on a
' ClinicEdudatorReadOnlyDatasetEntity. LoadDatasetIntoCollection puts a fresh entity in _entity
' before calling LoadClinicEducatorReadOnly, which appends one object per row;
' LoadCollectionIntoDataset only records the entity it is given.
Option Strict On
Option Explicit On
Option Compare Binary

Imports TALMEBEX.Services.SystemAdministration.Datasets


Public Class ClinicEducatorReadOnlyConvertor

    #Region "Entity Batch Property"

    Private _entity As ClinicEdudatorReadOnlyDatasetEntity

    Public Overridable Property Entity() As ClinicEdudatorReadOnlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal Value As ClinicEdudatorReadOnlyDatasetEntity)
             _entity = Value
        End Set
    End Property

    #End Region

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As ClinicEdudatorReadOnlyDataset) As ClinicEdudatorReadOnlyDatasetEntity
        ' Replacing the entity first is what keeps the loader from appending to a previous call's
        ' list.
        _entity = New ClinicEdudatorReadOnlyDatasetEntity
        Dim tableClinicEducatorReadOnly As ClinicEdudatorReadOnlyDataset.ClinicEducatorReadOnlyDataTable = thisDataset.ClinicEducatorReadOnly
        LoadClinicEducatorReadOnly(tableClinicEducatorReadOnly)

        LoadDatasetIntoCollection = _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As ClinicEdudatorReadOnlyDataset, ByVal entity As ClinicEdudatorReadOnlyDatasetEntity)
        _entity = entity

    End Sub

    Private Sub LoadClinicEducatorReadOnly(ByVal tableClinicEducatorReadOnly As ClinicEdudatorReadOnlyDataset.ClinicEducatorReadOnlyDataTable)
        For Each row As ClinicEdudatorReadOnlyDataset.ClinicEducatorReadOnlyRow In tableClinicEducatorReadOnly.Rows
            Dim obj As New ClinicEducatorReadOnly()
            obj.ID = row.ID
            obj.Cln_ID = row.Cln_ID
            ' Name is the only column checked for DBNull; ID, Cln_ID and Status are read directly
            ' and must hold values.
            If (row.IsNameNull) Then
                obj.Name = Nothing
            Else
                obj.Name = row.Name
            End If
            obj.Status = row.Status

            _entity.ClinicEducatorReadOnlyList.Add(obj)
        Next

    End Sub

End Class
