' Turns the rows of a typed read-only card reader text table into CardReaderTextReadOnly objects
' held by a CardReaderTextReadOnlyDatasetEntity. LoadDatasetIntoCollection creates a fresh entity
' in the shared _entity field, then hands the table to LoadCardReaderTextReadOnly, which appends
' one object per row to that entity's list. LoadCollectionIntoDataset only records the entity it
' is given and leaves the dataset as it is.
Option Strict On
Option Explicit On
Option Compare Binary

Imports TALMEBEX.Services.SystemAdministration.Datasets


Public Class CardReaderTextReadOnlyConvertor

    #Region "Entity Batch Property"

    ''' <summary>
    ''' Shared between the public methods and the private row loader; LoadCardReaderTextReadOnly
    ''' appends to whatever entity this holds, so it must be set before that loader runs.
    ''' </summary>
    Private _entity As CardReaderTextReadOnlyDatasetEntity

    Public Overridable Property Entity() As CardReaderTextReadOnlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal Value As CardReaderTextReadOnlyDatasetEntity)
             _entity = Value
        End Set
    End Property

    #End Region

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As CardReaderTextReadOnlyDataset) As CardReaderTextReadOnlyDatasetEntity
        ' Making a new entity on each call means rows from an earlier load are not carried over
        ' into this result.
        _entity = New CardReaderTextReadOnlyDatasetEntity
        Dim tableCardReaderTextReadOnly As CardReaderTextReadOnlyDataset.CardReaderTextReadOnlyDataTable = thisDataset.CardReaderTextReadOnly
        LoadCardReaderTextReadOnly(tableCardReaderTextReadOnly)

        LoadDatasetIntoCollection = _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As CardReaderTextReadOnlyDataset, ByVal entity As CardReaderTextReadOnlyDatasetEntity)
        _entity = entity

    End Sub

    Private Sub LoadCardReaderTextReadOnly(ByVal tableCardReaderTextReadOnly As CardReaderTextReadOnlyDataset.CardReaderTextReadOnlyDataTable)
        For Each row As CardReaderTextReadOnlyDataset.CardReaderTextReadOnlyRow In tableCardReaderTextReadOnly.Rows
            Dim obj As New CardReaderTextReadOnly()
            obj.ID = row.ID
            obj.OutputLanguageCd = row.OutputLanguageCd
            obj.Type = row.Type
            ' Each of the four optional text columns maps DBNull to Nothing, since reading a null
            ' column through its typed accessor would throw; ID, OutputLanguageCd and Type are
            ' read directly and so must hold values.
            If (row.IsLineOneTextNull) Then
                obj.LineOneText = Nothing
            Else
                obj.LineOneText = row.LineOneText
            End If
            If (row.IsLineTwoTextNull) Then
                obj.LineTwoText = Nothing
            Else
                obj.LineTwoText = row.LineTwoText
            End If
            If (row.IsLineThreeTextNull) Then
                obj.LineThreeText = Nothing
            Else
                obj.LineThreeText = row.LineThreeText
            End If
            If (row.IsLineFourTextNull) Then
                obj.LineFourText = Nothing
            Else
                obj.LineFourText = row.LineFourText
            End If

            ' Objects are appended in the order the table enumerates its rows.
            _entity.CardReaderTextReadOnlyList.Add(obj)
        Next

    End Sub

End Class
