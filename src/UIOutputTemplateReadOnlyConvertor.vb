' Turns the rows of a typed output template table into a UIOutputTemplateDatasetEntity holding one
' UIOutputTemplateReadOnly per row. LoadDatasetIntoCollection first replaces Entity with a new
' instance, then the private loader appends to its list, so each call returns only that dataset's
' rows. LoadCollectionIntoDataset stores the given entity and leaves the dataset untouched.
Option Explicit On
Option Strict On

Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

Public Class UIOutputTemplateReadOnlyConvertor
#Region " Public Properties "
    Public Overridable Property Entity() As UIOutputTemplateDatasetEntity
#End Region

#Region " Constructor "
    Public Sub New()

    End Sub

#End Region

#Region " Public Methods "
    Public Overridable Function LoadDatasetIntoCollection(thisDataset As UIOutputTemplateDataset) As UIOutputTemplateDatasetEntity

        ' Done before loading because the loader adds to Me.Entity's list, and Entity is Nothing
        ' until first set.
        Me.Entity = New UIOutputTemplateDatasetEntity
        Dim tableUIOutputTemplateReadOnly As UIOutputTemplateDataset.UIOutputTemplateReadOnlyDataTable
        tableUIOutputTemplateReadOnly = thisDataset.UIOutputTemplateReadOnly
        Me.LoadUIOutputTemplateReadOnly(tableUIOutputTemplateReadOnly)

        Return Entity

    End Function
    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As UIOutputTemplateDataset, _
                                                     entity As UIOutputTemplateDatasetEntity)

        Me.Entity = entity
    End Sub
#End Region

#Region " Private Methods "
    Private Sub LoadUIOutputTemplateReadOnly(tableUIOutputTemplateReadOnly As UIOutputTemplateDataset.UIOutputTemplateReadOnlyDataTable)

        With tableUIOutputTemplateReadOnly

            Dim rows As System.Data.DataRowCollection = .Rows
            For Each row As UIOutputTemplateDataset.UIOutputTemplateReadOnlyRow In rows

                Dim o As New UIOutputTemplateReadOnly
                ' Read without a null test; a typed row getter throws on DBNull, so a null Name or
                ' CSListingCd ends the loop with the earlier rows already added to Entity.
                o.Name = row.Name
                o.CSListingCd = row.CSListingCd
                Me.Entity.UIOutputTemplateReadOnlyList.Add(o)
            Next

        End With

    End Sub
#End Region


End Class
