''' <summary>
''' xUnit tests for six convertors that move rows between typed DataSets and entity lists. Each load
''' test fills tables through the row helpers, calls LoadDatasetIntoCollection and checks how each
''' null column comes back: as Nothing, an empty string, Guid.Empty or a Nullable with no value.
''' Each save test first calls AcceptChanges so the seeded rows are Unchanged, then builds an entity
''' with isNew, isChanged and deleted-list entries. It passes that entity through Received into
''' LoadCollectionIntoDataset, loads an empty entity a second time, and checks row states, nulled
''' columns, stamps and cascaded deletes.
''' </summary>
Public Class CardReaderEmergencyTests

    ''' <summary>
    ''' Created once for the class and reused for every insert and modify staff column the helpers
    ''' fill.
    ''' </summary>
    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Written into every insert and modify date column; save tests compare new stamps against it
    ''' with &gt; to show the convertor replaced them.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2026, 1, 2)
    ''' <summary>
    ''' Day with a six-hour negative offset, used for the DateTimeOffset columns so the load test
    ''' can check that the offset survives.
    ''' </summary>
    Private Shared ReadOnly Stamp As New DateTimeOffset(Day, TimeSpan.FromHours(-6))

    ''' <summary>
    ''' Values go in by column position, so their order must match the table's columns; lines two
    ''' and four are fixed text, and lines one and three may be DBNull.Value.
    ''' </summary>
    Private Shared Sub AddText(ds As CardReaderTextDataset, id As Guid, type As String, lineOne As Object, lineThree As Object)
        ds.CardReaderText.Rows.Add(id, "EN", type, lineOne, "Two", lineThree, "Four", Staff, Day, Staff, Day)
    End Sub

    ''' <summary>
    ''' HGB and A1 codes and the six levels 11, 10.5, 10, 12.5, 12 and 11.5 are fixed, and the third
    ''' infant value is always 14; smoking and the first two infant values may be DBNull.Value.
    ''' </summary>
    Private Shared Sub AddBlood(ds As BloodWorkRiskValueDataSet, id As Guid, smoking As Object, underOne As Object, underTwo As Object)
        ds.BloodRiskValue.Rows.Add(id, "HGB", "A1", smoking, 11D, 10.5D, 10D, 12.5D, 12D, 11.5D, underOne, underTwo, 14D, Staff, Day)
    End Sub

    ' Every nullable FI column is set when full, else null.
    Private Shared Sub AddFI(ds As EmergencyPrepDataSet, id As Guid, nr As String, full As Boolean)
        ' n passes a value through for a full row and turns it into DBNull.Value otherwise, so one
        ' argument list builds both the filled FI and the empty one.
        Dim n = Function(v As Object) If(full, v, DBNull.Value)
        ' The same stamp, or DBNull, fills every nullable DateTimeOffset column.
        Dim d = n(Stamp)
        ' Arguments not wrapped in n go to columns that always get a value (the two new Guids, the
        ' booleans, 2S, CByte(3) and the final Staff and Day), so the empty FI still has these
        ' set.
        ds.FI.Rows.Add(id, nr, Guid.NewGuid(), Guid.NewGuid(), n(Staff), n(Staff), Staff, n(Staff), d, d, d, d, d, n(1.5D), n(2D), n(3D), n("VR"), d,
                       True, False, True, 2S, d, n("0001"), True, d, n("BR"), n(4D), d, d, n("DB"), False, n("CM"), CByte(3), n("PO"), n("PC"), n("PR"), True, False, Staff, Day)
    End Sub

    ''' <summary>
    ''' mrx fills two columns, read back as MRx_ID and GroupID, so DBNull.Value leaves both null;
    ''' seq may be DBNull.Value too.
    ''' </summary>
    Private Shared Sub AddGrouping(ds As EmergencyPrepDataSet, id As Guid, fiID As Guid, mrx As Object, seq As Object)
        ds.MFIGrouping.Rows.Add(id, fiID, mrx, mrx, seq, Staff, Day)
    End Sub

    <Fact>
    Public Sub CardReaderTextConvertor_LoadsText()
        Dim ds As New CardReaderTextDataset()
        Dim t1 = Guid.NewGuid()
        ' The first row has line three null and the second has line one null, so each row maps a
        ' different column from DBNull.
        AddText(ds, t1, "Welcome", "Hello", DBNull.Value)
        AddText(ds, Guid.NewGuid(), "Goodbye", DBNull.Value, "Three")

        Dim list = New CardReaderTextConvertor().LoadDatasetIntoCollection(ds).CardReaderTextList

        ' Entity order follows row order.
        Assert.Equal({"Welcome", "Goodbye"}, list.Select(Function(t) t.Type))
        Assert.Equal(t1, list(0).ID)
        ' A null line column comes back as Nothing, not as an empty string.
        Assert.Equal({"Hello", "Two", Nothing, "Four"}, {list(0).LineOneText, list(0).LineTwoText, list(0).LineThreeText, list(0).LineFourText})
        Assert.Equal({Nothing, "Two", "Three", "Four"}, {list(1).LineOneText, list(1).LineTwoText, list(1).LineThreeText, list(1).LineFourText})
        Assert.Equal(Day, list(1).ModifyDt)
    End Sub

    <Fact>
    Public Sub CardReaderTextConvertor_AddsChangesAndDeletesRows()
        Dim ds As New CardReaderTextDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        AddText(ds, changedID, "Welcome", "Hello", DBNull.Value)
        AddText(ds, deletedID, "Goodbye", "Bye", "Three")
        ' AcceptChanges makes both seeded rows Unchanged, so an update shows as Modified and a
        ' delete keeps the row as Deleted instead of dropping an Added row from the table.
        ds.AcceptChanges()
        ' Held before the load so its RowState can still be read after the convertor deletes it.
        Dim deletedRow = ds.CardReaderText.FindByID(deletedID)
        Dim entity As New CardReaderTextDatasetEntity()
        ' LineTwoText is an empty string and lines three and four are left Nothing; the asserts
        ' below show that all three end up as null columns.
        Dim added As New CardReaderText With {.isNew = True, .ID = Guid.NewGuid(), .OutputLanguageCd = "ES", .Type = "Welcome", .LineOneText = "Hola", .LineTwoText = ""}
        entity.CardReaderTextList.Add(added)
        ' Only line three is set, so the update also nulls lines one, two and four, which the
        ' seeded row had filled; InsertDt is given so the test can show it is kept.
        entity.CardReaderTextList.Add(New CardReaderText With {.isChanged = True, .ID = changedID, .OutputLanguageCd = "EN", .Type = "Welcome", .LineThreeText = "Three", .InsertDt = Day, .ModifyDt = Day})
        ' A deleted entry needs only its ID for the row to be found.
        entity.CardReaderTextDeletedList.Add(New CardReaderText With {.ID = deletedID})

        ' Call is needed because a VB statement cannot start with New; the entity passes through
        ' Received before the convertor sees it.
        Call New CardReaderTextConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        ' A second load with an empty entity follows, and the asserts run after both calls, so
        ' they show it leaves the first load's adds, updates and deletes in place.
        Call New CardReaderTextConvertor().LoadCollectionIntoDataset(ds, Received(New CardReaderTextDatasetEntity()))

        Dim addedRow = ds.CardReaderText.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal("Hola", addedRow.LineOneText)
        ' Only line one held text; the empty LineTwoText and the unset lines are all null.
        Assert.Equal({False, True, True, True}, {addedRow.IsLineOneTextNull(), addedRow.IsLineTwoTextNull(), addedRow.IsLineThreeTextNull(), addedRow.IsLineFourTextNull()})
        ' The convertor stamps InsertDt itself, so it is later than Day even though the entity
        ' left it unset.
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.CardReaderText.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        ' Lines one, two and four were filled before the update and are null after it, because the
        ' entity left them unset.
        Assert.Equal({True, True, False, True}, {changedRow.IsLineOneTextNull(), changedRow.IsLineTwoTextNull(), changedRow.IsLineThreeTextNull(), changedRow.IsLineFourTextNull()})
        Assert.Equal("Three", changedRow.LineThreeText)
        ' On update, InsertDt keeps the entity's value while ModifyDt is restamped past Day.
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub BloodRiskValueConvertor_LoadsValues()
        Dim ds As New BloodWorkRiskValueDataSet()
        ' The first row has a smoking code and an under-one value but no under-two value; the
        ' second row is the reverse.
        AddBlood(ds, Guid.NewGuid(), "S", 13.5D, DBNull.Value)
        AddBlood(ds, Guid.NewGuid(), DBNull.Value, DBNull.Value, 11D)

        Dim list = New BloodRiskValueConvertor().LoadDatasetIntoCollection(ds).BloodRiskValueList

        Assert.Equal(2, list.Count)
        Assert.Equal("S", list(0).SmokingCd)
        Assert.Equal({11D, 10.5D, 10D, 12.5D, 12D, 11.5D}, {list(0).FirstTrimesterLevelNr, list(0).SecondTrimesterLevelNr, list(0).ThirdTrimesterLevelNr, list(0).PPUnder15LevelNr, list(0).PPUnder18LevelNr, list(0).PPOver18LevelNr})
        ' Infant values are Decimal?, so DBNull comes back as Nothing; the third is 14 in both
        ' rows.
        Assert.Equal(New Decimal?() {13.5D, Nothing, 14D}, {list(0).InfantUnder1YearNr, list(0).InfantUnder2YearNr, list(0).InfantUnder5YearNr})
        ' A null SmokingCd is read as String.Empty, unlike the null card reader lines, which came
        ' back as Nothing.
        Assert.Equal(String.Empty, list(1).SmokingCd)
        Assert.Equal(New Decimal?() {Nothing, 11D, 14D}, {list(1).InfantUnder1YearNr, list(1).InfantUnder2YearNr, list(1).InfantUnder5YearNr})
    End Sub

    <Fact>
    Public Sub BloodRiskValueConvertor_AddsChangesAndDeletesRows()
        Dim ds As New BloodWorkRiskValueDataSet()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        AddBlood(ds, changedID, "S", 13.5D, DBNull.Value)
        AddBlood(ds, deletedID, DBNull.Value, DBNull.Value, 11D)
        ds.AcceptChanges()
        Dim deletedRow = ds.BloodRiskValue.FindByID(deletedID)
        Dim entity As New BloodWorkRiskValueDataSetEntity()
        ' InfantUnder2YearNr is 0D to show that a zero is stored as 0, not as null.
        Dim added As New BloodRiskValue With {.isNew = True, .ID = Guid.NewGuid(), .BloodCd = "HCT", .AltitudeCd = "A2", .SmokingCd = "N", .InfantUnder2YearNr = 0D}
        entity.BloodRiskValueList.Add(added)
        ' SmokingCd is an empty string and every infant value is unset, so the update writes nulls
        ' for them; AltitudeCd moves from A1 to A3.
        entity.BloodRiskValueList.Add(New BloodRiskValue With {.isChanged = True, .ID = changedID, .BloodCd = "HGB", .AltitudeCd = "A3", .SmokingCd = "", .FirstTrimesterLevelNr = 9.5D, .InsertDt = Day})
        entity.BloodRiskValueDeletedList.Add(New BloodRiskValue With {.ID = deletedID})

        Call New BloodRiskValueConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New BloodRiskValueConvertor().LoadCollectionIntoDataset(ds, Received(New BloodWorkRiskValueDataSetEntity()))

        Dim addedRow = ds.BloodRiskValue.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal("N", addedRow.SmokingCd)
        Assert.Equal(0D, addedRow.InfantUnder2YearNr)
        Assert.True(addedRow.IsInfantUnder1YearNrNull())
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.BloodRiskValue.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("A3", changedRow.AltitudeCd)
        Assert.Equal(9.5D, changedRow.FirstTrimesterLevelNr)
        ' The empty SmokingCd and the unset InfantUnder1YearNr, which held S and 13.5 before, both
        ' become null.
        Assert.True(changedRow.IsSmokingCdNull())
        Assert.True(changedRow.IsInfantUnder1YearNrNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub CardReaderTextReadOnlyConvertor_LoadsText()
        Dim ds As New CardReaderTextReadOnlyDataset()
        Dim t1 = Guid.NewGuid()
        ' Read-only rows hold only ID, language, type and four lines, with no stamp columns.
        ds.CardReaderTextReadOnly.Rows.Add(t1, "EN", "Welcome", "One", DBNull.Value, "Three", DBNull.Value)
        ds.CardReaderTextReadOnly.Rows.Add(Guid.NewGuid(), "ES", "Goodbye", DBNull.Value, "Dos", DBNull.Value, "Cuatro")

        Dim list = New CardReaderTextReadOnlyConvertor().LoadDatasetIntoCollection(ds).CardReaderTextReadOnlyList

        Assert.Equal(t1, list(0).ID)
        Assert.Equal({"EN", "ES"}, list.Select(Function(t) t.OutputLanguageCd))
        Assert.Equal({"Welcome", "Goodbye"}, list.Select(Function(t) t.Type))
        ' As in the editable table, null lines come back as Nothing.
        Assert.Equal({"One", Nothing, "Three", Nothing}, {list(0).LineOneText, list(0).LineTwoText, list(0).LineThreeText, list(0).LineFourText})
        Assert.Equal({Nothing, "Dos", Nothing, "Cuatro"}, {list(1).LineOneText, list(1).LineTwoText, list(1).LineThreeText, list(1).LineFourText})
    End Sub

    <Fact>
    Public Sub HotCardReasonDatasetConvertor_LoadsReasons()
        Dim ds As New HotCardReasonDataset()
        Dim lost = Guid.NewGuid()
        ' Columns go in as ID, name, code, permanent flag and status, matching the order in which
        ' the asserts read them back.
        ds.HotCardReasonReadOnly.Rows.Add(lost, "Lost", "L", True, "A")
        ds.HotCardReasonReadOnly.Rows.Add(Guid.NewGuid(), "Damaged", "D", False, "I")

        Dim list = New HotCardReasonDatasetConvertor().LoadDatasetIntoCollection(ds).HotCardReasonReadOnlyList

        Assert.Equal(lost, list(0).ID)
        Assert.Equal({"Lost", "Damaged"}, list.Select(Function(r) r.Name))
        Assert.Equal({"L", "D"}, list.Select(Function(r) r.HotCardReasonCd))
        Assert.Equal({True, False}, list.Select(Function(r) r.PermanentIn))
        Assert.Equal({"A", "I"}, list.Select(Function(r) r.Status))
    End Sub

    <Fact>
    Public Sub EmergencyPrepConvertor_LoadsStateTreeAndFIsWithGroupings()
        Dim ds As New EmergencyPrepDataSet()
        Dim rx1 = Guid.NewGuid(), rx2 = Guid.NewGuid(), sfi1 = Guid.NewGuid(), sfi2 = Guid.NewGuid(), f1 = Guid.NewGuid(), f2 = Guid.NewGuid(), mrx = Guid.NewGuid()
        ' rx1 holds sfi1 at sequence 1, and rx2 holds sfi2 at 2 and sfi1 at 3, so sfi1 is reached
        ' from both.
        ds.StateRx.Rows.Add(rx1, Staff, Day)
        ds.StateRx.Rows.Add(rx2, Staff, Day)
        ds.SRxContents.Rows.Add(Guid.NewGuid(), rx1, sfi1, CByte(1), Staff, Day)
        ds.SRxContents.Rows.Add(Guid.NewGuid(), rx2, sfi2, CByte(2), Staff, Day)
        ds.SRxContents.Rows.Add(Guid.NewGuid(), rx2, sfi1, CByte(3), Staff, Day)
        ' sfi1 reports 10 with item quantities 3 and 5; sfi2 reports 20 with quantity 1.
        ds.StateFI.Rows.Add(sfi1, 10, Staff, Day)
        ds.StateFI.Rows.Add(sfi2, 20, Staff, Day)
        ds.SFIContents.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), sfi1, 3S, Staff, Day)
        ds.SFIContents.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), sfi1, 5S, Staff, Day)
        ds.SFIContents.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), sfi2, 1S, Staff, Day)
        ' f1 has every nullable column filled and f2 has each of them null.
        AddFI(ds, f1, "100", True)
        AddFI(ds, f2, "200", False)
        ' f1 gets one filled grouping and one with null MRx and sequence; f2 gets one filled
        ' grouping.
        AddGrouping(ds, Guid.NewGuid(), f1, mrx, CByte(7))
        AddGrouping(ds, Guid.NewGuid(), f1, DBNull.Value, DBNull.Value)
        AddGrouping(ds, Guid.NewGuid(), f2, mrx, CByte(1))

        Dim entity = New EmergencyPrepConvertor().LoadDatasetIntoCollection(ds)

        Assert.Equal({rx1, rx2}, entity.StateRxList.Select(Function(r) r.ID))
        ' rx1 has one content row, and its StateFIList holds only the StateFI matching SFI_ID.
        Dim content = entity.StateRxList(0).SRxContentsList.Single()
        Assert.Equal(sfi1, content.SFI_ID)
        Assert.Equal(CByte(1), content.FISeqNr)
        Assert.Equal(10, content.StateFIList.Single().ReportingFINr)
        Assert.Equal({3S, 5S}, content.StateFIList(0).SFIContentsList.Select(Function(c) c.ItemQt))
        ' rx2's contents keep row order (sfi2, then sfi1), and each resolves to its own StateFI,
        ' so sfi1's report number 10 shows under both rx1 and rx2.
        Assert.Equal({20, 10}, entity.StateRxList(1).SRxContentsList.Select(Function(c) c.StateFIList.Single().ReportingFINr))
        Assert.Equal({"100", "200"}, entity.FIList.Select(Function(f) f.FI_Nr))
        Dim full = entity.FIList(0), empty = entity.FIList(1)
        Assert.Equal(Staff, full.Vend_ID.Value)
        Assert.Equal(Stamp, full.CreateDt.Value)
        ' The -6 hour offset from Stamp comes back unchanged.
        Assert.Equal(TimeSpan.FromHours(-6), full.RebateProcDt.Value.Offset)
        Assert.Equal(1.5D, full.RedemptionAmt.Value)
        Assert.Equal({"VR", "0001", "BR", "PR"}, {full.VoidReasonCd, full.OriginalFINr, full.BankRejectCd, full.ProrationReissueOverrideCd})
        Assert.Equal(2S, full.BankExtractCtr)
        Assert.Equal(CByte(3), full.FISeqNr)
        ' A null Guid column loads as a Nullable holding Guid.Empty, not as one with no value.
        Assert.Equal(Guid.Empty, empty.Part_ID.Value)
        Assert.False(empty.CreateDt.HasValue OrElse empty.BankPayRequestDt.HasValue OrElse empty.AvgPriceAmt.HasValue)
        ' Null string columns are not read the same way: some load as an empty string and others
        ' as Nothing.
        Assert.Equal({"", Nothing, "", Nothing, ""}, {empty.VoidReasonCd, empty.OriginalFINr, empty.CheckMailedRsnCd, empty.DBSource, empty.ProrationCd})
        Assert.Equal(2, full.MFIGroupingList.Count)
        Assert.Equal(CByte(7), full.MFIGroupingList(0).SequenceNR.Value)
        ' The grouping with a null mrx loads MRx_ID and GroupID as Guid.Empty, but its null
        ' SequenceNR as no value.
        Assert.Equal(Guid.Empty, full.MFIGroupingList(1).MRx_ID.Value)
        Assert.Equal(Guid.Empty, full.MFIGroupingList(1).GroupID.Value)
        Assert.False(full.MFIGroupingList(1).SequenceNR.HasValue)
        Assert.Equal(f2, empty.MFIGroupingList.Single().FI_ID.Value)
    End Sub

    <Fact>
    Public Sub EmergencyPrepConvertor_AddsChangesAndDeletesFIsAndGroupings()
        Dim ds As New EmergencyPrepDataSet()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), changedGrouping = Guid.NewGuid(), droppedGrouping = Guid.NewGuid(), mrx = Guid.NewGuid()
        AddFI(ds, changedID, "100", True)
        AddFI(ds, deletedID, "200", False)
        AddGrouping(ds, changedGrouping, changedID, mrx, CByte(1))
        ' droppedGrouping is removed through the changed FI's deleted-grouping list, while
        ' changedGrouping is updated.
        AddGrouping(ds, droppedGrouping, changedID, mrx, CByte(2))
        ' This grouping is never listed in the entity; it hangs under the FI being deleted, and
        ' the last assert shows that it is deleted along with that FI.
        AddGrouping(ds, Guid.NewGuid(), deletedID, DBNull.Value, DBNull.Value)
        ds.AcceptChanges()
        ' Both references are taken before the load because both rows end Deleted.
        Dim deletedRow = ds.FI.FindByID(deletedID), droppedRow = ds.MFIGrouping.FindByID(droppedGrouping)
        ' Found through the FI-to-grouping relation while the FI row still exists.
        Dim orphanRow = deletedRow.GetMFIGroupingRows().Single()

        Dim entity As New EmergencyPrepDataSetEntity()
        ' Vend_ID is Guid.Empty and RedemptionAmt is 0D; the first is stored as null and the
        ' second as 0.
        Dim added As New FI With {.isNew = True, .ID = Guid.NewGuid(), .FI_Nr = "300", .Vend_ID = Guid.Empty, .RedemptionAmt = 0D, .FISeqNr = 4}
        ' MRx_ID is Guid.Empty, which the convertor writes as a null column.
        added.MFIGroupingList.Add(New MFIGrouping With {.isNew = True, .ID = Guid.NewGuid(), .FI_ID = added.ID, .MRx_ID = Guid.Empty, .SequenceNR = 1})
        ' VoidReasonCd is empty and Vend_ID is unset; both columns end null after the update,
        ' replacing the values AddFI wrote.
        Dim changed As New FI With {.isChanged = True, .ID = changedID, .FI_Nr = "101", .VoidReasonCd = "", .CreateDt = Stamp, .InsertDt = Day}
        changed.MFIGroupingList.Add(New MFIGrouping With {.isChanged = True, .ID = changedGrouping, .FI_ID = changedID, .MRx_ID = mrx, .SequenceNR = 9, .InsertDt = Day})
        changed.MFIGroupingDeletedList.Add(New MFIGrouping With {.ID = droppedGrouping})
        entity.FIList.Add(added)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        entity.FIList.Add(New FI With {.ID = added.ID})
        entity.FIList.Add(changed)
        entity.FIDeletedList.Add(New FI With {.ID = deletedID})

        Call New EmergencyPrepConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New EmergencyPrepConvertor().LoadCollectionIntoDataset(ds, Received(New EmergencyPrepDataSetEntity()))

        Dim addedRow = ds.FI.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        ' Guid.Empty and an unset date both become null columns on insert.
        Assert.True(addedRow.IsVend_IDNull())
        Assert.True(addedRow.IsCreateDtNull())
        Assert.Equal(0D, addedRow.RedemptionAmt)
        Assert.True(addedRow.InsertDt > Day)
        ' The new grouping is saved as a child row of the new FI.
        Dim addedGrouping = addedRow.GetMFIGroupingRows().Single()
        Assert.True(addedGrouping.IsMRx_IDNull())
        Assert.Equal(CByte(1), addedGrouping.SequenceNR)
        Dim changedRow = ds.FI.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("101", changedRow.FI_Nr)
        Assert.True(changedRow.IsVoidReasonCdNull())
        Assert.True(changedRow.IsVend_IDNull())
        Assert.Equal(Stamp, changedRow.CreateDt)
        Assert.Equal(Day, changedRow.InsertDt)
        ' After the update and the delete, only the changed grouping is left under this FI.
        Dim groupingRow = changedRow.GetMFIGroupingRows().Single()
        Assert.Equal(DataRowState.Modified, groupingRow.RowState)
        Assert.Equal(CByte(9), groupingRow.SequenceNR)
        ' GroupID held mrx before; the grouping entity left it unset, so the update nulls it.
        Assert.True(groupingRow.IsGroupIDNull())
        Assert.Equal(DataRowState.Deleted, droppedRow.RowState)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
        ' Deleting the FI also leaves its grouping row Deleted, though the entity never listed
        ' that grouping.
        Assert.Equal(DataRowState.Deleted, orphanRow.RowState)
    End Sub

End Class
