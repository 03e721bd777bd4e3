' Converts between the IncomeGuidelineRO table of an IncomeGuidelinesReadOnlyDataset and an
' IncomeGuidelinesReadOnlyDatasetEntity. Loading creates one IncomeGuidelineRO per row. Saving
' adds or overwrites rows for new and changed objects, then deletes rows for the entity's deleted
' list. Both public methods store their entity in the shared _entity field first, because the
' private routines read and fill it. Unlike IncomeGuidelineConvertor, field copying stamps no
' audit times.
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class IncomeGuidelinesReadOnlyConvertor

    Private _entity As IncomeGuidelinesReadOnlyDatasetEntity


    Public Overridable Property Entity() As IncomeGuidelinesReadOnlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As IncomeGuidelinesReadOnlyDatasetEntity)
            _entity = value
        End Set
    End Property


    ''' <summary>
    ''' Replaces _entity with a fresh entity on each call and returns it. An empty table gives an
    ''' empty list, and the dataset is not modified.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As Datasets.IncomeGuidelinesReadOnlyDataset) As IncomeGuidelinesReadOnlyDatasetEntity

        'Create the Entity
        _entity = New IncomeGuidelinesReadOnlyDatasetEntity

        With thisDataset

                LoadIncomeGuidelineRO(.IncomeGuidelineRO)

        End With

        Return _entity

    End Function

    ''' <summary>
    ''' Storing the entity first is required because LoadIncomeGuidelineROList reads both lists from
    ''' _entity. Row states stay pending, since nothing here accepts the changes.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As Datasets.IncomeGuidelinesReadOnlyDataset, ByVal entity As IncomeGuidelinesReadOnlyDatasetEntity)

        'Set shared Entity
        _entity = entity

        With thisDataset
                LoadIncomeGuidelineROList(.IncomeGuidelineRO)
        End With

    End Sub

        Private Sub LoadIncomeGuidelineRO(ByVal tableIncomeGuidelineRO As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRODataTable)

        ' Rows become objects in table order. Reading a row marked Deleted, or a DBNull cell
        ' through a typed getter, throws.
        For Each rowIncomeGuidelineRO As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRORow In tableIncomeGuidelineRO.Rows
            Dim objIncomeGuidelineRO As New IncomeGuidelineRO
            objIncomeGuidelineRO.ID = rowIncomeGuidelineRO.ID
            objIncomeGuidelineRO.FamilySizeQt = rowIncomeGuidelineRO.FamilySizeQt
            objIncomeGuidelineRO.AnnualAmt = rowIncomeGuidelineRO.AnnualAmt
            objIncomeGuidelineRO.TwiceMonthlyAmt = rowIncomeGuidelineRO.TwiceMonthlyAmt
            objIncomeGuidelineRO.MonthlyAmt = rowIncomeGuidelineRO.MonthlyAmt
            objIncomeGuidelineRO.BiWeeklyAmt = rowIncomeGuidelineRO.BiWeeklyAmt
            objIncomeGuidelineRO.WeeklyAmt = rowIncomeGuidelineRO.WeeklyAmt
            objIncomeGuidelineRO.EffectiveDt = rowIncomeGuidelineRO.EffectiveDt

            _entity.IncomeGuidelineROList.Add(objIncomeGuidelineRO)
        Next
    End Sub

    ''' <summary>
    ''' Straight copy of all eight mapped fields, ID included. For a found row, ID is rewritten with
    ''' the value it already has.
    ''' </summary>
    Private Sub UpdatetableIncomeGuidelineRORow(ByVal row As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRORow, ByVal obj As IncomeGuidelineRO)
        row.ID = obj.ID
        row.FamilySizeQt = obj.FamilySizeQt
        row.AnnualAmt = obj.AnnualAmt
        row.TwiceMonthlyAmt = obj.TwiceMonthlyAmt
        row.MonthlyAmt = obj.MonthlyAmt
        row.BiWeeklyAmt = obj.BiWeeklyAmt
        row.WeeklyAmt = obj.WeeklyAmt
        row.EffectiveDt = obj.EffectiveDt

    End Sub

    ''' <summary>
    ''' A Nothing list is treated as empty, and objects whose ID has no row are skipped. Delete
    ''' drops a row added in this session entirely and marks an existing one Deleted.
    ''' </summary>
    Private Sub DeletetableIncomeGuidelineRORow(ByVal IncomeGuidelineROList As ServiceList(Of IncomeGuidelineRO), ByVal tableIncomeGuidelineRO As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRODataTable)
        For Each obj As IncomeGuidelineRO In If(IncomeGuidelineROList, New ServiceList(Of IncomeGuidelineRO))
            Dim row = tableIncomeGuidelineRO.FindByID(obj.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub

        ''' <summary>
        ''' Deletes every row in the array; an empty array is a no-op.
        ''' </summary>
        Private Sub DeletetableIncomeGuidelineRORow(ByVal rows As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRORow())
        For Each row As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRORow In rows
            row.Delete()
        Next
    End Sub


        Private Sub LoadIncomeGuidelineROList(ByVal tableIncomeGuidelineRO As Datasets.IncomeGuidelinesReadOnlyDataset.IncomeGuidelineRODataTable)

            ' The first true Case wins, so an object flagged both new and changed is handled as
            ' new. Unflagged objects leave their rows unchanged.
            For Each obj As IncomeGuidelineRO In If(_entity.IncomeGuidelineROList, New ServiceList(Of IncomeGuidelineRO))

                Select Case True
                    Case obj.isNew
                        ' Checking for an existing key before adding prevents a duplicate-key
                        ' failure. A new object whose ID is already present updates that row
                        ' instead.
                        Dim row = tableIncomeGuidelineRO.FindByID(obj.ID)
                        If row Is Nothing Then
                            row = tableIncomeGuidelineRO.NewRow()
                            UpdatetableIncomeGuidelineRORow(row, obj)
                            tableIncomeGuidelineRO.AddIncomeGuidelineRORow(row)
                        Else
                            UpdatetableIncomeGuidelineRORow(row, obj)
                        End If
                    ' A changed object whose row is missing is ignored rather than inserted.
                    Case obj.isChanged
                        Dim row = tableIncomeGuidelineRO.FindByID(obj.ID)
                        If Not row Is Nothing Then
                            UpdatetableIncomeGuidelineRORow(row, obj)
                        End If

                End Select
                tableIncomeGuidelineRO.FindByID(obj.ID)
            Next

            ' Runs after all adds and updates, so deletion wins for any ID in both lists. For
            ' example, a new object also in the deleted list is added and then removed again.
            DeletetableIncomeGuidelineRORow(_entity.IncomeGuidelineRODeletedList, tableIncomeGuidelineRO)

        End Sub

    End Class
