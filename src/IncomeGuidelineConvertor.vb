' Moves income guideline data in both directions between the IncomeGuideline table of an
' IncomeGuidelinesDataset and an IncomeGuidelinesDatasetEntity. Loading turns every row into an
' IncomeGuideline object. Saving walks the entity's list, adds or updates rows for new and changed
' objects through a shared field-copy routine that also stamps audit times, then deletes rows for
' the entity's deleted list. Both directions work through the shared _entity field, which each
' public method sets before the private routines read it.
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class IncomeGuidelineConvertor

    Private _entity As IncomeGuidelinesDatasetEntity

    Public Overridable Property Entity() As IncomeGuidelinesDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As IncomeGuidelinesDatasetEntity)
            _entity = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces _entity on every call and returns it; the dataset's table is only read.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As Datasets.IncomeGuidelinesDataset) As IncomeGuidelinesDatasetEntity

        'Create the Entity
        _entity = New IncomeGuidelinesDatasetEntity

        With thisDataset

                LoadIncomeGuideline(.IncomeGuideline)

        End With

        Return _entity

    End Function

    ''' <summary>
    ''' The entity must be stored first because LoadIncomeGuidelineList takes both of its lists from
    ''' _entity. Rows change only in memory and nothing here accepts the changes, so their Added,
    ''' Modified and Deleted states remain for whatever later saves the dataset.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As Datasets.IncomeGuidelinesDataset, ByVal entity As IncomeGuidelinesDatasetEntity)

        'Set shared Entity
        _entity = entity
        With thisDataset
                LoadIncomeGuidelineList(.IncomeGuideline)
        End With

    End Sub

        Private Sub LoadIncomeGuideline(ByVal tableIncomeGuideline As Datasets.IncomeGuidelinesDataset.IncomeGuidelineDataTable)

        ' One object per row, appended in table order. Reading a row marked Deleted, or a DBNull
        ' cell through a typed getter, throws.
        For Each rowIncomeGuideline As Datasets.IncomeGuidelinesDataset.IncomeGuidelineRow In tableIncomeGuideline.Rows
            Dim objIncomeGuideline As New IncomeGuideline
            objIncomeGuideline.ID = rowIncomeGuideline.ID
            objIncomeGuideline.FamilySizeQt = rowIncomeGuideline.FamilySizeQt
            objIncomeGuideline.AnnualAmt = rowIncomeGuideline.AnnualAmt
            objIncomeGuideline.MonthlyAmt = rowIncomeGuideline.MonthlyAmt
            objIncomeGuideline.TwiceMonthlyAmt = rowIncomeGuideline.TwiceMonthlyAmt
            objIncomeGuideline.BiWeeklyAmt = rowIncomeGuideline.BiWeeklyAmt
            objIncomeGuideline.WeeklyAmt = rowIncomeGuideline.WeeklyAmt
            objIncomeGuideline.InsertStfpID = rowIncomeGuideline.InsertStfpID
            objIncomeGuideline.InsertDt = rowIncomeGuideline.InsertDt
            objIncomeGuideline.ModifyStfpID = rowIncomeGuideline.ModifyStfpID
            objIncomeGuideline.ModifyDt = rowIncomeGuideline.ModifyDt
            objIncomeGuideline.EffectiveDt = rowIncomeGuideline.EffectiveDt

            _entity.IncomeGuidelineList.Add(objIncomeGuideline)
        Next
    End Sub

    ''' <summary>
    ''' Copies every field from the object to the row, except that the two audit times may be
    ''' replaced by the current UTC time.
    ''' </summary>
    Private Sub UpdatetableIncomeGuidelineRow(ByVal row As Datasets.IncomeGuidelinesDataset.IncomeGuidelineRow, ByVal obj As IncomeGuideline)
        row.ID = obj.ID
        row.FamilySizeQt = obj.FamilySizeQt
        row.AnnualAmt = obj.AnnualAmt
        row.MonthlyAmt = obj.MonthlyAmt
        row.TwiceMonthlyAmt = obj.TwiceMonthlyAmt
        row.BiWeeklyAmt = obj.BiWeeklyAmt
        row.WeeklyAmt = obj.WeeklyAmt
        row.InsertStfpID = obj.InsertStfpID

        ' A new object gets the current UTC time as InsertDt; otherwise the object's existing
        ' InsertDt is kept.
        If obj.isNew Then
            row.InsertDt = System.DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If

        row.ModifyStfpID = obj.ModifyStfpID

        ' LoadIncomeGuidelineList calls this only for new or changed objects, so there ModifyDt is
        ' always stamped. InsertDt and ModifyDt come from two separate UtcNow reads and can differ
        ' by a few ticks.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = System.DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
        row.EffectiveDt = obj.EffectiveDt


    End Sub

    ''' <summary>
    ''' Deletes the row for each object whose ID is found and skips IDs with no row; a Nothing list
    ''' counts as empty. DataRow.Delete removes an Added row outright and marks any other row
    ''' Deleted.
    ''' </summary>
    Private Sub DeletetableIncomeGuidelineRow(ByVal IncomeGuidelineList As ServiceList(Of IncomeGuideline), ByVal tableIncomeGuideline As Datasets.IncomeGuidelinesDataset.IncomeGuidelineDataTable)
        For Each obj As IncomeGuideline In If(IncomeGuidelineList, New ServiceList(Of IncomeGuideline))
            Dim row = tableIncomeGuideline.FindByID(obj.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes each row in the given array in turn; an empty array does nothing.
    ''' </summary>
    Private Sub DeletetableIncomeGuidelineRow(ByVal rows() As Datasets.IncomeGuidelinesDataset.IncomeGuidelineRow)
        For Each row As Datasets.IncomeGuidelinesDataset.IncomeGuidelineRow In rows
            row.Delete()
        Next
    End Sub

    Private Sub LoadIncomeGuidelineList(ByVal tableIncomeGuideline As Datasets.IncomeGuidelinesDataset.IncomeGuidelineDataTable)

        ' Select Case True runs the first Case that is true, so an object that is both new and
        ' changed takes the isNew branch. Objects that are neither cause no row change.
        For Each obj As IncomeGuideline In If(_entity.IncomeGuidelineList, New ServiceList(Of IncomeGuideline))

            Select Case True
                Case obj.isNew
                    ' Looking the key up first avoids adding a second row with the same ID, which
                    ' the table's key would reject. A new object whose ID already exists
                    ' overwrites that row instead.
                    Dim row = tableIncomeGuideline.FindByID(obj.ID)
                    If row Is Nothing Then
                        row = tableIncomeGuideline.NewRow()
                        UpdatetableIncomeGuidelineRow(row, obj)
                        tableIncomeGuideline.AddIncomeGuidelineRow(row)
                    Else
                        UpdatetableIncomeGuidelineRow(row, obj)
                    End If
                Case obj.isChanged
                    ' A changed object with no matching row is skipped, not added.
                    Dim row = tableIncomeGuideline.FindByID(obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableIncomeGuidelineRow(row, obj)
                    End If

            End Select
            tableIncomeGuideline.FindByID(obj.ID)
        Next

        ' Deletions run after the adds and updates, so an object in both lists ends with its row
        ' deleted. Example: A is new and absent, B is changed and present, C is unchanged, and the
        ' deleted list holds D, which is present. Then A is added, B updated, C untouched and D
        ' deleted.
        DeletetableIncomeGuidelineRow(_entity.IncomeGuidelineDeletedList, tableIncomeGuideline)

    End Sub

End Class
