' Copies each row of a GrowthDataDataset's GrowthData table into a GrowthData object inside a new
' GrowthDataDatasetEntity. LoadDatasetIntoCollection sets the shared _entity before LoadGrowthData
' appends to it; the reverse method only stores the given entity.
Imports TALMEBEX.Services.SystemAdministration.Datasets


Public Class GrowthDataConvertor

	Private _entity As GrowthDataDatasetEntity
	
	Public Overridable Property Entity() As GrowthDataDatasetEntity
		Get
			Return _entity
		End Get
		Set(ByVal value As GrowthDataDatasetEntity)
			_entity = value
		End Set
	End Property
	
	''' <summary>
	''' Each call replaces the held entity; an empty table gives an entity with an empty
	''' GrowthDataList.
	''' </summary>
	Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As GrowthDataDataset) As GrowthDataDatasetEntity

		Me._entity = New GrowthDataDatasetEntity

		Dim tableGrowthData As GrowthDataDataset.GrowthDataDataTable = thisDataset.GrowthData
		' Relies on _entity having been set just above.
		LoadGrowthData(tableGrowthData)

		Return _entity

	End Function

	Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As GrowthDataDataset, ByVal entity As GrowthDataDatasetEntity)
		Me._entity = entity
	End Sub

	Private Sub LoadGrowthData(ByVal tableGrowthData As GrowthDataDataset.GrowthDataDataTable)

		For Each rowGrowthData As GrowthDataDataset.GrowthDataRow In tableGrowthData.Rows

			Dim g As New GrowthData
			g.ID = rowGrowthData.ID
			g.ChartTypeCd = rowGrowthData.ChartTypeCd
			g.SexCd = rowGrowthData.SexCd
			g.ChartVariableQt = rowGrowthData.ChartVariableQt
			g.LQt = rowGrowthData.LQt
			g.MQt = rowGrowthData.MQt
			g.SQt = rowGrowthData.SQt
			g.Percentile03Qt = rowGrowthData.Percentile03Qt
			g.Percentile05Qt = rowGrowthData.Percentile05Qt
			g.Percentile10Qt = rowGrowthData.Percentile10Qt
			g.Percentile25Qt = rowGrowthData.Percentile25Qt
			g.Percentile50Qt = rowGrowthData.Percentile50Qt
			g.Percentile75Qt = rowGrowthData.Percentile75Qt
			' Only Percentile85Qt is null-checked; every other column is read directly from the
			' typed row.
			If rowGrowthData.IsPercentile85QtNull Then
				g.Percentile85Qt = Nothing
			Else
				g.Percentile85Qt = rowGrowthData.Percentile85Qt
			End If
			g.Percentile90Qt = rowGrowthData.Percentile90Qt
			g.Percentile95Qt = rowGrowthData.Percentile95Qt
			g.Percentile97Qt = rowGrowthData.Percentile97Qt
			g.InsertStfpID = rowGrowthData.InsertStfpID
			g.InsertDt = rowGrowthData.InsertDt
			' Items are appended in the table's Rows order; nothing is sorted or filtered.
			Me._entity.GrowthDataList.Add(g)
		Next

	End Sub

End Class
