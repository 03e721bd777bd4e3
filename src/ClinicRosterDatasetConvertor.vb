Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

''' <summary>
''' Copies a ClinicRosterDatasetEntity to and from a typed ClinicRosterDataset. Both public
''' methods replace the held entity, so one instance should serve one call at a time.
''' </summary>
Public Class ClinicRosterDatasetConvertor

  Private _entity As ClinicRosterDatasetEntity

  Public Overridable Property Entity() As ClinicRosterDatasetEntity
    Get
      Return _entity
    End Get
    Set(ByVal Value As ClinicRosterDatasetEntity)
      _entity = Value
    End Set
  End Property

  ''' <summary>
  ''' Always starts from a new entity, so the lists hold exactly the rows now in the tables and
  ''' the deleted lists come back empty. Every row is read, so no row may be marked Deleted,
  ''' because reading one throws DeletedRowInaccessibleException.
  ''' </summary>
  Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.ClinicRosterDataset) As ClinicRosterDatasetEntity

    _entity = New ClinicRosterDatasetEntity

    Dim tableClinicRosterFamily As ClinicRosterDataset.ClinicRosterFamilyDataTable = thisDataset.ClinicRosterFamily
    LoadClinicRosterFamily(tableClinicRosterFamily)
    Dim tableClinicRosterMember As ClinicRosterDataset.ClinicRosterMemberDataTable = thisDataset.ClinicRosterMember
    LoadClinicRosterMember(tableClinicRosterMember)
    Dim tableForwardFacingID As ClinicRosterDataset.ForwardFacingIDDataTable = thisDataset.ForwardFacingID
    LoadForwardFacingID(tableForwardFacingID)

    Return _entity

  End Function

  ''' <summary>
  ''' Only changes the in-memory tables by adding, overwriting or marking rows for deletion.
  ''' Nothing reaches the database until the dataset goes through an adapter's Update. A
  ''' Nothing list is treated as empty.
  ''' </summary>
  Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.ClinicRosterDataset, ByVal entity As ClinicRosterDatasetEntity)

    _entity = entity

    Dim tableClinicRosterFamily As ClinicRosterDataset.ClinicRosterFamilyDataTable = thisDataset.ClinicRosterFamily
    LoadClinicRosterFamilyList(tableClinicRosterFamily)
    Dim tableClinicRosterMember As ClinicRosterDataset.ClinicRosterMemberDataTable = thisDataset.ClinicRosterMember
    LoadClinicRosterMemberList(tableClinicRosterMember)
    Dim tableForwardFacingID As ClinicRosterDataset.ForwardFacingIDDataTable = thisDataset.ForwardFacingID
    LoadForwardFacingIDList(tableForwardFacingID)

  End Sub


  Private Sub LoadClinicRosterFamily(ByVal tableClinicRosterFamily As ClinicRosterDataset.ClinicRosterFamilyDataTable)

    For Each row As ClinicRosterDataset.ClinicRosterFamilyRow In tableClinicRosterFamily.Rows

      Dim obj As New ClinicRosterFamily

      obj.ID = row.ID
      obj.Cln_ID = row.Cln_ID
      ' The null check must come first, because the typed getter throws StrongTypingException on
      ' a DBNull column.
      If row.IsFFFamilyIDNull Then
        obj.FFFamilyID = Nothing
      Else
        obj.FFFamilyID = row.FFFamilyID
      End If
      obj.InsertStfpID = row.InsertStfpID
      obj.InsertDt = row.InsertDt

      _entity.ClinicRosterFamilyList.Add(obj)

    Next

  End Sub

  Private Sub UpdatetableClinicRosterFamilyRow(ByVal row As ClinicRosterDataset.ClinicRosterFamilyRow, ByVal obj As ClinicRosterFamily)

    ' On a found row this writes the same key back; on a new row it sets the key that FindByID
    ' looks up later.
    row.ID = obj.ID
    row.Cln_ID = obj.Cln_ID
    If obj.FFFamilyID.HasValue Then
      row.FFFamilyID = obj.FFFamilyID.Value
    Else
      row.SetFFFamilyIDNull()
    End If
    row.InsertStfpID = obj.InsertStfpID
    ' A new object always gets the current UTC time, replacing any InsertDt the caller sent. An
    ' existing one keeps its own, so an update never moves the insert date.
    If obj.isNew Then
      row.InsertDt = Date.UtcNow
    Else
      row.InsertDt = obj.InsertDt
    End If

  End Sub

  Private Sub DeletetableClinicRosterFamilyRow(ByVal ClinicRosterFamilyList As ServiceList(Of ClinicRosterFamily), ByVal tableClinicRosterFamily As ClinicRosterDataset.ClinicRosterFamilyDataTable)
    For Each obj As ClinicRosterFamily In If(ClinicRosterFamilyList, New ServiceList(Of ClinicRosterFamily))
      Dim row As ClinicRosterDataset.ClinicRosterFamilyRow
      ' IDs not in the table are skipped. Delete removes a row still in the Added state outright
      ' and only marks other rows Deleted, so the adapter issues the database delete.
      row = tableClinicRosterFamily.FindByID(obj.ID)
      If Not row Is Nothing Then
        row.Delete()
      End If
    Next
  End Sub

  ''' <summary>
  ''' Deletes every row given, with no lookup, under the same Added versus Deleted rule.
  ''' </summary>
  Private Sub DeletetableClinicRosterFamilyRow(ByVal rows() As ClinicRosterDataset.ClinicRosterFamilyRow)
    For Each row As ClinicRosterDataset.ClinicRosterFamilyRow In rows
      row.Delete()
    Next
  End Sub

  Private Sub LoadClinicRosterFamilyList(ByVal tableClinicRosterFamily As ClinicRosterDataset.ClinicRosterFamilyDataTable)

    Dim filterTypeAdd As Boolean = True
    Dim filterTypeChange As Boolean = True

    ' Deletes run after this loop, so an ID found in both the list and the deleted list ends up
    ' deleted.
    For Each obj As ClinicRosterFamily In If(_entity.ClinicRosterFamilyList, New ServiceList(Of ClinicRosterFamily))
      ' The If/ElseIf lets isNew win: a new object that is also changed takes only the add path.
      ' Objects that are neither new nor changed leave their row untouched.
      If filterTypeAdd = obj.isNew Then
        Dim row As ClinicRosterDataset.ClinicRosterFamilyRow

        ' A new object whose ID is already in the table overwrites that row, since adding a
        ' second row with the same key would throw ConstraintException.
        row = tableClinicRosterFamily.FindByID(obj.ID)
        If row Is Nothing Then
          ' The row is filled before it is added, so the key and non-null checks run on complete
          ' data.
          row = CType(tableClinicRosterFamily.NewRow, ClinicRosterDataset.ClinicRosterFamilyRow)
          UpdatetableClinicRosterFamilyRow(row, obj)
          tableClinicRosterFamily.AddClinicRosterFamilyRow(row)
        Else
          UpdatetableClinicRosterFamilyRow(row, obj)
        End If

      ElseIf filterTypeChange = obj.isChanged Then
        Dim row As ClinicRosterDataset.ClinicRosterFamilyRow
        ' A changed object with no matching row is passed over without error.
        row = tableClinicRosterFamily.FindByID(obj.ID)
        If Not row Is Nothing Then
          UpdatetableClinicRosterFamilyRow(row, obj)
        End If
      End If

      ' this code needs to be used only if GenerateDatasetLoadWithUpdates
      ' is checked in the template property pages.  It handles the
      ' case where both a parent and child object are new, using 
      ' identity columns - in which case the ID of the parent will be 
      ' updated when the parent row is updated by the stored procedure
      ' when we call .Update(), so we need to refind the original.

      tableClinicRosterFamily.FindByID(obj.ID)


    Next

    ' now remove any of our deleted rows from the dataset.
    DeletetableClinicRosterFamilyRow(_entity.ClinicRosterFamilyDeletedList, tableClinicRosterFamily)

  End Sub
  Private Sub LoadClinicRosterMember(ByVal tableClinicRosterMember As ClinicRosterDataset.ClinicRosterMemberDataTable)

    For Each row As ClinicRosterDataset.ClinicRosterMemberRow In tableClinicRosterMember.Rows

      Dim obj As New ClinicRosterMember

      obj.ID = row.ID
      obj.Cln_ID = row.Cln_ID
      ' Read without a null check, so FFMemberID must hold a value in every row.
      obj.FFMemberID = row.FFMemberID
      obj.InsertStfpID = row.InsertStfpID
      obj.InsertDt = row.InsertDt

      _entity.ClinicRosterMemberList.Add(obj)

    Next

  End Sub

  Private Sub UpdatetableClinicRosterMemberRow(ByVal row As ClinicRosterDataset.ClinicRosterMemberRow, ByVal obj As ClinicRosterMember)

    row.ID = obj.ID
    row.Cln_ID = obj.Cln_ID
    row.FFMemberID = obj.FFMemberID
    row.InsertStfpID = obj.InsertStfpID
    If obj.isNew Then
      row.InsertDt = Date.UtcNow
    Else
      row.InsertDt = obj.InsertDt
    End If

  End Sub

  Private Sub DeletetableClinicRosterMemberRow(ByVal ClinicRosterMemberList As ServiceList(Of ClinicRosterMember), ByVal tableClinicRosterMember As ClinicRosterDataset.ClinicRosterMemberDataTable)
    For Each obj As ClinicRosterMember In If(ClinicRosterMemberList, New ServiceList(Of ClinicRosterMember))
      Dim row As ClinicRosterDataset.ClinicRosterMemberRow
      row = tableClinicRosterMember.FindByID(obj.ID)
      If Not row Is Nothing Then
        row.Delete()
      End If
    Next
  End Sub

  Private Sub DeletetableClinicRosterMemberRow(ByVal rows() As ClinicRosterDataset.ClinicRosterMemberRow)
    For Each row As ClinicRosterDataset.ClinicRosterMemberRow In rows
      row.Delete()
    Next
  End Sub

  Private Sub LoadClinicRosterMemberList(ByVal tableClinicRosterMember As ClinicRosterDataset.ClinicRosterMemberDataTable)

    Dim filterTypeAdd As Boolean = True
    Dim filterTypeChange As Boolean = True

    ' Same add, change and delete rules as for families.
    For Each obj As ClinicRosterMember In If(_entity.ClinicRosterMemberList, New ServiceList(Of ClinicRosterMember))
      If filterTypeAdd = obj.isNew Then
        Dim row As ClinicRosterDataset.ClinicRosterMemberRow

        row = tableClinicRosterMember.FindByID(obj.ID)
        If row Is Nothing Then
          row = CType(tableClinicRosterMember.NewRow, ClinicRosterDataset.ClinicRosterMemberRow)
          UpdatetableClinicRosterMemberRow(row, obj)
          tableClinicRosterMember.AddClinicRosterMemberRow(row)
        Else
          UpdatetableClinicRosterMemberRow(row, obj)
        End If

      ElseIf filterTypeChange = obj.isChanged Then
        Dim row As ClinicRosterDataset.ClinicRosterMemberRow
        row = tableClinicRosterMember.FindByID(obj.ID)
        If Not row Is Nothing Then
          UpdatetableClinicRosterMemberRow(row, obj)
        End If
      End If

      ' this code needs to be used only if GenerateDatasetLoadWithUpdates
      ' is checked in the template property pages.  It handles the
      ' case where both a parent and child object are new, using 
      ' identity columns - in which case the ID of the parent will be 
      ' updated when the parent row is updated by the stored procedure
      ' when we call .Update(), so we need to refind the original.

      tableClinicRosterMember.FindByID(obj.ID)


    Next

    ' now remove any of our deleted rows from the dataset.
    DeletetableClinicRosterMemberRow(_entity.ClinicRosterMemberDeletedList, tableClinicRosterMember)

  End Sub
  Private Sub LoadForwardFacingID(ByVal tableForwardFacingID As ClinicRosterDataset.ForwardFacingIDDataTable)

    For Each row As ClinicRosterDataset.ForwardFacingIDRow In tableForwardFacingID.Rows

      Dim obj As New ForwardFacingID

      obj.ID = row.ID
      obj.Name = row.Name
      obj.LastID = row.LastID
      ' Only CurrentLimit, NextStartPoint and NextLimit are checked for null; Name, LastID and
      ' the two reserve counts must hold a value in every row.
      If row.IsCurrentLimitNull Then
        obj.CurrentLimit = Nothing
      Else
        obj.CurrentLimit = row.CurrentLimit
      End If
      If row.IsNextStartPointNull Then
        obj.NextStartPoint = Nothing
      Else
        obj.NextStartPoint = row.NextStartPoint
      End If
      If row.IsNextLimitNull Then
        obj.NextLimit = Nothing
      Else
        obj.NextLimit = row.NextLimit
      End If
      obj.CacheReserveNr = row.CacheReserveNr
      obj.LaptopReserveNr = row.LaptopReserveNr
      obj.InsertStfpID = row.InsertStfpID
      obj.InsertDt = row.InsertDt

      _entity.ForwardFacingIDList.Add(obj)

    Next

  End Sub

  Private Sub UpdatetableForwardFacingIDRow(ByVal row As ClinicRosterDataset.ForwardFacingIDRow, ByVal obj As ForwardFacingID)

    row.ID = obj.ID
    row.Name = obj.Name
    row.LastID = obj.LastID
    ' Nothing sets the column null, so clearing a value in the object clears it in the row.
    If obj.CurrentLimit.HasValue Then
      row.CurrentLimit = obj.CurrentLimit.Value
    Else
      row.SetCurrentLimitNull()
    End If
    If obj.NextStartPoint.HasValue Then
      row.NextStartPoint = obj.NextStartPoint.Value
    Else
      row.SetNextStartPointNull()
    End If
    If obj.NextLimit.HasValue Then
      row.NextLimit = obj.NextLimit.Value
    Else
      row.SetNextLimitNull()
    End If
    row.CacheReserveNr = obj.CacheReserveNr
    row.LaptopReserveNr = obj.LaptopReserveNr
    row.InsertStfpID = obj.InsertStfpID
    If obj.isNew Then
      row.InsertDt = Date.UtcNow
    Else
      row.InsertDt = obj.InsertDt
    End If

  End Sub

  Private Sub DeletetableForwardFacingIDRow(ByVal ForwardFacingIDList As ServiceList(Of ForwardFacingID), ByVal tableForwardFacingID As ClinicRosterDataset.ForwardFacingIDDataTable)
    For Each obj As ForwardFacingID In If(ForwardFacingIDList, New ServiceList(Of ForwardFacingID))
      Dim row As ClinicRosterDataset.ForwardFacingIDRow
      row = tableForwardFacingID.FindByID(obj.ID)
      If Not row Is Nothing Then
        row.Delete()
      End If
    Next
  End Sub

  Private Sub DeletetableForwardFacingIDRow(ByVal rows() As ClinicRosterDataset.ForwardFacingIDRow)
    For Each row As ClinicRosterDataset.ForwardFacingIDRow In rows
      row.Delete()
    Next
  End Sub

  Private Sub LoadForwardFacingIDList(ByVal tableForwardFacingID As ClinicRosterDataset.ForwardFacingIDDataTable)

    Dim filterTypeAdd As Boolean = True
    Dim filterTypeChange As Boolean = True

    ' Same add, change and delete rules as for families.
    For Each obj As ForwardFacingID In If(_entity.ForwardFacingIDList, New ServiceList(Of ForwardFacingID))
      If filterTypeAdd = obj.isNew Then
        Dim row As ClinicRosterDataset.ForwardFacingIDRow

        row = tableForwardFacingID.FindByID(obj.ID)
        If row Is Nothing Then
          row = CType(tableForwardFacingID.NewRow, ClinicRosterDataset.ForwardFacingIDRow)
          UpdatetableForwardFacingIDRow(row, obj)
          tableForwardFacingID.AddForwardFacingIDRow(row)
        Else
          UpdatetableForwardFacingIDRow(row, obj)
        End If

      ElseIf filterTypeChange = obj.isChanged Then
        Dim row As ClinicRosterDataset.ForwardFacingIDRow
        row = tableForwardFacingID.FindByID(obj.ID)
        If Not row Is Nothing Then
          UpdatetableForwardFacingIDRow(row, obj)
        End If
      End If

      ' this code needs to be used only if GenerateDatasetLoadWithUpdates
      ' is checked in the template property pages.  It handles the
      ' case where both a parent and child object are new, using 
      ' identity columns - in which case the ID of the parent will be 
      ' updated when the parent row is updated by the stored procedure
      ' when we call .Update(), so we need to refind the original.

      tableForwardFacingID.FindByID(obj.ID)


    Next

    ' now remove any of our deleted rows from the dataset.
    DeletetableForwardFacingIDRow(_entity.ForwardFacingIDDeletedList, tableForwardFacingID)

  End Sub


End Class
