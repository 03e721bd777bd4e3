' Turns a FMGrowingSeasonReadonlyDataset into a FMGrowingSeasonReadonlyDatasetEntity.
' LoadDatasetIntoCollection puts a fresh entity in the shared _entity field, then
' LoadFMGrowingSeasonReadonly walks the parent table and, for each row, builds a
' FMGrowingSeasonReadonly and passes that row's child rows to LoadLAFMDetail. Nullable columns are
' tested with the typed row's Is...Null methods before reading, because reading a null column
' through a typed DataSet property throws. The reverse method only swaps the held entity.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets


Public Class FMGrowingSeasonReadonlyConvertor

	Private _entity As FMGrowingSeasonReadonlyDatasetEntity
	
	Public Overridable Property Entity() As FMGrowingSeasonReadonlyDatasetEntity
		Get
			Return _entity
		End Get
		Set(ByVal value As FMGrowingSeasonReadonlyDatasetEntity)
			_entity = value
		End Set
	End Property
	
	''' <summary>
	''' Each call discards the previously held entity and returns a new one; with an empty parent
	''' table the result has an empty FMGrowingSeasonReadonlyList.
	''' </summary>
	Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As FMGrowingSeasonReadonlyDataset) As FMGrowingSeasonReadonlyDatasetEntity

		Me._entity = New FMGrowingSeasonReadonlyDatasetEntity

		Dim tableFMGrowingSeasonReadonly As FMGrowingSeasonReadonlyDataset.FMGrowingSeasonReadonlyDataTable = thisDataset.FMGrowingSeasonReadonly
		' Must run after _entity is assigned, because the loader appends to Me._entity and would
		' hit a null reference otherwise.
		LoadFMGrowingSeasonReadonly(tableFMGrowingSeasonReadonly)

		Return _entity

	End Function

	''' <summary>
	''' Neither reads nor writes thisDataset; it only makes the passed entity the held one.
	''' </summary>
	Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As FMGrowingSeasonReadonlyDataset, ByVal entity As FMGrowingSeasonReadonlyDatasetEntity)
		Me._entity = entity
	End Sub

	Private Sub LoadFMGrowingSeasonReadonly(ByVal tableFMGrowingSeasonReadonly As FMGrowingSeasonReadonlyDataset.FMGrowingSeasonReadonlyDataTable)

		For Each rowFMGrowingSeasonReadonly As FMGrowingSeasonReadonlyDataset.FMGrowingSeasonReadonlyRow In tableFMGrowingSeasonReadonly.Rows

			Dim f As New FMGrowingSeasonReadonly
			f.ID = rowFMGrowingSeasonReadonly.ID
			f.ChecksPerBookNr = rowFMGrowingSeasonReadonly.ChecksPerBookNr
			f.PricePerCheckAmt = rowFMGrowingSeasonReadonly.PricePerCheckAmt
			f.BooksPerBoxNr = rowFMGrowingSeasonReadonly.BooksPerBoxNr
			' Example: a row whose BudgetAmt column is DBNull yields BudgetAmt = Nothing with
			' HasValue False, while a stored 0 stays 0.
			If rowFMGrowingSeasonReadonly.IsBudgetAmtNull Then
				f.BudgetAmt = Nothing
			Else
				f.BudgetAmt = rowFMGrowingSeasonReadonly.BudgetAmt
			End If
			If rowFMGrowingSeasonReadonly.IsRedemptionPercentNull Then
				f.RedemptionPercent = Nothing
			Else
				f.RedemptionPercent = rowFMGrowingSeasonReadonly.RedemptionPercent
			End If
			If rowFMGrowingSeasonReadonly.IsDeclinePercentNull Then
				f.DeclinePercent = Nothing
			Else
				f.DeclinePercent = rowFMGrowingSeasonReadonly.DeclinePercent
			End If
			If rowFMGrowingSeasonReadonly.IsEstimatedAmtNull Then
				f.EstimatedAmt = Nothing
			Else
				f.EstimatedAmt = rowFMGrowingSeasonReadonly.EstimatedAmt
			End If
			If rowFMGrowingSeasonReadonly.IsEstimatedPartCountNull Then
				f.EstimatedPartCount = Nothing
			Else
				f.EstimatedPartCount = rowFMGrowingSeasonReadonly.EstimatedPartCount
			End If
			f.ProcessIn = rowFMGrowingSeasonReadonly.ProcessIn
			f.PregnantIn = rowFMGrowingSeasonReadonly.PregnantIn
			f.BreastfeedingIn = rowFMGrowingSeasonReadonly.BreastfeedingIn
			f.NotBreastfeedingIn = rowFMGrowingSeasonReadonly.NotBreastfeedingIn
			f.Infant_6to8In = rowFMGrowingSeasonReadonly.Infant_6to8In
			f.Status = rowFMGrowingSeasonReadonly.Status
			If rowFMGrowingSeasonReadonly.IsEstimatedDtNull Then
				f.EstimatedDt = Nothing
			Else
				f.EstimatedDt = rowFMGrowingSeasonReadonly.EstimatedDt
			End If
			If rowFMGrowingSeasonReadonly.IsProcessDtNull Then
				f.ProcessDt = Nothing
			Else
				f.ProcessDt = rowFMGrowingSeasonReadonly.ProcessDt
			End If
			f.SeasonStartDt = rowFMGrowingSeasonReadonly.SeasonStartDt
			f.SeasonEndDt = rowFMGrowingSeasonReadonly.SeasonEndDt
			f.Infant_9to11In = rowFMGrowingSeasonReadonly.Infant_9to11In
			f.Child_12to17In = rowFMGrowingSeasonReadonly.Child_12to17In
			f.Child_18to23In = rowFMGrowingSeasonReadonly.Child_18to23In
			f.Child_24to35In = rowFMGrowingSeasonReadonly.Child_24to35In
			f.Child_36to47In = rowFMGrowingSeasonReadonly.Child_36to47In
			f.Child_48to60In = rowFMGrowingSeasonReadonly.Child_48to60In
			' Child rows come through the dataset relation for this parent row and are added to
			' f's own list, so each item carries only its own details.
			LoadLAFMDetail(rowFMGrowingSeasonReadonly.GetLAFMDetailRows, f.LAFMDetailList)
			' Items are appended in the table's Rows order; nothing is sorted or filtered.
			Me._entity.FMGrowingSeasonReadonlyList.Add(f)
		Next

	End Sub

	''' <summary>
	''' Appends to the list it is given rather than creating one; an empty row array leaves that
	''' list unchanged.
	''' </summary>
	Private Sub LoadLAFMDetail(ByVal rows As FMGrowingSeasonReadonlyDataset.LAFMDetailRow(), ByVal LAFMDetailList As ServiceList(Of LAFMDetail))

		For Each rowLAFMDetail As FMGrowingSeasonReadonlyDataset.LAFMDetailRow In rows

			Dim l As New LAFMDetail
			l.LA_ID = rowLAFMDetail.LA_ID
			l.FMGS_ID = rowLAFMDetail.FMGS_ID
			' Both coupon numbers are optional; for example, a row with only StartingCouponNr set
			' gives EndingCouponNr = Nothing.
			If rowLAFMDetail.IsStartingCouponNrNull Then
				l.StartingCouponNr = Nothing
			Else
				l.StartingCouponNr = rowLAFMDetail.StartingCouponNr
			End If
			If rowLAFMDetail.IsEndingCouponNrNull Then
				l.EndingCouponNr = Nothing
			Else
				l.EndingCouponNr = rowLAFMDetail.EndingCouponNr
			End If
			LAFMDetailList.Add(l)
		Next

	End Sub

End Class
