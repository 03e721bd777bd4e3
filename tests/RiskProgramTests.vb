''' <summary>
''' Tests five convertors that move data between typed ADO.NET datasets and entity objects, and most
''' of them in both directions. The load tests fill tables directly with positional Rows.Add values.
''' They then check the entity lists, including whether a database null comes back as Nothing, an
''' empty string, Guid.Empty or an empty nullable. The write tests first call AcceptChanges so the
''' seeded rows count as Unchanged. They then pass entities flagged isNew or isChanged, plus deleted
''' lists, through Received and LoadCollectionIntoDataset, and judge the result by each row's
''' RowState. The shared Staff, Day and Offset values fill the seeded staff and date columns, so
''' stamped timestamps can be told apart from carried-over ones.
''' </summary>
Public Class RiskProgramTests

    ''' <summary>
    ''' One identifier is used for the staff columns of every seeded row, so loaded staff IDs can be
    ''' compared against it.
    ''' </summary>
    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Fixed date for the seeded insert and modify columns. The write tests check that stamped
    ''' times are later than it, which separates a timestamp set by the write from one copied from
    ''' the seed or the entity.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2026, 1, 2)
    ''' <summary>
    ''' Day at five hours behind UTC, so round-tripping a DateTimeOffset column also checks that the
    ''' offset survives, not just the instant.
    ''' </summary>
    Private Shared ReadOnly Offset As New DateTimeOffset(Day, TimeSpan.FromHours(-5))

    Private Shared Sub AddCode(ds As RiskDataset, id As Guid, cd As String, seq As Byte)
        ' Column order is ID, code, name, sequence, CanEditIn, status, then insert staff/date and
        ' modify staff/date. CanEditIn is true only for sequence 1, so codes at sequences 1 and 2
        ' load as True then False.
        ds.ParticipantRiskCode.Rows.Add(id, cd, "Name " & cd, seq, seq = 1, "A", Staff, Day, Staff, Day)
    End Sub

    Private Shared Sub AddPriority(ds As RiskDataset, id As Guid, codeID As Guid, type As String, nr As Byte)
        ' Column order is ID, parent code ID, participant type, priority number, HighRiskIn,
        ' status, then the insert and modify pairs. HighRiskIn follows nr > 1, so priority 3 is
        ' high risk and priority 1 is not.
        ds.ParticipantRiskCodePriority.Rows.Add(id, codeID, type, nr, nr > 1, "A", Staff, Day, Staff, Day)
    End Sub

    <Fact>
    Public Sub RiskConvertor_LoadsCodesWithTheirPriorities()
        Dim ds As New RiskDataset()
        Dim c1 = Guid.NewGuid(), c2 = Guid.NewGuid(), p1 = Guid.NewGuid()
        AddCode(ds, c1, "101", 1)
        AddCode(ds, c2, "201", 2)
        AddPriority(ds, p1, c1, "I", 1)
        AddPriority(ds, Guid.NewGuid(), c2, "C", 3)
        AddPriority(ds, Guid.NewGuid(), c1, "W", 2)

        Dim codes = New RiskConvertor().LoadDatasetIntoCollection(ds).ParticipantRiskCodeList

        ' Codes come back in the order their rows were added.
        Assert.Equal({"101", "201"}, codes.Select(Function(c) c.ParticipantRiskCd))
        Assert.Equal("Name 101", codes(0).Name)
        Assert.Equal({CByte(1), CByte(2)}, codes.Select(Function(c) c.DisplaySeqNr))
        Assert.Equal({True, False}, codes.Select(Function(c) c.CanEditIn))
        Assert.Equal({"I", "W"}, codes(0).ParticipantRiskCodePriorityList.Select(Function(p) p.ParticipantTypeCd))
        Dim first = codes(0).ParticipantRiskCodePriorityList(0)
        ' Putting ID and PRC_ID in one array checks both keys with a single assertion.
        Assert.Equal({p1, c1}, {first.ID, first.PRC_ID})
        Dim other = codes(1).ParticipantRiskCodePriorityList.Single()
        Assert.Equal(3, other.RiskPrtyNr)
        Assert.True(other.HighRiskIn)
        ' The seeded modify date is passed through unchanged on load.
        Assert.Equal(Day, other.ModifyDt)
    End Sub

    <Fact>
    Public Sub RiskConvertor_WritesNewChangedAndDeletedCodesAndPriorities()
        Dim ds As New RiskDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), changedPri = Guid.NewGuid(), deletedPri = Guid.NewGuid()
        AddCode(ds, changedID, "101", 1)
        AddCode(ds, deletedID, "201", 2)
        AddPriority(ds, changedPri, changedID, "I", 1)
        AddPriority(ds, deletedPri, changedID, "C", 2)
        AddPriority(ds, Guid.NewGuid(), deletedID, "W", 1)
        ' AcceptChanges makes the seeded rows Unchanged. Without it, a deleted row that was still
        ' Added would be detached rather than marked Deleted, and edits would not show as
        ' Modified.
        ds.AcceptChanges()
        ' These rows are captured now so their RowState can be read after the write. Index 1 is
        ' the C priority named in the changed code's deleted list. Index 2 is the W priority under
        ' the deleted code, which no list names, so its Deleted state comes from removing its
        ' parent.
        Dim deletedRows As DataRow() = {ds.ParticipantRiskCode.FindByID(deletedID), ds.ParticipantRiskCodePriority(1), ds.ParticipantRiskCodePriority(2)}

        Dim added As New ParticipantRiskCode With {.isNew = True, .ID = Guid.NewGuid(), .ParticipantRiskCd = "301", .Name = "New", .DisplaySeqNr = 3, .Status = "A"}
        ' The priority's PRC_ID matches the new code, which exists only in the entity until the
        ' write adds its row.
        added.ParticipantRiskCodePriorityList.Add(New ParticipantRiskCodePriority With {.isNew = True, .ID = Guid.NewGuid(), .PRC_ID = added.ID, .ParticipantTypeCd = "P", .RiskPrtyNr = 4, .Status = "A"})
        ' DisplaySeqNr is left unset and InsertDt is given as Day. The asserts check that InsertDt
        ' is kept as supplied while ModifyDt is restamped.
        Dim changed As New ParticipantRiskCode With {.isChanged = True, .ID = changedID, .ParticipantRiskCd = "102", .Name = "Changed", .CanEditIn = True, .Status = "I", .InsertDt = Day}
        changed.ParticipantRiskCodePriorityList.Add(New ParticipantRiskCodePriority With {.isChanged = True, .ID = changedPri, .PRC_ID = changedID, .ParticipantTypeCd = "B", .RiskPrtyNr = 5, .HighRiskIn = True, .Status = "A", .InsertDt = Day})
        ' Only the ID is filled in; that is all a deleted-list entry needs for its row to end up
        ' Deleted.
        changed.ParticipantRiskCodePriorityDeletedList.Add(New ParticipantRiskCodePriority With {.ID = deletedPri})
        Dim entity As New RiskDatasetEntity()
        entity.ParticipantRiskCodeList.Add(added)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        entity.ParticipantRiskCodeList.Add(New ParticipantRiskCode With {.ID = added.ID})
        entity.ParticipantRiskCodeList.Add(changed)
        entity.ParticipantRiskCodeDeletedList.Add(New ParticipantRiskCode With {.ID = deletedID})

        Call New RiskConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        ' A second write with an empty entity must leave every pending Added, Modified and Deleted
        ' state in place, because the asserts below run after both calls.
        Call New RiskConvertor().LoadCollectionIntoDataset(ds, Received(New RiskDatasetEntity()))

        Dim addedRow = ds.ParticipantRiskCode.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        ' The entity never set InsertDt, yet the stored value is later than Day, so the write
        ' stamps it.
        Assert.True(addedRow.InsertDt > Day)
        ' The new priority row is reached through the relation from the new code row. It is the
        ' only child, with number 4, despite the flagless duplicate entry for the same code.
        Assert.Equal(4, addedRow.GetParticipantRiskCodePriorityRows().Single().RiskPrtyNr)
        Dim changedRow = ds.ParticipantRiskCode.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal({"102", "Changed", "I"}, {changedRow.ParticipantRiskCd, changedRow.Name, changedRow.Status})
        Assert.True(changedRow.CanEditIn)
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        ' Single() expects only the changed priority. The C priority from the deleted list is no
        ' longer returned as a child row.
        Dim priRow = changedRow.GetParticipantRiskCodePriorityRows().Single()
        ' RiskPrtyNr is turned into a string so both values fit in one string array.
        Assert.Equal({"B", "5"}, {priRow.ParticipantTypeCd, priRow.RiskPrtyNr.ToString()})
        Assert.Equal(DataRowState.Modified, priRow.RowState)
        ' Covers the deleted code and both priority rows, including the one removed only through
        ' its parent.
        Assert.All(deletedRows, Sub(r) Assert.Equal(DataRowState.Deleted, r.RowState))
    End Sub

    <Fact>
    Public Sub GrowthDataConvertor_LoadsRowsWithNullablePercentile85()
        Dim ds As New GrowthDataDataset()
        Dim id = Guid.NewGuid()
        ' Nineteen positional values: ID, chart type, sex, chart variable, L, M, S, ten
        ' percentiles from the 3rd to the 97th, then insert staff and date.
        ds.GrowthData.Rows.Add(id, "WFA", "M", 45.5D, 1.1D, 2.2D, 3.3D, 3D, 5D, 10D, 25D, 50D, 75D, 85D, 90D, 95D, 97D, Staff, Day)
        ' Only the 85th-percentile slot gets DBNull. The other percentiles take 0 because the test
        ' reads only Percentile85Qt as nullable.
        ds.GrowthData.Rows.Add(Guid.NewGuid(), "LFA", "F", 46D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, DBNull.Value, 0D, 0D, 0D, Staff, Day)

        Dim list = New GrowthDataConvertor().LoadDatasetIntoCollection(ds).GrowthDataList

        Assert.Equal({"WFA", "LFA"}, list.Select(Function(g) g.ChartTypeCd))
        Dim g1 = list(0)
        ' Compared as strings so the Guids and the sex code fit in one array.
        Assert.Equal({id.ToString(), "M", Staff.ToString()}, {g1.ID.ToString(), g1.SexCd, g1.InsertStfpID.ToString()})
        Assert.Equal({45.5D, 1.1D, 2.2D, 3.3D, 3D, 5D, 10D, 25D, 50D, 75D, 85D, 90D, 95D, 97D},
                     {g1.ChartVariableQt, g1.LQt, g1.MQt, g1.SQt, g1.Percentile03Qt, g1.Percentile05Qt, g1.Percentile10Qt, g1.Percentile25Qt,
                      g1.Percentile50Qt, g1.Percentile75Qt, g1.Percentile85Qt.Value, g1.Percentile90Qt, g1.Percentile95Qt, g1.Percentile97Qt})
        Assert.Equal(Day, g1.InsertDt)
        ' The DBNull in the second row comes back as an empty nullable, not as 0.
        Assert.False(list(1).Percentile85Qt.HasValue)
    End Sub

    Private Shared Sub AddCounselor(ds As BFPCSetupDataset, id As Guid, full As Boolean, zip As String)
        ' Shorthand for DBNull so the sparse row below stays readable.
        Dim n = DBNull.Value
        If full Then
            ' Column order is ID, a staff ID, language, education, breastfeeding education,
            ' primary area/phone/type, alternate area/phone/type, city, zip, notes, insert and
            ' modify pairs, then RecordedDt.
            ds.BFPeerCounselor.Rows.Add(id, Staff, "L", "E", "B", "A1", "P1", "T1", "A2", "P2", "T2", "City", zip, "Notes", Staff, Day, Staff, Day, Offset)
        Else
            ' Every text column is null except ZipCode, which takes whatever zip the caller
            ' passes, even "".
            ds.BFPeerCounselor.Rows.Add(id, Staff, n, n, n, n, n, n, n, n, n, n, zip, n, Staff, Day, Staff, Day, Offset)
        End If
    End Sub

    Private Shared Sub AddDetail(ds As BFPCSetupDataset, id As Guid, counselorID As Guid, effective As Object)
        ' Column order is ID, counselor ID, insert and modify pairs, EffectiveDt (the caller's
        ' value, which may be DBNull), then DeactivationDt, which this helper always leaves null.
        ds.BFPeerCounselorDetail.Rows.Add(id, counselorID, Staff, Day, Staff, Day, effective, DBNull.Value)
    End Sub

    <Fact>
    Public Sub BFPCSetupConvertor_LoadsCounselorsWithDetailsAndCounts()
        Dim ds As New BFPCSetupDataset()
        Dim c1 = Guid.NewGuid(), c2 = Guid.NewGuid(), d1 = Guid.NewGuid()
        AddCounselor(ds, c1, True, "12345")
        AddCounselor(ds, c2, False, "")
        AddDetail(ds, d1, c1, Offset)
        AddDetail(ds, Guid.NewGuid(), c2, DBNull.Value)
        ' ParticipantCount rows are keyed by counselor ID. The DBNull count for c2 checks that a
        ' null count loads as an empty nullable.
        ds.ParticipantCount.Rows.Add(c1, 7)
        ds.ParticipantCount.Rows.Add(c2, DBNull.Value)

        Dim list = New BFPCSetupConvertor().LoadDatasetIntoCollection(ds).BFPeerCounselorList

        Dim full = list(0), empty = list(1)
        Assert.Equal({"L", "E", "B", "A1", "P1", "T1", "A2", "P2", "T2", "City", "12345", "Notes"},
                     {full.LanguageCd, full.EducationLevelCd, full.BreastFeedingEdCd, full.PrimaryAreaCode, full.PrimaryPhoneNr, full.PrimaryPhoneTypeCd,
                      full.AlternateAreaCode, full.AlternatePhoneNr, full.AlternatePhoneTypeCd, full.City, full.ZipCode, full.Notes})
        ' Worked null mapping: the null language, education, breastfeeding and both phone-type
        ' codes load as "", while area codes, phone numbers, city and notes load as Nothing.
        ' ZipCode is "" because "" was stored, not null.
        Assert.Equal({"", "", "", Nothing, Nothing, "", Nothing, Nothing, "", Nothing, "", Nothing},
                     {empty.LanguageCd, empty.EducationLevelCd, empty.BreastFeedingEdCd, empty.PrimaryAreaCode, empty.PrimaryPhoneNr, empty.PrimaryPhoneTypeCd,
                      empty.AlternateAreaCode, empty.AlternatePhoneNr, empty.AlternatePhoneTypeCd, empty.City, empty.ZipCode, empty.Notes})
        ' Only the offset is compared, confirming RecordedDt kept the five-hour offset.
        Assert.Equal(Offset.Offset, full.RecordedDt.Offset)
        Dim detail = full.BFPeerCounselorDetailList.Single()
        Assert.Equal({d1, c1}, {detail.ID, detail.BFPeerCounselor_ID})
        Assert.Equal(Offset, detail.EffectiveDt.Value)
        Assert.False(detail.DeactivationDt.HasValue)
        ' The second detail was seeded with a DBNull EffectiveDt, which loads as an empty
        ' nullable.
        Assert.False(empty.BFPeerCounselorDetailList.Single().EffectiveDt.HasValue)
        Assert.Equal(7, full.ParticipantCountList.Single().ParticipantCountMember.Value)
        ' Counts are attached to the counselor whose ID equals BFPC_ID.
        Assert.Equal(c2, empty.ParticipantCountList.Single().BFPC_ID)
        Assert.False(empty.ParticipantCountList.Single().ParticipantCountMember.HasValue)
    End Sub

    <Fact>
    Public Sub BFPCSetupConvertor_WritesNewChangedAndDeletedCounselorsAndDetails()
        Dim ds As New BFPCSetupDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), changedDetail = Guid.NewGuid(), deletedDetail = Guid.NewGuid()
        AddCounselor(ds, changedID, True, "12345")
        AddCounselor(ds, deletedID, False, "54321")
        AddDetail(ds, changedDetail, changedID, Offset)
        AddDetail(ds, deletedDetail, changedID, DBNull.Value)
        AddDetail(ds, Guid.NewGuid(), deletedID, DBNull.Value)
        ds.ParticipantCount.Rows.Add(deletedID, 3)
        ds.AcceptChanges()
        ' ParticipantCount(0) belongs to deletedID and, like detail index 2, appears in no deleted
        ' list. The test expects both to go with their counselor.
        Dim deletedRows As DataRow() = {ds.BFPeerCounselor.FindByID(deletedID), ds.BFPeerCounselorDetail(1), ds.BFPeerCounselorDetail(2), ds.ParticipantCount(0)}

        ' City and ZipCode are both "", yet the write stores null for City and "" for ZipCode, as
        ' asserted below.
        Dim added As New BFPeerCounselor With {.isNew = True, .ID = Guid.NewGuid(), .LanguageCd = "EN", .City = "", .ZipCode = "", .RecordedDt = Offset}
        added.BFPeerCounselorDetailList.Add(New BFPeerCounselorDetail With {.isNew = True, .ID = Guid.NewGuid(), .BFPeerCounselor_ID = added.ID, .EffectiveDt = Offset})
        ' LanguageCd is left Nothing, so the write must null the seeded "L", while Notes,
        ' PrimaryPhoneNr and ZipCode overwrite their seeded values.
        Dim changed As New BFPeerCounselor With {.isChanged = True, .ID = changedID, .Notes = "Moved", .PrimaryPhoneNr = "556", .ZipCode = "99999", .InsertDt = Day, .RecordedDt = Offset}
        ' EffectiveDt is left unset, so the seeded Offset becomes null, and DeactivationDt changes
        ' from null to Offset.
        changed.BFPeerCounselorDetailList.Add(New BFPeerCounselorDetail With {.isChanged = True, .ID = changedDetail, .BFPeerCounselor_ID = changedID, .InsertDt = Day, .DeactivationDt = Offset})
        changed.BFPeerCounselorDetailDeletedList.Add(New BFPeerCounselorDetail With {.ID = deletedDetail})
        Dim entity As New BFPCSetupDatasetEntity()
        entity.BFPeerCounselorList.Add(added)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        entity.BFPeerCounselorList.Add(New BFPeerCounselor With {.ID = added.ID})
        entity.BFPeerCounselorList.Add(changed)
        entity.BFPeerCounselorDeletedList.Add(New BFPeerCounselor With {.ID = deletedID})

        Call New BFPCSetupConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New BFPCSetupConvertor().LoadCollectionIntoDataset(ds, Received(New BFPCSetupDatasetEntity()))

        Dim addedRow = ds.BFPeerCounselor.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal("EN", addedRow.LanguageCd)
        Assert.True(addedRow.IsCityNull())
        Assert.Equal("", addedRow.ZipCode)
        Assert.True(addedRow.InsertDt > Day)
        Dim addedDetail = addedRow.GetBFPeerCounselorDetailRows().Single()
        Assert.Equal(Offset, addedDetail.EffectiveDt)
        Assert.True(addedDetail.IsDeactivationDtNull())
        Dim changedRow = ds.BFPeerCounselor.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal({"Moved", "556", "99999"}, {changedRow.Notes, changedRow.PrimaryPhoneNr, changedRow.ZipCode})
        Assert.True(changedRow.IsLanguageCdNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Dim detailRow = changedRow.GetBFPeerCounselorDetailRows().Single()
        Assert.Equal(DataRowState.Modified, detailRow.RowState)
        Assert.True(detailRow.IsEffectiveDtNull())
        Assert.Equal(Offset, detailRow.DeactivationDt)
        ' The changed detail gets a fresh ModifyDt, just as the changed counselor keeps its given
        ' InsertDt.
        Assert.True(detailRow.ModifyDt > Day)
        Assert.All(deletedRows, Sub(r) Assert.Equal(DataRowState.Deleted, r.RowState))
    End Sub

    Private Shared Sub AddCriteria(ds As WaitlistDataset, id As Guid, la As Object, childAge As Object, income As Object, endDt As Object)
        ' Column order after ID and LA_ID is InfantIn, ChildIn, child age, PregnantIn,
        ' BreastfeedingIn, NotBreastfeedingIn, income level, Priority1In to Priority7In, the
        ' insert and modify pairs, RecordedDt, EffectiveDt one day later, then EndDt. The Object
        ' parameters are the nullable columns, so callers can pass DBNull.
        ds.WaitListCriteria.Rows.Add(id, la, True, False, childAge, True, False, True, income, False, True, True, False, False, True, False, Staff, Day, Staff, Day, Offset, Offset.AddDays(1), endDt)
    End Sub

    <Fact>
    Public Sub WaitListConvertor_LoadsCriteria()
        Dim ds As New WaitlistDataset()
        Dim la = Guid.NewGuid()
        ' 2S is a Short literal, matching the IncomeLevelNr column.
        AddCriteria(ds, Guid.NewGuid(), la, "C1", 2S, Offset.AddDays(9))
        AddCriteria(ds, Guid.NewGuid(), DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value)

        Dim list = New WaitListConvertor().LoadDatasetIntoCollection(ds).WaitListCriteriaList

        Dim c = list(0), empty = list(1)
        Assert.Equal(la, c.LA_ID.Value)
        Assert.Equal("C1", c.ChildAgeCd)
        Assert.Equal(2S, c.IncomeLevelNr.Value)
        Assert.Equal({True, False, True, False, True, False, True, True, False, False, True},
                     {c.InfantIn, c.ChildIn, c.PregnantIn, c.BreastfeedingIn, c.NotBreastfeedingIn,
                      c.Priority1In, c.Priority2In, c.Priority3In, c.Priority4In, c.Priority5In, c.Priority6In})
        Assert.False(c.Priority7In)
        Assert.Equal({Offset, Offset.AddDays(1), Offset.AddDays(9)}, {c.RecordedDt, c.EffectiveDt, c.EndDt.Value})
        ' A null LA_ID loads as Guid.Empty with a value, whereas IncomeLevelNr and EndDt load as
        ' empty nullables and ChildAgeCd loads as "".
        Assert.Equal(Guid.Empty, empty.LA_ID.Value)
        Assert.Equal("", empty.ChildAgeCd)
        Assert.False(empty.IncomeLevelNr.HasValue)
        Assert.False(empty.EndDt.HasValue)
    End Sub

    <Fact>
    Public Sub WaitListConvertor_WritesNewChangedAndDeletedCriteria()
        Dim ds As New WaitlistDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), la = Guid.NewGuid()
        AddCriteria(ds, changedID, Guid.NewGuid(), "C1", 2S, DBNull.Value)
        AddCriteria(ds, deletedID, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value)
        ds.AcceptChanges()
        Dim deletedRow = ds.WaitListCriteria.FindByID(deletedID)

        Dim entity As New WaitlistDatasetEntity()
        Dim added As New WaitListCriteria With {.isNew = True, .ID = Guid.NewGuid(), .LA_ID = la, .ChildAgeCd = "C2", .IncomeLevelNr = 4S, .Priority7In = True, .RecordedDt = Offset, .EffectiveDt = Offset}
        entity.WaitListCriteriaList.Add(added)
        ' Guid.Empty and "" are sent with IncomeLevelNr left unset, and the write turns all three
        ' into nulls, reversing the load mapping.
        entity.WaitListCriteriaList.Add(New WaitListCriteria With {.isChanged = True, .ID = changedID, .LA_ID = Guid.Empty, .ChildAgeCd = "", .InfantIn = True,
                                        .InsertDt = Day, .RecordedDt = Offset, .EffectiveDt = Offset, .EndDt = Offset.AddDays(3)})
        entity.WaitListCriteriaDeletedList.Add(New WaitListCriteria With {.ID = deletedID})

        Call New WaitListConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New WaitListConvertor().LoadCollectionIntoDataset(ds, Received(New WaitlistDatasetEntity()))

        Dim addedRow = ds.WaitListCriteria.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal({la.ToString(), "C2", "4"}, {addedRow.LA_ID.ToString(), addedRow.ChildAgeCd, addedRow.IncomeLevelNr.ToString()})
        Assert.True(addedRow.Priority7In)
        ' EndDt was never set on the new entry, so it is stored as null.
        Assert.True(addedRow.IsEndDtNull())
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.WaitListCriteria.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.True(changedRow.IsLA_IDNull())
        Assert.True(changedRow.IsChildAgeCdNull())
        Assert.True(changedRow.IsIncomeLevelNrNull())
        Assert.Equal(Offset.AddDays(3), changedRow.EndDt)
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub ProgramParticipationConvertor_LoadsProgramTypes()
        Dim ds As New ProgramParticipationDataset()
        Dim id = Guid.NewGuid()
        ds.ProgramType.Rows.Add(id, "WIC", True, 1, "A", Staff, Day, Staff, Day)
        ' NutritionIn is DBNull here, and the load must show it as an empty nullable.
        ds.ProgramType.Rows.Add(Guid.NewGuid(), "Head Start", DBNull.Value, 2, "I", Staff, Day, Staff, Day)

        Dim list = New ProgramParticipationConvertor().LoadDatasetIntoCollection(ds).ProgramTypeList

        Assert.Equal({"WIC", "Head Start"}, list.Select(Function(p) p.Name))
        Assert.Equal(id, list(0).ID)
        Assert.True(list(0).NutritionIn.Value)
        Assert.False(list(1).NutritionIn.HasValue)
        Assert.Equal({CByte(1), CByte(2)}, list.Select(Function(p) p.DisplaySeqNr))
        Assert.Equal("I", list(1).Status)
    End Sub

    <Fact>
    Public Sub ProgramParticipationConvertor_WritesNewChangedAndDeletedProgramTypes()
        Dim ds As New ProgramParticipationDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ds.ProgramType.Rows.Add(changedID, "WIC", True, 1, "A", Staff, Day, Staff, Day)
        ds.ProgramType.Rows.Add(deletedID, "Head Start", DBNull.Value, 2, "A", Staff, Day, Staff, Day)
        ds.AcceptChanges()
        Dim deletedRow = ds.ProgramType.FindByID(deletedID)

        Dim entity As New ProgramParticipationDatasetEntity()
        ' NutritionIn = False is set explicitly and must be stored as False, not treated as
        ' missing. The changed entry below leaves it unset and ends up null.
        Dim added As New ProgramType With {.isNew = True, .ID = Guid.NewGuid(), .Name = "SNAP", .NutritionIn = False, .DisplaySeqNr = 3, .Status = "A"}
        entity.ProgramTypeList.Add(added)
        entity.ProgramTypeList.Add(New ProgramType With {.isChanged = True, .ID = changedID, .Name = "WIC 2", .DisplaySeqNr = 4, .Status = "I", .InsertDt = Day})
        entity.ProgramTypeDeletedList.Add(New ProgramType With {.ID = deletedID})

        Call New ProgramParticipationConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        Call New ProgramParticipationConvertor().LoadCollectionIntoDataset(ds, Received(New ProgramParticipationDatasetEntity()))

        Dim addedRow = ds.ProgramType.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.False(addedRow.NutritionIn)
        Assert.True(addedRow.InsertDt > Day)
        Dim changedRow = ds.ProgramType.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal({"WIC 2", "I"}, {changedRow.Name, changedRow.Status})
        ' DisplaySeqNr moves from 1 to 4, together with the name and status changes.
        Assert.Equal(4, changedRow.DisplaySeqNr)
        Assert.True(changedRow.IsNutritionInNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

End Class
