''' <summary>
''' xUnit tests for the farmers market, season, county count and vendor peer-group convertors,
''' mapping typed DataSet rows to entity lists and, for seasons and vendor factors, entity changes
''' back into rows. Helpers add rows by column position with shared staff, day and offset values,
''' and a DBNull.Value argument makes the matching columns null. Load tests check which nulls come
''' back as Nothing, empty strings, Guid.Empty or Nullable without a value, and how child rows are
''' gathered under their parents. Save tests call AcceptChanges, pass an entity tree through
''' Received into LoadCollectionIntoDataset, load an empty entity again, then check row states,
''' nulled columns and cascaded deletes.
''' </summary>
Public Class FarmersMarketTests

    ''' <summary>
    ''' Created once for the class and used for every staff column.
    ''' </summary>
    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    Private Shared ReadOnly Day As New Date(2026, 1, 2)
    ''' <summary>
    ''' A DateTimeOffset with a five-hour negative offset, used for season start, estimated and
    ''' recorded dates; the season end is always four months after it.
    ''' </summary>
    Private Shared ReadOnly Spring As New DateTimeOffset(Day, TimeSpan.FromHours(-5))

    ''' <summary>
    ''' When budget is DBNull.Value, the three columns after it are null too; otherwise they hold
    ''' 0.9, 0.1 and 250. ProcessDt is always null, and the two runs of booleans (five, then six)
    ''' each start with True and alternate.
    ''' </summary>
    Private Shared Sub AddSeason(ds As FMGrowingSeasonDataset, id As Guid, budget As Object, partCount As Object, estimatedDt As Object)
        ds.FMGrowingSeason.Rows.Add(id, CByte(10), 5D, 20S, budget, If(budget Is DBNull.Value, budget, 0.9D), If(budget Is DBNull.Value, budget, 0.1D), If(budget Is DBNull.Value, budget, 250D), partCount,
                                    True, False, True, False, True, Staff, Day, Staff, Day, "A", estimatedDt, DBNull.Value, Spring, Spring.AddMonths(4), False, True, False, True, False, True)
    End Sub

    ''' <summary>
    ''' Adds a county row under seasonID with the given county number.
    ''' </summary>
    Private Shared Sub AddCounty(ds As FMGrowingSeasonDataset, id As Guid, seasonID As Guid, countyNr As Integer)
        ds.FMGrowingSeasonCounty.Rows.Add(id, seasonID, countyNr, Staff, Day)
    End Sub

    ''' <summary>
    ''' shipped may be DBNull.Value; the column after it is always null, which the load test reads
    ''' as AssignedBooksNr with no value.
    ''' </summary>
    Private Shared Sub AddHeader(ds As FMGrowingSeasonDataset, id As Guid, seasonID As Guid, shipped As Object)
        ds.FMAgencyGrowingSeasonHeader.Rows.Add(id, Guid.NewGuid(), seasonID, 12, shipped, DBNull.Value, Staff, Day, Staff, Day)
    End Sub

    ''' <summary>
    ''' Either coupon number may be DBNull.Value; the distribution code is M and the last column is
    ''' always Spring.
    ''' </summary>
    Private Shared Sub AddDetail(ds As FMGrowingSeasonDataset, id As Guid, headerID As Guid, starting As Object, ending As Object)
        ds.FMAgencyGrowingSeasonDetail.Rows.Add(id, headerID, 30, "M", starting, ending, Staff, Day, Spring)
    End Sub

    <Fact>
    Public Sub FMGrowingSeasonDatasetConvertor_LoadsSeasonsWithChildrenAndCounties()
        Dim ds As New FMGrowingSeasonDataset()
        Dim s1 = Guid.NewGuid(), s2 = Guid.NewGuid(), h1 = Guid.NewGuid(), d1 = Guid.NewGuid(), county = Guid.NewGuid()
        ' s1 has every nullable value set; s2 has budget, part count and estimated date null,
        ' which through AddSeason also nulls the three columns that follow budget.
        AddSeason(ds, s1, 100D, 40, Spring)
        AddSeason(ds, s2, DBNull.Value, DBNull.Value, DBNull.Value)
        AddCounty(ds, county, s1, 7)
        AddCounty(ds, Guid.NewGuid(), s2, 8)
        ' h1 under s1 gets two details with opposite null coupon numbers; the s2 header has a null
        ' shipped count and no details.
        AddHeader(ds, h1, s1, 5)
        AddHeader(ds, Guid.NewGuid(), s2, DBNull.Value)
        AddDetail(ds, d1, h1, 100, DBNull.Value)
        AddDetail(ds, Guid.NewGuid(), h1, DBNull.Value, 200)
        ' CountyReadOnly rows stand apart from the seasons; Brown has a null County_Loc_Num.
        ds.CountyReadOnly.Rows.Add("Adams", Guid.NewGuid(), Guid.NewGuid(), 3, 11, "A")
        ds.CountyReadOnly.Rows.Add("Brown", Guid.NewGuid(), Guid.NewGuid(), DBNull.Value, 12, "I")

        Dim entity = New FMGrowingSeasonDatasetConvertor().LoadDatasetIntoCollection(ds)

        Dim first = entity.FMGrowingSeasonList(0), second = entity.FMGrowingSeasonList(1)
        Assert.Equal(2, entity.FMGrowingSeasonList.Count)
        ' Budget 100 plus the 0.9, 0.1 and 250 that AddSeason writes whenever budget is not null.
        Assert.Equal({100D, 0.9D, 0.1D, 250D}, {first.BudgetAmt.Value, first.RedemptionPercent.Value, first.DeclinePercent.Value, first.EstimatedAmt.Value})
        Assert.Equal(40, first.EstimatedPartCount.Value)
        Assert.Equal(Spring, first.EstimatedDt.Value)
        Assert.False(first.ProcessDt.HasValue)
        ' The eleven flags, read in this order, match AddSeason's booleans: five, then six, each
        ' run starting with True.
        Assert.Equal({True, False, True, False, True, False, True, False, True, False, True},
                     {first.ProcessIn, first.PregnantIn, first.BreastfeedingIn, first.NotBreastfeedingIn, first.Infant_6to8In, first.Infant_9to11In,
                      first.Child_12to17In, first.Child_18to23In, first.Child_24to35In, first.Child_36to47In, first.Child_48to60In})
        Assert.Equal(Spring.AddMonths(4), first.SeasonEndDt)
        ' Every column nulled through DBNull loads as a Nullable with no value.
        Assert.False(second.BudgetAmt.HasValue OrElse second.RedemptionPercent.HasValue OrElse second.DeclinePercent.HasValue OrElse
                     second.EstimatedAmt.HasValue OrElse second.EstimatedPartCount.HasValue OrElse second.EstimatedDt.HasValue)
        Assert.Equal(county, first.FMGrowingSeasonCountyList.Single().ID)
        Assert.Equal(8, second.FMGrowingSeasonCountyList.Single().CountyNr)
        Dim header = first.FMAgencyGrowingSeasonHeaderList.Single()
        Assert.Equal(5, header.ShippedBooksNr.Value)
        Assert.False(header.AssignedBooksNr.HasValue)
        Assert.False(second.FMAgencyGrowingSeasonHeaderList.Single().ShippedBooksNr.HasValue)
        ' Details under h1 keep row order, so the first has only a starting coupon and the second
        ' only an ending one.
        Assert.Equal(New Integer?() {100, Nothing}, header.FMAgencyGrowingSeasonDetailList.Select(Function(d) d.StartingCouponNr))
        Assert.Equal(New Integer?() {Nothing, 200}, header.FMAgencyGrowingSeasonDetailList.Select(Function(d) d.EndingCouponNr))
        Assert.Equal(Spring, header.FMAgencyGrowingSeasonDetailList(0).RecordedDt)
        ' A header without detail rows gets an empty list, not Nothing.
        Assert.Empty(second.FMAgencyGrowingSeasonHeaderList(0).FMAgencyGrowingSeasonDetailList)
        Assert.Equal(New Integer?() {3, Nothing}, entity.CountyReadOnlyList.Select(Function(c) c.County_Loc_Num))
        Assert.Equal({"Adams", "Brown"}, entity.CountyReadOnlyList.Select(Function(c) c.Name))
    End Sub

    <Fact>
    Public Sub FMGrowingSeasonDatasetConvertor_AddsChangesAndDeletesSeasonTrees()
        Dim ds As New FMGrowingSeasonDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), changedHeader = Guid.NewGuid()
        AddSeason(ds, changedID, 100D, 40, Spring)
        AddSeason(ds, deletedID, DBNull.Value, DBNull.Value, DBNull.Value)
        AddCounty(ds, Guid.NewGuid(), changedID, 7)
        AddCounty(ds, Guid.NewGuid(), deletedID, 8)
        AddHeader(ds, changedHeader, changedID, 5)
        AddHeader(ds, Guid.NewGuid(), deletedID, 6)
        AddDetail(ds, Guid.NewGuid(), changedHeader, 100, 150)
        ' FMAgencyGrowingSeasonHeader(1) is the header just added under deletedID, so this detail
        ' belongs to the season being deleted.
        AddDetail(ds, Guid.NewGuid(), ds.FMAgencyGrowingSeasonHeader(1).ID, 300, 350)
        ds.AcceptChanges()
        ' Every row of every table is captured before the load, so the final assert can check that
        ' all of them except the two kept rows end Deleted.
        Dim oldRows = ds.Tables.Cast(Of DataTable)().SelectMany(Function(t) t.Rows.Cast(Of DataRow)()).ToList()
        ' keptRows are the changed season and its changed header, the only seeded rows expected to
        ' end Modified.
        Dim changedRow = ds.FMGrowingSeason.FindByID(changedID), keptRows = New DataRow() {changedRow, ds.FMAgencyGrowingSeasonHeader.FindByID(changedHeader)}

        ' Only Status and SeasonStartDt are set, so the new row's budget, estimated date and part
        ' count stay null.
        Dim added As New FMGrowingSeason With {.isNew = True, .ID = Guid.NewGuid(), .Status = "A", .SeasonStartDt = Spring}
        ' The new season carries a new county and a new header with one new detail, to show that
        ' children are inserted along with their parent.
        added.FMGrowingSeasonCountyList.Add(New FMGrowingSeasonCounty With {.isNew = True, .ID = Guid.NewGuid(), .FMGS_ID = added.ID, .CountyNr = 9})
        Dim newHeader As New FMAgencyGrowingSeasonHeader With {.isNew = True, .ID = Guid.NewGuid(), .FMGS_ID = added.ID, .ShippedBooksNr = 4}
        ' EndingCouponNr is 9 and StartingCouponNr is left unset, so the detail row gets a null
        ' starting number.
        newHeader.FMAgencyGrowingSeasonDetailList.Add(New FMAgencyGrowingSeasonDetail With {.isNew = True, .ID = Guid.NewGuid(), .FMAGSH_ID = newHeader.ID, .DistributionTypeCd = "M", .EndingCouponNr = 9})
        added.FMAgencyGrowingSeasonHeaderList.Add(newHeader)
        Dim changed As New FMGrowingSeason With {.isChanged = True, .ID = changedID, .Status = "I", .InsertDt = Day, .EstimatedPartCount = 41}
        ' FMGrowingSeasonCounty(0) is the county under changedID; it is removed through the
        ' changed season's deleted-county list.
        changed.FMGrowingSeasonCountyDeletedList.Add(New FMGrowingSeasonCounty With {.ID = ds.FMGrowingSeasonCounty(0).ID})
        ' Sets EstimatedBooksNr to 13 and leaves ShippedBooksNr unset, so the 5 stored before
        ' becomes null.
        Dim header As New FMAgencyGrowingSeasonHeader With {.isChanged = True, .ID = changedHeader, .FMGS_ID = changedID, .EstimatedBooksNr = 13, .InsertDt = Day}
        ' FMAgencyGrowingSeasonDetail(0) is the detail under changedHeader; it is removed through
        ' the header's deleted-detail list.
        header.FMAgencyGrowingSeasonDetailDeletedList.Add(New FMAgencyGrowingSeasonDetail With {.ID = ds.FMAgencyGrowingSeasonDetail(0).ID})
        changed.FMAgencyGrowingSeasonHeaderList.Add(header)
        Dim entity As New FMGrowingSeasonDatasetEntity()
        entity.FMGrowingSeasonList.AddRange({added, changed})
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        entity.FMGrowingSeasonList.Add(New FMGrowingSeason With {.ID = added.ID})
        ' Deleting this season must also remove its county, its header and that header's detail.
        entity.FMGrowingSeasonDeletedList.Add(New FMGrowingSeason With {.ID = deletedID})

        ' Call lets the statement start with New; the second load, with an empty entity, runs
        ' before any assert.
        Call New FMGrowingSeasonDatasetConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New FMGrowingSeasonDatasetConvertor().LoadCollectionIntoDataset(ds, Received(New FMGrowingSeasonDatasetEntity()))

        Dim addedRow = ds.FMGrowingSeason.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.IsBudgetAmtNull() AndAlso addedRow.IsEstimatedDtNull() AndAlso addedRow.IsEstimatedPartCountNull())
        ' The convertor stamps InsertDt on insert, so it is later than Day.
        Assert.True(addedRow.InsertDt > Day)
        Assert.Equal(Spring, addedRow.SeasonStartDt)
        Assert.Equal(9, addedRow.GetFMGrowingSeasonCountyRows().Single().CountyNr)
        Dim addedHeader = addedRow.GetFMAgencyGrowingSeasonHeaderRows().Single()
        Assert.Equal(4, addedHeader.ShippedBooksNr)
        Assert.True(addedHeader.IsAssignedBooksNrNull())
        Dim addedDetail = addedHeader.GetFMAgencyGrowingSeasonDetailRows().Single()
        Assert.True(addedDetail.IsStartingCouponNrNull())
        Assert.Equal(9, addedDetail.EndingCouponNr)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("I", changedRow.Status)
        Assert.Equal(41, changedRow.EstimatedPartCount)
        Assert.True(changedRow.IsBudgetAmtNull())
        Assert.Equal(Day, changedRow.InsertDt)
        ' On update, ModifyDt is restamped while InsertDt keeps the entity's Day.
        Assert.True(changedRow.ModifyDt > Day)
        Dim changedHeaderRow = ds.FMAgencyGrowingSeasonHeader.FindByID(changedHeader)
        Assert.Equal(13, changedHeaderRow.EstimatedBooksNr)
        Assert.True(changedHeaderRow.IsShippedBooksNrNull())
        Assert.Equal({DataRowState.Modified, DataRowState.Modified}, keptRows.Select(Function(r) r.RowState))
        ' Every other seeded row is Deleted: the county and detail named in the deleted lists, and
        ' the deleted season with all of its children.
        Assert.All(oldRows.Except(keptRows), Sub(r) Assert.Equal(DataRowState.Deleted, r.RowState))
    End Sub

    <Fact>
    Public Sub FMGrowingSeasonReadonlyConvertor_LoadsSeasonsWithDetails()
        Dim ds As New FMGrowingSeasonReadonlyDataset()
        Dim s1 = Guid.NewGuid(), s2 = Guid.NewGuid(), la = Guid.NewGuid()
        ' s1 fills every nullable value and leaves ProcessDt null; s2 nulls the budget group, part
        ' count and estimated date but has a ProcessDt.
        ds.FMGrowingSeasonReadonly.Rows.Add(s1, CByte(10), 5D, 20S, 100D, 0.9D, 0.1D, 250D, 40, True, False, True, False, True, "A",
                                            Spring, DBNull.Value, Spring, Spring.AddMonths(4), False, True, False, True, False, True)
        ds.FMGrowingSeasonReadonly.Rows.Add(s2, CByte(12), 4D, 21S, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, False, True, False, True, False, "I",
                                            DBNull.Value, Spring, Spring, Spring, True, False, True, False, True, False)
        ' Two details go under s1 with opposite null coupon numbers, and one goes under s2.
        ds.LAFMDetail.Rows.Add(la, s1, 100, DBNull.Value)
        ds.LAFMDetail.Rows.Add(Guid.NewGuid(), s1, DBNull.Value, 200)
        ds.LAFMDetail.Rows.Add(Guid.NewGuid(), s2, 300, 400)

        Dim seasons = New FMGrowingSeasonReadonlyConvertor().LoadDatasetIntoCollection(ds).FMGrowingSeasonReadonlyList

        Dim first = seasons(0), second = seasons(1)
        Assert.Equal({s1, s2}, seasons.Select(Function(s) s.ID))
        Assert.Equal({100D, 0.9D, 0.1D, 250D}, {first.BudgetAmt.Value, first.RedemptionPercent.Value, first.DeclinePercent.Value, first.EstimatedAmt.Value})
        Assert.Equal(40, first.EstimatedPartCount.Value)
        Assert.Equal(Spring, first.EstimatedDt.Value)
        Assert.False(first.ProcessDt.HasValue)
        Assert.Equal({True, False, True, False, True, False, True, False, True, False, True},
                     {first.ProcessIn, first.PregnantIn, first.BreastfeedingIn, first.NotBreastfeedingIn, first.Infant_6to8In, first.Infant_9to11In,
                      first.Child_12to17In, first.Child_18to23In, first.Child_24to35In, first.Child_36to47In, first.Child_48to60In})
        Assert.Equal(Spring.AddMonths(4), first.SeasonEndDt)
        ' ChecksPerBookNr is the byte in each row's second column.
        Assert.Equal({CByte(10), CByte(12)}, seasons.Select(Function(s) s.ChecksPerBookNr))
        Assert.False(second.BudgetAmt.HasValue OrElse second.RedemptionPercent.HasValue OrElse second.DeclinePercent.HasValue OrElse
                     second.EstimatedAmt.HasValue OrElse second.EstimatedPartCount.HasValue OrElse second.EstimatedDt.HasValue)
        Assert.Equal(Spring, second.ProcessDt.Value)
        Assert.Equal("I", second.Status)
        ' Details are gathered under the season whose ID matches FMGS_ID, in row order.
        Assert.Equal({la, s1}, {first.LAFMDetailList(0).LA_ID, first.LAFMDetailList(0).FMGS_ID})
        Assert.Equal(New Integer?() {100, Nothing}, first.LAFMDetailList.Select(Function(d) d.StartingCouponNr))
        Assert.Equal(New Integer?() {Nothing, 200}, first.LAFMDetailList.Select(Function(d) d.EndingCouponNr))
        Assert.Equal(400, second.LAFMDetailList.Single().EndingCouponNr.Value)
    End Sub

    <Fact>
    Public Sub FarmerMarketConvertor_LoadsCounts()
        Dim ds As New FarmerMarketCountDataset()
        Dim cln = Guid.NewGuid(), la = Guid.NewGuid()
        ' The first row has a null Clinic_ID and PartCount; the second has a null
        ' ParticipantTypeCd and County_Loc_Num.
        ds.FarmersMarketCount.Rows.Add("P", "Adams", "North", 7S, 70, DBNull.Value, 3, cln, la, DBNull.Value)
        ds.FarmersMarketCount.Rows.Add(DBNull.Value, "Brown", "South", 8S, 80, "C-2", DBNull.Value, Guid.NewGuid(), Guid.NewGuid(), 15)

        Dim counts = New FarmerMarketConvertor().LoadDatasetIntoCollection(ds).FarmersMarketCountList

        ' A null ParticipantTypeCd loads as an empty string, while a null Clinic_ID loads as
        ' Nothing.
        Assert.Equal({"P", ""}, counts.Select(Function(c) c.ParticipantTypeCd))
        Assert.Equal({Nothing, "C-2"}, counts.Select(Function(c) c.Clinic_ID))
        Assert.Equal(New Integer?() {3, Nothing}, counts.Select(Function(c) c.County_Loc_Num))
        Assert.Equal(New Integer?() {Nothing, 15}, counts.Select(Function(c) c.PartCount))
        Assert.Equal({"Adams", "North"}, {counts(0).CountyName, counts(0).AgencyName})
        Assert.Equal({7S, 8S}, counts.Select(Function(c) c.FFLocalAgencyID))
        Assert.Equal(70, counts(0).FFClinicID)
        Assert.Equal({cln, la}, {counts(0).Cln_ID, counts(0).LA_ID})
    End Sub

    <Fact>
    Public Sub ParticipantFarmerCountConvertor_LoadsCounts()
        Dim ds As New ParticipantFarmerCountDataSet()
        Dim cln = Guid.NewGuid(), la = Guid.NewGuid()
        ' The first row nulls County_Loc_Num; the second nulls ParticipantTypeCd and PartCount.
        ds.ParticipantFarmerCount.Rows.Add("P", DBNull.Value, cln, la, 15)
        ds.ParticipantFarmerCount.Rows.Add(DBNull.Value, 3, Guid.NewGuid(), Guid.NewGuid(), DBNull.Value)

        Dim counts = New ParticipantFarmerCountConvertor().LoadDatasetIntoCollection(ds).ParticipantFarmerCountList

        Assert.Equal({"P", ""}, counts.Select(Function(c) c.ParticipantTypeCd))
        Assert.Equal(New Integer?() {Nothing, 3}, counts.Select(Function(c) c.County_Loc_Num))
        Assert.Equal(New Integer?() {15, Nothing}, counts.Select(Function(c) c.PartCount))
        Assert.Equal({cln, la}, {counts(0).Cln_ID, counts(0).LA_ID})
    End Sub

    ''' <summary>
    ''' code fills all three code columns and registers fills both the register count and square
    ''' footage columns, so one DBNull.Value nulls each set.
    ''' </summary>
    Private Shared Sub AddFactor(ds As VendorPeerGroupDataset, id As Guid, code As Object, registers As Object, pgID As Object)
        ds.VendorPGFactors.Rows.Add(id, Day, Guid.NewGuid(), code, True, code, registers, registers, False, code, pgID)
    End Sub

    <Fact>
    Public Sub VendorPGFactorConvertor_LoadsFactors()
        Dim ds As New VendorPeerGroupDataset()
        Dim pg = Guid.NewGuid()
        ' Built directly so that the three codes and the two numbers differ: NumOfRegisters gets
        ' CByte(3) and SqFootage gets 1200.
        ds.VendorPGFactors.Rows.Add(Guid.NewGuid(), Day, Guid.NewGuid(), "S", True, "T", CByte(3), 1200, False, "G", pg)
        AddFactor(ds, Guid.NewGuid(), DBNull.Value, DBNull.Value, DBNull.Value)

        Dim factors = New VendorPGFactorConvertor().LoadDatasetIntoCollection(ds).VendorPGFactorsList

        Dim first = factors(0), second = factors(1)
        Assert.Equal({"S", "T", "G"}, {first.PGStoreTypeCd, first.StructureCd, first.GeographicCd})
        Assert.Equal(CByte(3), first.NumOfRegisters.Value)
        Assert.Equal(1200, first.SqFootage.Value)
        ' The entity's _x0035_0PercentIn holds the row's _50PercentIn column.
        Assert.Equal({True, False}, {first.PharmacyIn, first._x0035_0PercentIn})
        Assert.Equal(pg, first.PG_ID.Value)
        Assert.Equal(Day, first.RecordedDt)
        ' Null codes load as empty strings, null numbers as Nullable without a value, and a null
        ' PG_ID as Guid.Empty.
        Assert.Equal({"", "", ""}, {second.PGStoreTypeCd, second.StructureCd, second.GeographicCd})
        Assert.False(second.NumOfRegisters.HasValue OrElse second.SqFootage.HasValue)
        Assert.Equal(Guid.Empty, second.PG_ID.Value)
    End Sub

    <Fact>
    Public Sub VendorPGFactorConvertor_AddsChangesAndDeletesRows()
        Dim ds As New VendorPeerGroupDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        AddFactor(ds, changedID, "S", CByte(3), Guid.NewGuid())
        AddFactor(ds, deletedID, DBNull.Value, DBNull.Value, DBNull.Value)
        ds.AcceptChanges()
        Dim deletedRow = ds.VendorPGFactors.FindByID(deletedID)
        Dim entity As New VendorPeerGroupDatasetEntity()
        ' PG_ID is Guid.Empty, which is written as a null column; StructureCd, SqFootage and
        ' GeographicCd are left unset.
        entity.VendorPGFactorsList.Add(New VendorPGFactors With {.isNew = True, .ID = Guid.NewGuid(), .RecordedDt = Day, .PGStoreTypeCd = "N", .NumOfRegisters = 2, ._x0035_0PercentIn = True, .PG_ID = Guid.Empty})
        ' RecordedDt moves on by one day; PGStoreTypeCd, NumOfRegisters and PG_ID are unset and
        ' StructureCd is empty, so each of them becomes null.
        entity.VendorPGFactorsList.Add(New VendorPGFactors With {.isChanged = True, .ID = changedID, .RecordedDt = Day.AddDays(1), .StructureCd = "", .SqFootage = 900, .GeographicCd = "R"})
        entity.VendorPGFactorsDeletedList.Add(New VendorPGFactors With {.ID = deletedID})

        ' As in the other save tests, the filled entity is loaded first, then an empty one, and
        ' the asserts run after both.
        Call New VendorPGFactorConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New VendorPGFactorConvertor().LoadCollectionIntoDataset(ds, Received(New VendorPeerGroupDatasetEntity()))

        Dim addedRow = ds.VendorPGFactors.FindByID(entity.VendorPGFactorsList(0).ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal("N", addedRow.PGStoreTypeCd)
        Assert.Equal(CByte(2), addedRow.NumOfRegisters)
        Assert.True(addedRow._50PercentIn)
        Assert.True(addedRow.IsStructureCdNull() AndAlso addedRow.IsSqFootageNull() AndAlso addedRow.IsPG_IDNull())
        Dim changedRow = ds.VendorPGFactors.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal(Day.AddDays(1), changedRow.RecordedDt)
        Assert.Equal(900, changedRow.SqFootage)
        Assert.Equal("R", changedRow.GeographicCd)
        ' Every column the update left unset or empty is now null, replacing the seeded S, 3 and
        ' PG_ID.
        Assert.True(changedRow.IsPGStoreTypeCdNull() AndAlso changedRow.IsStructureCdNull() AndAlso changedRow.IsNumOfRegistersNull() AndAlso changedRow.IsPG_IDNull())
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

End Class
