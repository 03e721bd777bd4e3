' Converts clinic staffing data between a typed ClinicStaffingProfileDataset and a
' ClinicStaffingProfileDatasetEntity that holds lists of ClinicStaffing objects.
' LoadDatasetIntoCollection builds a fresh entity from the rows of the ClinicStaffing table.
' LoadCollectionIntoDataset goes the other way: it adds or updates a row for each new or changed
' object, then marks rows for deletion. Both public methods store the entity in a shared field
' that the private helpers read, so a helper only sees the entity set by the most recent public
' call.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

Public Class ClinicStaffingProfileConvertor
#Region " Property Variables "
	''' <summary>
	''' Holds the entity being read or written, and is replaced on every public call.
	''' </summary>
	Private _entity As ClinicStaffingProfileDatasetEntity
#End Region
#Region " Public Properties "
	Public Overridable Property Entity() As ClinicStaffingProfileDatasetEntity
		Get
			Return _entity
		End Get
		Set(ByVal Value As ClinicStaffingProfileDatasetEntity)
			_entity = Value
		End Set
	End Property
#End Region
#Region " Public Methods "
	Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As ClinicStaffingProfileDataset) As ClinicStaffingProfileDatasetEntity
		' A new entity is created on each call, so rows from an earlier load are never appended to
		' this result.
		_entity = New ClinicStaffingProfileDatasetEntity
		Dim tableClinicStaffing As ClinicStaffingProfileDataset.ClinicStaffingDataTable = thisDataset.ClinicStaffing
		LoadClinicStaffing(tableClinicStaffing)
		Return _entity
	End Function

	Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As ClinicStaffingProfileDataset, ByVal entity As ClinicStaffingProfileDatasetEntity)
		' Stored so that LoadClinicStaffingList can reach both the active list and the deleted
		' list of this entity.
		_entity = entity
		Dim tableClinicStaffing As ClinicStaffingProfileDataset.ClinicStaffingDataTable = thisDataset.ClinicStaffing
		LoadClinicStaffingList(tableClinicStaffing)
	End Sub

#End Region

#Region " Methods to load the collection from the dataset "
	Private Sub LoadClinicStaffing(ByVal tableClinicStaffing As ClinicStaffingProfileDataset.ClinicStaffingDataTable)
		Dim rows As DataRowCollection = tableClinicStaffing.Rows
		For Each row As ClinicStaffingProfileDataset.ClinicStaffingRow In rows
			Dim obj As New ClinicStaffing
			obj.ID = row.ID
			obj.Cln_ID = row.Cln_ID
			obj.StaffTypeCd = row.StaffTypeCd
			' Null columns map to Nothing, so a row with no FTE loads as an empty nullable rather
			' than throwing on the typed accessor.
			If (row.IsFTENull) Then
				obj.FTE = Nothing
			Else
				obj.FTE = row.FTE
			End If
			If (row.IsExplanationNull) Then
				obj.Explanation = Nothing
			Else
				obj.Explanation = row.Explanation
			End If
			obj.InsertStfpID = row.InsertStfpID
			obj.InsertDt = row.InsertDt
			obj.ModifyStfpID = row.ModifyStfpID
			obj.ModifyDt = row.ModifyDt
			_entity.ClinicStaffingList.Add(obj)
		Next
	End Sub
#End Region

#Region " Methods to save the collection to the dataset "
	Private Sub UpdatetableClinicStaffingRow(ByVal row As ClinicStaffingProfileDataset.ClinicStaffingRow, ByVal obj As ClinicStaffing)
		row.ID = obj.ID
		row.Cln_ID = obj.Cln_ID
		row.StaffTypeCd = obj.StaffTypeCd
		' Both empty and Nothing Explanation values are written as null, so an Explanation of ""
		' reloads as Nothing.
		If (obj.FTE.HasValue) Then row.FTE = obj.FTE.Value Else row.SetFTENull()
		If (Not String.IsNullOrEmpty(obj.Explanation)) Then row.Explanation = obj.Explanation Else row.SetExplanationNull()
		row.InsertStfpID = obj.InsertStfpID
		' New objects are stamped with the current UTC time, and other objects keep the time they
		' loaded with. ModifyDt below is stamped when the object is either new or changed.
		If (obj.isNew) Then row.InsertDt = Date.UtcNow Else row.InsertDt = obj.InsertDt
		row.ModifyStfpID = obj.ModifyStfpID
		If (obj.isChanged Or obj.isNew) Then row.ModifyDt = Date.UtcNow Else row.ModifyDt = obj.ModifyDt
	End Sub

	Private Sub DeletetableClinicStaffingRow(ByVal ClinicStaffingList As ServiceList(Of ClinicStaffing), ByVal tableClinicStaffing As ClinicStaffingProfileDataset.ClinicStaffingDataTable)
		For Each obj As ClinicStaffing In If(ClinicStaffingList, New ServiceList(Of ClinicStaffing))
			' Objects whose ID has no row in the table are skipped silently.
			Dim row As ClinicStaffingProfileDataset.ClinicStaffingRow = tableClinicStaffing.FindByID(obj.ID)
			If (row IsNot Nothing) Then row.Delete()
		Next
	End Sub
	''' <summary>
	''' Deletes every row passed in, with no check on the objects.
	''' </summary>
	Private Sub DeletetableClinicStaffingRow(ByVal rows As ClinicStaffingProfileDataset.ClinicStaffingRow())
		For Each row As ClinicStaffingProfileDataset.ClinicStaffingRow In rows
			row.Delete()
		Next
	End Sub

	Private Sub LoadClinicStaffingList(ByVal tableClinicStaffing As ClinicStaffingProfileDataset.ClinicStaffingDataTable)
		' A Nothing list is treated as empty.
		For Each obj As ClinicStaffing In If(_entity.ClinicStaffingList, New ServiceList(Of ClinicStaffing))
			' The first true case wins, so an object flagged both new and changed takes the new
			' branch. Objects with neither flag leave their rows untouched.
			Select Case True
				Case obj.isNew
					' If a row with this ID already exists, it is updated in place rather than
					' added a second time under the same key.
					Dim row As ClinicStaffingProfileDataset.ClinicStaffingRow = tableClinicStaffing.FindByID(obj.ID)
					If (row Is Nothing) Then
						row = CType(tableClinicStaffing.NewRow, ClinicStaffingProfileDataset.ClinicStaffingRow)
						UpdatetableClinicStaffingRow(row, obj)
						tableClinicStaffing.AddClinicStaffingRow(row)
					Else
						UpdatetableClinicStaffingRow(row, obj)
					End If
				' A changed object with no matching row is not added; it is skipped.
				Case obj.isChanged
					Dim row As ClinicStaffingProfileDataset.ClinicStaffingRow = tableClinicStaffing.FindByID(obj.ID)
					If (row IsNot Nothing) Then
						UpdatetableClinicStaffingRow(row, obj)
					End If
			End Select
		Next
		' Deletions run after adds and updates, so an object in both lists has its freshly written
		' row deleted.
		DeletetableClinicStaffingRow(_entity.ClinicStaffingDeletedList, tableClinicStaffing)
	End Sub
#End Region

End Class
