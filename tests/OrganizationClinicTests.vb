''' <summary>
''' Tests the organization, clinic educator, clinic roster and clinic staffing convertors. The write
''' tests build fresh entities that carry only an ID and the fields to write, rather than editing
''' loaded ones, which shows which values the convertor takes from the entity. Each write test seeds
''' rows, calls AcceptChanges, writes an entity through Received and then writes an empty one. It
''' then checks that new rows are Added with a fresh insert time, updated rows keep InsertDt and get
''' a later ModifyDt, and listed deletions end up Deleted. The load tests compare values in row
''' order, including how null columns come back.
''' </summary>
Public Class OrganizationClinicTests

    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    Private Shared ReadOnly Day As New Date(2026, 1, 2)
    ''' <summary>
    ''' Thirteen optional organization columns, addressed by name so that one loop can set, read and
    ''' check all of them through the row indexer and CallByName.
    ''' </summary>
    Private Shared ReadOnly OptionalOrgColumns As String() = {"BusinessAreaCode", "BusinessPhoneNr", "BusinessPhoneExt", "FaxAreaCode", "FaxPhoneNumber", "EmailAddress", "WICUseCd", "AttentionNm", "StreetAddrLine1", "StreetAddrLine2", "POBox", "Suite", "ZipPlus4"}

    ' Fills each optional column with its own name, or with null when filled is False.
    Private Shared Function AddOrganization(ds As OrganizationDataset, id As Guid, name As String, filled As Boolean) As OrganizationDataset.OrganizationRow
        Dim row = ds.Organization.NewOrganizationRow()
        ' The optional columns are then set by name in the loop below, so their positional values
        ' here do not decide what the row holds.
        row.ItemArray = {id, name, "T", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "Town", "ST", "12345", Nothing, "County", "A", Staff, Day, Staff, Day}
        For Each c In OptionalOrgColumns
            row(c) = If(filled, CObj(c), DBNull.Value)
        Next
        ' The row is added only after the loop, so it enters the table already carrying its final
        ' optional values.
        ds.Organization.AddOrganizationRow(row)
        Return row
    End Function

    <Fact>
    Public Sub OrganizationConvertor_LoadsOrganizationsWithTheirClinicLinks()
        Dim ds As New OrganizationDataset()
        Dim o1 = Guid.NewGuid(), o2 = Guid.NewGuid(), clinic = Guid.NewGuid()
        AddOrganization(ds, o1, "First", True)
        AddOrganization(ds, o2, "Second", False)
        ' The clinic links are one for o1 and two for o2, so grouping by Org_ID can be checked.
        ds.ClinicOrganization.Rows.Add(Guid.NewGuid(), clinic, o1, Staff, Day)
        ds.ClinicOrganization.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), o2, Staff, Day)
        ds.ClinicOrganization.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), o2, Staff, Day)

        Dim orgs = New OrganizationConvertor().LoadDatasetIntoCollection(ds).OrganizationList

        Assert.Equal({"First", "Second"}, orgs.Select(Function(o) o.Name))
        For Each c In OptionalOrgColumns
            Assert.Equal(c, CStr(CallByName(orgs(0), c, CallType.Get)))
            ' For the unfilled organization, every optional column loads as Nothing except
            ' WICUseCd, which loads as an empty string.
            Assert.Equal(If(c = "WICUseCd", "", Nothing), CStr(CallByName(orgs(1), c, CallType.Get)))
        Next
        Assert.Equal({"Town", "ST", "12345", "County", "A"}, {orgs(0).City, orgs(0).State, orgs(0).ZipCode, orgs(0).CountyNm, orgs(0).Status})
        Assert.Equal(clinic, orgs(0).ClinicOrganizationList.Single().Cln_ID)
        Assert.All(orgs(1).ClinicOrganizationList, Sub(l) Assert.Equal(o2, l.Org_ID))
        Assert.Equal(2, orgs(1).ClinicOrganizationList.Count)
    End Sub

    <Fact>
    Public Sub OrganizationConvertor_WritesNewChangedAndDeletedOrganizations()
        Dim ds As New OrganizationDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), goneLink = Guid.NewGuid()
        AddOrganization(ds, changedID, "Old", False)
        Dim deletedRow = AddOrganization(ds, deletedID, "Gone", True)
        ' goneLink belongs to the organization that is about to be deleted, and it is never listed
        ' itself.
        Dim goneLinkRow = ds.ClinicOrganization.AddClinicOrganizationRow(goneLink, Guid.NewGuid(), deletedRow, Staff, Day)
        ' This link belongs to the changed organization and is later listed for deletion by its ID
        ' alone.
        Dim droppedLinkRow = ds.ClinicOrganization.AddClinicOrganizationRow(Guid.NewGuid(), Guid.NewGuid(), ds.Organization.FindByID(changedID), Staff, Day)
        ds.AcceptChanges()

        ' WICUseCd is an empty string and the other optional fields are unset. All of them, the
        ' empty string included, must be written as null.
        Dim added As New Organization With {.isNew = True, .ID = Guid.NewGuid(), .Name = "New", .OrganizationTypeCd = "T", .City = "C", .State = "S", .ZipCode = "Z", .CountyNm = "N", .Status = "A", .WICUseCd = ""}
        added.ClinicOrganizationList.Add(New ClinicOrganization With {.isNew = True, .ID = Guid.NewGuid(), .Cln_ID = Guid.NewGuid(), .Org_ID = added.ID})
        ' InsertDt is supplied as Day, and the assertions below expect the row to keep it.
        Dim changed As New Organization With {.isChanged = True, .ID = changedID, .Name = "Renamed", .OrganizationTypeCd = "T", .City = "C", .State = "S", .ZipCode = "Z", .CountyNm = "N", .Status = "I", .InsertDt = Day}
        For Each c In OptionalOrgColumns
            ' Each optional property gets its own name plus "!", so Suite becomes "Suite!" and a
            ' mismatched column would show at once.
            CallByName(changed, c, CallType.Let, c & "!")
        Next
        ' The deleted link needs only its ID to find its row.
        changed.ClinicOrganizationDeletedList.Add(New ClinicOrganization With {.ID = CType(droppedLinkRow("ID"), Guid)})
        Dim entity As New OrganizationDatasetEntity()
        entity.OrganizationList.Add(added)
        entity.OrganizationList.Add(changed)
        ' The organization is deleted by ID alone, and its clinic link goneLink is expected to end
        ' up Deleted too.
        entity.OrganizationDeletedList.Add(New Organization With {.ID = deletedID})

        Call New OrganizationConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New OrganizationConvertor().LoadCollectionIntoDataset(ds, Received(New OrganizationDatasetEntity()))

        Dim addedRow = ds.Organization.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.All(OptionalOrgColumns, Sub(c) Assert.True(addedRow.IsNull(c)))
        Assert.True(addedRow.InsertDt > Day)
        ' The new link is attached to the new organization's row through the relation.
        Assert.Equal(added.ClinicOrganizationList(0).ID, addedRow.GetClinicOrganizationRows().Single().ID)
        Dim changedRow = ds.Organization.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal({"Renamed", "I"}, {changedRow.Name, changedRow.Status})
        Assert.All(OptionalOrgColumns, Sub(c) Assert.Equal(c & "!", CStr(changedRow(c))))
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, droppedLinkRow.RowState)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
        ' goneLinkRow was never listed, yet it ends up Deleted together with its organization.
        Assert.Equal(DataRowState.Deleted, goneLinkRow.RowState)
    End Sub

    <Fact>
    Public Sub OrganizationReadOnlyConvertor_LoadsOrganizations()
        Dim ds As New OrganizationReadOnlyDataset()
        Dim clinic = Guid.NewGuid()
        ds.OrganizationReadOnly.Rows.Add(Guid.NewGuid(), "First", "T", clinic, "W", "A")
        ' Null clinic and WIC use columns load as Guid.Empty and an empty string.
        ds.OrganizationReadOnly.Rows.Add(Guid.NewGuid(), "Second", "U", DBNull.Value, DBNull.Value, "I")

        Dim orgs = New OrganizationReadOnlyConvertor().LoadDatasetIntoCollection(ds).OrganizationReadOnlyList

        Assert.Equal({"First", "T", "W", "A"}, {orgs(0).Name, orgs(0).OrganizationTypeCd, orgs(0).WICUseCd, orgs(0).Status})
        Assert.Equal(clinic, orgs(0).Cln_ID.Value)
        Assert.Equal({"Second", "U", "", "I"}, {orgs(1).Name, orgs(1).OrganizationTypeCd, orgs(1).WICUseCd, orgs(1).Status})
        Assert.Equal(Guid.Empty, orgs(1).Cln_ID.Value)
    End Sub

    <Fact>
    Public Sub ClinicEducatorConvertor_LoadsAndWritesEducators()
        Dim ds As New ClinicEducatorDataset()
        Dim clinic = Guid.NewGuid(), changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ds.ClinicEducator.Rows.Add(changedID, clinic, "Ann", "A", Staff, Day, Staff, Day)
        ' These rows are loaded while still in the Added state, since row state does not matter
        ' for loading. The AcceptChanges below makes them Unchanged before the write.
        Dim deletedRow = ds.ClinicEducator.Rows.Add(deletedID, Guid.NewGuid(), DBNull.Value, "I", Staff, Day, Staff, Day)

        Dim loaded = New ClinicEducatorConvertor().LoadDatasetIntoCollection(ds).ClinicEducatorList

        ' A null name loads as Nothing.
        Assert.Equal({"Ann", Nothing}, loaded.Select(Function(e) e.Name))
        Assert.Equal(New Object() {clinic, "A", Day}, New Object() {loaded(0).Cln_ID, loaded(0).Status, loaded(0).ModifyDt})
        Assert.Equal("I", loaded(1).Status)

        ds.AcceptChanges()
        Dim entity As New ClinicEducatorDatasetEntity()
        ' An empty name is written as a null column, as IsNameNull confirms below.
        entity.ClinicEducatorList.Add(New ClinicEducator With {.isNew = True, .ID = Guid.NewGuid(), .Cln_ID = clinic, .Name = "", .Status = "A"})
        ' The supplied InsertDt of Day is what the changed row is expected to keep.
        entity.ClinicEducatorList.Add(New ClinicEducator With {.isChanged = True, .ID = changedID, .Cln_ID = clinic, .Name = "Bea", .Status = "I", .InsertDt = Day})
        entity.ClinicEducatorDeletedList.Add(New ClinicEducator With {.ID = deletedID})

        Call New ClinicEducatorConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New ClinicEducatorConvertor().LoadCollectionIntoDataset(ds, Received(New ClinicEducatorDatasetEntity()))

        Dim addedRow = ds.ClinicEducator.FindByID(entity.ClinicEducatorList(0).ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.IsNameNull())
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.ClinicEducator.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal({"Bea", "I"}, {changedRow.Name, changedRow.Status})
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub ClinicEducatorReadOnlyConvertor_LoadsEducators()
        Dim ds As New ClinicEdudatorReadOnlyDataset()
        Dim clinic = Guid.NewGuid()
        ds.ClinicEducatorReadOnly.Rows.Add(Guid.NewGuid(), clinic, "Ann", "A")
        ' A null name loads as Nothing here too.
        ds.ClinicEducatorReadOnly.Rows.Add(Guid.NewGuid(), Guid.NewGuid(), DBNull.Value, "I")

        Dim educators = New ClinicEducatorReadOnlyConvertor().LoadDatasetIntoCollection(ds).ClinicEducatorReadOnlyList

        Assert.Equal({"Ann", Nothing}, educators.Select(Function(e) e.Name))
        Assert.Equal({"A", "I"}, educators.Select(Function(e) e.Status))
        Assert.Equal(clinic, educators(0).Cln_ID)
    End Sub

    <Fact>
    Public Sub ClinicRosterDatasetConvertor_LoadsFamiliesMembersAndCounters()
        Dim ds As New ClinicRosterDataset()
        Dim clinic = Guid.NewGuid()
        ' Columns are ID, clinic, forward-facing ID and a staff/date pair. The second family's ID
        ' is null and loads as no value.
        ds.ClinicRosterFamily.Rows.Add(Guid.NewGuid(), clinic, 7, Staff, Day)
        ds.ClinicRosterFamily.Rows.Add(Guid.NewGuid(), clinic, DBNull.Value, Staff, Day)
        ds.ClinicRosterMember.Rows.Add(Guid.NewGuid(), clinic, 70, Staff, Day)
        ds.ClinicRosterMember.Rows.Add(Guid.NewGuid(), clinic, 71, Staff, Day)
        ' Counter columns are ID, name, last ID, current limit, next start point, next limit,
        ' cache reserve as a Byte and laptop reserve as a Short, followed by staff and date.
        ds.ForwardFacingID.Rows.Add(Guid.NewGuid(), "Family", 5, 10, 11, 20, CByte(3), 4S, Staff, Day)
        ds.ForwardFacingID.Rows.Add(Guid.NewGuid(), "Member", 6, DBNull.Value, DBNull.Value, DBNull.Value, CByte(1), 2S, Staff, Day)

        Dim entity = New ClinicRosterDatasetConvertor().LoadDatasetIntoCollection(ds)

        Assert.Equal(New Integer?() {7, Nothing}, entity.ClinicRosterFamilyList.Select(Function(f) f.FFFamilyID))
        Assert.Equal({70, 71}, entity.ClinicRosterMemberList.Select(Function(m) m.FFMemberID))
        Dim counters = entity.ForwardFacingIDList
        Assert.Equal(New Object() {"Family", 5, 10, 11, 20, CByte(3), 4S}, New Object() {counters(0).Name, counters(0).LastID, counters(0).CurrentLimit, counters(0).NextStartPoint, counters(0).NextLimit, counters(0).CacheReserveNr, counters(0).LaptopReserveNr})
        Assert.False(counters(1).CurrentLimit.HasValue OrElse counters(1).NextStartPoint.HasValue OrElse counters(1).NextLimit.HasValue)
        Assert.Equal(6, counters(1).LastID)
    End Sub

    <Fact>
    Public Sub ClinicRosterDatasetConvertor_WritesNewChangedAndDeletedRows()
        Dim ds As New ClinicRosterDataset()
        ' Six IDs: 0 and 1 are families, 2 and 3 are members, and 4 and 5 are counters. The even
        ' one of each pair is updated and the odd one deleted, which matches the alternating
        ' states checked at the end.
        Dim clinic = Guid.NewGuid(), ids = Enumerable.Range(0, 6).Select(Function(i) Guid.NewGuid()).ToArray()
        Dim rows As DataRow() = {
            ds.ClinicRosterFamily.Rows.Add(ids(0), clinic, 1, Staff, Day), ds.ClinicRosterFamily.Rows.Add(ids(1), clinic, 2, Staff, Day),
            ds.ClinicRosterMember.Rows.Add(ids(2), clinic, 3, Staff, Day), ds.ClinicRosterMember.Rows.Add(ids(3), clinic, 4, Staff, Day),
            ds.ForwardFacingID.Rows.Add(ids(4), "F", 5, 6, 7, 8, CByte(1), 1S, Staff, Day), ds.ForwardFacingID.Rows.Add(ids(5), "M", 5, 6, 7, 8, CByte(1), 1S, Staff, Day)}
        ds.AcceptChanges()
        Dim entity As New ClinicRosterDatasetEntity()
        ' The new family leaves FFFamilyID unset, so its column must be null.
        entity.ClinicRosterFamilyList.Add(New ClinicRosterFamily With {.isNew = True, .ID = Guid.NewGuid(), .Cln_ID = clinic})
        entity.ClinicRosterFamilyList.Add(New ClinicRosterFamily With {.isChanged = True, .ID = ids(0), .Cln_ID = clinic, .FFFamilyID = 9, .InsertDt = Day})
        entity.ClinicRosterFamilyDeletedList.Add(New ClinicRosterFamily With {.ID = ids(1)})
        entity.ClinicRosterMemberList.Add(New ClinicRosterMember With {.isNew = True, .ID = Guid.NewGuid(), .Cln_ID = clinic, .FFMemberID = 12})
        entity.ClinicRosterMemberList.Add(New ClinicRosterMember With {.isChanged = True, .ID = ids(2), .Cln_ID = clinic, .FFMemberID = 13, .InsertDt = Day})
        entity.ClinicRosterMemberDeletedList.Add(New ClinicRosterMember With {.ID = ids(3)})
        entity.ForwardFacingIDList.Add(New ForwardFacingID With {.isNew = True, .ID = Guid.NewGuid(), .Name = "N", .LastID = 1})
        ' The changed counter leaves NextStartPoint and NextLimit unset, so the seeded 7 and 8
        ' become null. Meanwhile LastID goes from 5 to 6 and CurrentLimit from 6 to 16.
        entity.ForwardFacingIDList.Add(New ForwardFacingID With {.isChanged = True, .ID = ids(4), .Name = "F2", .LastID = 6, .CurrentLimit = 16, .CacheReserveNr = 2, .LaptopReserveNr = 3, .InsertDt = Day})
        entity.ForwardFacingIDDeletedList.Add(New ForwardFacingID With {.ID = ids(5)})

        Call New ClinicRosterDatasetConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        ' As in the other tests, the empty second write must not alter what the first one wrote.
        Call New ClinicRosterDatasetConvertor().LoadCollectionIntoDataset(ds, Received(New ClinicRosterDatasetEntity()))

        Dim newFamily = ds.ClinicRosterFamily.FindByID(entity.ClinicRosterFamilyList(0).ID)
        Assert.True(newFamily.RowState = DataRowState.Added AndAlso newFamily.IsFFFamilyIDNull() AndAlso newFamily.InsertDt > Day)
        Assert.Equal(12, ds.ClinicRosterMember.FindByID(entity.ClinicRosterMemberList(0).ID).FFMemberID)
        Dim newCounter = ds.ForwardFacingID.FindByID(entity.ForwardFacingIDList(0).ID)
        Assert.True(newCounter.RowState = DataRowState.Added AndAlso newCounter.IsCurrentLimitNull() AndAlso newCounter.IsNextStartPointNull() AndAlso newCounter.IsNextLimitNull())
        ' rows holds family, family, member, member, counter, counter, hence Modified then Deleted
        ' three times.
        Assert.Equal({DataRowState.Modified, DataRowState.Deleted, DataRowState.Modified, DataRowState.Deleted, DataRowState.Modified, DataRowState.Deleted}, rows.Select(Function(r) r.RowState))
        Assert.Equal({9, 13}, {ds.ClinicRosterFamily.FindByID(ids(0)).FFFamilyID, ds.ClinicRosterMember.FindByID(ids(2)).FFMemberID})
        Dim changedCounter = ds.ForwardFacingID.FindByID(ids(4))
        Assert.Equal(New Object() {"F2", 6, 16, CByte(2), 3S, Day}, New Object() {changedCounter.Name, changedCounter.LastID, changedCounter.CurrentLimit, changedCounter.CacheReserveNr, changedCounter.LaptopReserveNr, changedCounter.InsertDt})
        Assert.True(changedCounter.IsNextStartPointNull() AndAlso changedCounter.IsNextLimitNull())
    End Sub

    <Fact>
    Public Sub ClinicStaffingProfileConvertor_LoadsAndWritesStaffing()
        Dim ds As New ClinicStaffingProfileDataset()
        Dim clinic = Guid.NewGuid(), changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ' The columns after the clinic are staff type, FTE and explanation; the second row leaves
        ' the last two null.
        ds.ClinicStaffing.Rows.Add(changedID, clinic, "RD", 1.5D, "Full", Staff, Day, Staff, Day)
        Dim deletedRow = ds.ClinicStaffing.Rows.Add(deletedID, clinic, "RN", DBNull.Value, DBNull.Value, Staff, Day, Staff, Day)

        Dim loaded = New ClinicStaffingProfileConvertor().LoadDatasetIntoCollection(ds).ClinicStaffingList

        Assert.Equal({"RD", "RN"}, loaded.Select(Function(s) s.StaffTypeCd))
        Assert.Equal(1.5D, loaded(0).FTE.Value)
        Assert.Equal("Full", loaded(0).Explanation)
        Assert.False(loaded(1).FTE.HasValue)
        Assert.Null(loaded(1).Explanation)

        ds.AcceptChanges()
        Dim entity As New ClinicStaffingProfileDatasetEntity()
        ' FTE is unset and Explanation is empty, and both are expected as null columns.
        entity.ClinicStaffingList.Add(New ClinicStaffing With {.isNew = True, .ID = Guid.NewGuid(), .Cln_ID = clinic, .StaffTypeCd = "CPA", .Explanation = ""})
        entity.ClinicStaffingList.Add(New ClinicStaffing With {.isChanged = True, .ID = changedID, .Cln_ID = clinic, .StaffTypeCd = "RD", .FTE = 0.5D, .Explanation = "Half", .InsertDt = Day})
        entity.ClinicStaffingDeletedList.Add(New ClinicStaffing With {.ID = deletedID})

        Call New ClinicStaffingProfileConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New ClinicStaffingProfileConvertor().LoadCollectionIntoDataset(ds, Received(New ClinicStaffingProfileDatasetEntity()))

        Dim addedRow = ds.ClinicStaffing.FindByID(entity.ClinicStaffingList(0).ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.IsFTENull() AndAlso addedRow.IsExplanationNull())
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.ClinicStaffing.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        ' FTE goes from 1.5 to 0.5, and the explanation from Full to Half.
        Assert.Equal(0.5D, changedRow.FTE)
        Assert.Equal("Half", changedRow.Explanation)
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

End Class
