Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.SystemAdministration.Datasets.NutritionEducationTitlesDataset
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' Converts between the NutritionEdClass table and NutritionEducationTitlesDatasetEntity. Every
''' call replaces _entity, so two conversions running at once on one instance would overwrite
''' each other's entity.
''' </summary>
Public Class NutritionEducationTitleConvertor

    '***** Entity Property
    Private _entity As NutritionEducationTitlesDatasetEntity
    Public Overridable Property Entity() As NutritionEducationTitlesDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As NutritionEducationTitlesDatasetEntity)
            _entity = value
        End Set
    End Property
#Region "   Dataset <-> BusinessObjectCollection Conversion Functions   "

    '----------------------------------------------------------------------------------
    '***** Conversion Function that Loads all Data from the DataSet into
    '***** populated Collections within a new DatasetEntity
    '----------------------------------------------------------------------------------
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As NutritionEducationTitlesDataset) As NutritionEducationTitlesDatasetEntity

        ' create new entity
        _entity = New NutritionEducationTitlesDatasetEntity
        ' A fresh entity is always built, so whatever Entity held before is dropped and the
        ' deleted list starts empty.
        Dim tblNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassDataTable = thisDataset.NutritionEdClass

        ' load all collections
        ''''''''''''''''''''''''''''''''''
        LoadNutritionEdClass(tblNutritionEdClass)
        ''''''''''''''''''''''''''''''''''

        ' return filled entity
        Return _entity
    End Function

    ''' <summary>
    ''' The table is not cleared first. Rows whose ID is in neither list are left exactly as
    ''' they were.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As NutritionEducationTitlesDataset, ByVal entity As NutritionEducationTitlesDatasetEntity)

        ' set entity
        _entity = entity
        Dim tblNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassDataTable = thisDataset.NutritionEdClass
        ''''''''''''''''''''''''''''''
        LoadNutritionEdClassList(tblNutritionEdClass)
        '''''''''''''''''''''''''''''''

    End Sub


    ' bind the list to the Dataset
    Private Sub LoadNutritionEdClass(ByVal tableNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassDataTable)

        For Each thisrow As NutritionEducationTitlesDataset.NutritionEdClassRow In tableNutritionEdClass.Rows

            ' for each datarow, create an entity BO and bind to list
            Dim obj As New NutritionEdClass
            obj.ID = thisrow.ID
            ' A null LA_ID is carried as Guid.Empty rather than as an empty Nullable.
            ' UpdatetableNutritionEdClassRow turns Guid.Empty back into DBNull, so a null
            ' survives the round trip.
            If thisrow.IsLA_IDNull Then
                obj.LA_ID = New Nullable(Of Guid)(System.Guid.Empty)
            Else
                obj.LA_ID = New Nullable(Of Guid)(thisrow.LA_ID)
            End If
            obj.Name = thisrow.Name
            obj.DisplaySeqNr = thisrow.DisplaySeqNr
            obj.Status = thisrow.Status
            obj.InsertStfpID = thisrow.InsertStfpID
            obj.InsertDt = thisrow.InsertDt
            obj.ModifyStfpID = thisrow.ModifyStfpID
            obj.ModifyDt = thisrow.ModifyDt
            _entity.NutritionEdClassList.Add(obj)

        Next

    End Sub

    ' update the dataset table from the collection
    Private Sub UpdatetableNutritionEdClassRow(ByVal row As NutritionEducationTitlesDataset.NutritionEdClassRow, ByVal obj As NutritionEdClass)

        row.ID = obj.ID
        ' Both a Nullable with no value and Guid.Empty are written as DBNull.
        If obj.LA_ID.HasValue Then
            If Not (obj.LA_ID.Equals(System.Guid.Empty)) Then
                row.LA_ID = obj.LA_ID.Value
            Else
                row.SetLA_IDNull()
            End If
        Else
            row.SetLA_IDNull()
        End If

        row.Name = obj.Name
        row.DisplaySeqNr = obj.DisplaySeqNr
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        ' this field may be blank for a new row
        If obj.isNew Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' ModifyDt is stamped with UTC now for new or changed objects. Any other object has
        ' its own ModifyDt copied unchanged.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    ' delete specified Dataset row(s)
    Private Sub DeletetableNutritionEdClassRow(ByVal NutritionEdClassList As ServiceList(Of NutritionEdClass), ByVal tableNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassDataTable)

        ' Loop, linking to entity items that are maked for deletion
        Dim entityNutritionEdClass As NutritionEdClass
        ' Delete on a row added since the last AcceptChanges removes it from the table at
        ' once. Any other row is only marked Deleted, so the adapter can remove it from the
        ' database.
        For Each entityNutritionEdClass In If(NutritionEdClassList, New ServiceList(Of NutritionEdClass))

            ' get the dataset row via the PK
            Dim rowNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassRow = tableNutritionEdClass.FindByID(entityNutritionEdClass.ID)

            ' if it exists, flag for deletion
            If Not (rowNutritionEdClass Is Nothing) Then
                rowNutritionEdClass.Delete()
            End If
        Next

    End Sub
    ' delete specified Dataset row(s)
    Private Sub DeletetableNutritionEdClassRow(ByVal rows() As NutritionEducationTitlesDataset.NutritionEdClassRow)

        ' Loop, linking to entity items that are maked for deletion
        Dim row As NutritionEducationTitlesDataset.NutritionEdClassRow
        For Each row In rows
            row.Delete()
        Next


    End Sub

    ' Save any objects in the collection to the Dataset
    Private Sub LoadNutritionEdClassList(ByVal tableNutritionEdClass As NutritionEducationTitlesDataset.NutritionEdClassDataTable)

        ' loop all NutritionEdClasss within the Entity's List property
        Dim obj As NutritionEdClass
        For Each obj In If(_entity.NutritionEdClassList, New ServiceList(Of NutritionEdClass))

            ' Select Case True takes the first case that is true, so isNew wins over
            ' isChanged. An object that is neither new nor changed writes nothing.
            Select Case True

                Case obj.isNew ' add a new row to dataset
                    ' retrieve specified row (if exists)
                    Dim row As NutritionEducationTitlesDataset.NutritionEdClassRow = tableNutritionEdClass.FindByID(obj.ID)
                    ' if it doesn't exist
                    If row Is Nothing Then
                        ' then create a new row and load the database table values into the Dataset table
                        row = tableNutritionEdClass.NewRow
                        ' Values are filled before the row is added, so it enters the table
                        ' with its key and columns already set.
                        UpdatetableNutritionEdClassRow(row, obj)
                        tableNutritionEdClass.AddNutritionEdClassRow(row)
                    Else
                        ' update row with values
                        UpdatetableNutritionEdClassRow(row, obj)
                    End If

                ' A changed object whose row is missing is dropped and not inserted.
                Case obj.isChanged ' update an existing row in dataset
                    ' update specified row (if exists)
                    Dim row As NutritionEducationTitlesDataset.NutritionEdClassRow = tableNutritionEdClass.FindByID(obj.ID)
                    ' if it exists
                    If Not row Is Nothing Then
                        UpdatetableNutritionEdClassRow(row, obj)
                    End If

            End Select

        Next
        ' Deletions run after adds and updates, so an ID found in both lists ends up deleted.
        DeletetableNutritionEdClassRow(_entity.NutritionEdClassDeletedList, tableNutritionEdClass)

    End Sub

#End Region 'Dataset <-> Collection Conversion Functions
End Class
