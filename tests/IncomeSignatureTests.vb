''' <summary>
''' Tests the convertors that move income guideline, interview starter, signature pad prompt and
''' output template data between typed datasets and entity lists. The read-write tests share one
''' sequence. They seed rows and call AcceptChanges so the rows start Unchanged, then load them into
''' an entity. Next they mark one item changed, add a new one and list another as deleted, pass the
''' entity through Received and write it back, then write an empty entity. Row states and stamps are
''' checked only after both writes, while the read-only tests only load and compare values in row
''' order.
''' </summary>
Public Class IncomeSignatureTests

    ''' <summary>
    ''' One staff ID, written as both the insert and the modify staff on every seeded row.
    ''' </summary>
    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Day is the insert and modify stamp on every seeded row. Stamps written by a convertor are
    ''' asserted to be later than Day, which tells stamps set by the write apart from ones it kept.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2026, 1, 2)
    ''' <summary>
    ''' Carries a -6 hour offset, so the tests can see that the offset itself survives loading, not
    ''' only the instant.
    ''' </summary>
    Private Shared ReadOnly Eff As New DateTimeOffset(Day, TimeSpan.FromHours(-6))

    <Fact>
    Public Sub IncomeGuidelineConvertor_LoadsAndWritesGuidelines()
        Dim ds As New IncomeGuidelinesDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ' Column order here is ID, family size, then the annual, monthly, twice-monthly, biweekly
        ' and weekly amounts, two staff/date pairs and the effective date.
        ds.IncomeGuideline.Rows.Add(changedID, 2S, 1200D, 100D, 50D, 46D, 23D, Staff, Day, Staff, Day, Eff)
        ds.IncomeGuideline.Rows.Add(deletedID, 3S, 2400D, 200D, 99D, 92D, 46D, Staff, Day, Staff, Day, Eff.AddYears(1))
        ' AcceptChanges makes both rows Unchanged, so any Modified or Deleted state seen later can
        ' only come from the write-back.
        ds.AcceptChanges()
        Dim changedRow = ds.IncomeGuideline.FindByID(changedID), deletedRow = ds.IncomeGuideline.FindByID(deletedID)
        Dim convertor As New IncomeGuidelineConvertor()

        Dim loaded = convertor.LoadDatasetIntoCollection(ds).IncomeGuidelineList

        ' Items come back in row order, which the index-based checks below rely on.
        Assert.Equal({changedID, deletedID}, loaded.Select(Function(g) g.ID))
        Dim g1 = loaded(0)
        Assert.Equal({1200D, 100D, 50D, 46D, 23D}, {g1.AnnualAmt, g1.MonthlyAmt, g1.TwiceMonthlyAmt, g1.BiWeeklyAmt, g1.WeeklyAmt})
        Assert.Equal(2S, g1.FamilySizeQt)
        Assert.Equal(Eff.Offset, g1.EffectiveDt.Offset)
        Assert.Equal(Eff.AddYears(1), loaded(1).EffectiveDt)

        ' Only isChanged marks g1 for update; on write the monthly amount goes from 100 to 110.
        g1.isChanged = True
        g1.MonthlyAmt = 110D
        Dim entity As New IncomeGuidelinesDatasetEntity()
        ' The new item sets only family size, weekly amount and effective date; its other fields
        ' keep their defaults.
        Dim added As New IncomeGuideline With {.isNew = True, .ID = Guid.NewGuid(), .FamilySizeQt = 4S, .WeeklyAmt = 70D, .EffectiveDt = Eff}
        entity.IncomeGuidelineList.Add(added)
        entity.IncomeGuidelineList.Add(g1)
        entity.IncomeGuidelineDeletedList.Add(loaded(1))
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        ' Writing an empty entity after the real one must leave the rows from the first write as
        ' they are.
        convertor.LoadCollectionIntoDataset(ds, Received(New IncomeGuidelinesDatasetEntity()))

        Dim addedRow = ds.IncomeGuideline.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal(70D, addedRow.WeeklyAmt)
        ' The convertor stamps the insert time itself; the test only knows that it is later than
        ' Day.
        Assert.True(addedRow.InsertDt > Day)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal(110D, changedRow.MonthlyAmt)
        ' The update keeps InsertDt at Day, while ModifyDt moves later.
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub IncomeGuidelinesReadOnlyConvertor_LoadsAndWritesGuidelines()
        Dim ds As New IncomeGuidelinesReadOnlyDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ' In this read-only table the twice-monthly column comes before monthly, so 50 is
        ' twice-monthly and 100 is monthly, matching how the assertion below maps them.
        ds.IncomeGuidelineRO.Rows.Add(changedID, 2S, 1200D, 50D, 100D, 46D, 23D, Eff)
        ds.IncomeGuidelineRO.Rows.Add(deletedID, 3S, 2400D, 99D, 200D, 92D, 46D, Eff)
        ds.AcceptChanges()
        Dim changedRow = ds.IncomeGuidelineRO.FindByID(changedID), deletedRow = ds.IncomeGuidelineRO.FindByID(deletedID)
        Dim convertor As New IncomeGuidelinesReadOnlyConvertor()

        Dim loaded = convertor.LoadDatasetIntoCollection(ds).IncomeGuidelineROList

        Assert.Equal({2S, 3S}, loaded.Select(Function(g) g.FamilySizeQt))
        Dim g1 = loaded(0)
        Assert.Equal({1200D, 50D, 100D, 46D, 23D}, {g1.AnnualAmt, g1.TwiceMonthlyAmt, g1.MonthlyAmt, g1.BiWeeklyAmt, g1.WeeklyAmt})
        Assert.Equal(Eff.Offset, g1.EffectiveDt.Offset)

        g1.isChanged = True
        g1.TwiceMonthlyAmt = 55D
        Dim entity As New IncomeGuidelinesReadOnlyDatasetEntity()
        Dim added As New IncomeGuidelineRO With {.isNew = True, .ID = Guid.NewGuid(), .FamilySizeQt = 4S, .AnnualAmt = 3600D, .EffectiveDt = Eff}
        entity.IncomeGuidelineROList.Add(added)
        entity.IncomeGuidelineROList.Add(g1)
        entity.IncomeGuidelineRODeletedList.Add(loaded(1))
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New IncomeGuidelinesReadOnlyDatasetEntity()))

        Dim addedRow = ds.IncomeGuidelineRO.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal({4S, 3600D}, {addedRow.FamilySizeQt, addedRow.AnnualAmt})
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        ' Only the twice-monthly amount changed, from 50 to 55; monthly stays at 100.
        Assert.Equal({55D, 100D}, {changedRow.TwiceMonthlyAmt, changedRow.MonthlyAmt})
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub InterviewStarterConvertor_LoadsAndWritesStarters()
        Dim ds As New InterviewStartersDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ds.InterviewStarter.Rows.Add(changedID, "W", "HLT", "Hello", Staff, Day, Staff, Day)
        ' Null starter text is seeded so the load can be seen turning DBNull into Nothing.
        ds.InterviewStarter.Rows.Add(deletedID, "C", "NUT", DBNull.Value, Staff, Day, Staff, Day)
        ds.AcceptChanges()
        Dim changedRow = ds.InterviewStarter.FindByID(changedID), deletedRow = ds.InterviewStarter.FindByID(deletedID)
        Dim convertor As New InterviewStarterConvertor()

        Dim loaded = convertor.LoadDatasetIntoCollection(ds).InterviewStarterList

        Assert.Equal({"Hello", Nothing}, loaded.Select(Function(s) s.StarterText))
        Assert.Equal({"W", "HLT"}, {loaded(0).PartTypeCd, loaded(0).SectionCd})
        ' Staff fills both staff columns of every row, so ModifyStfpID must return it.
        Assert.Equal(Staff, loaded(1).ModifyStfpID)

        loaded(0).isChanged = True
        ' An empty string here is written back as a null column, as IsStarterTextNull confirms
        ' below.
        loaded(0).StarterText = ""
        Dim entity As New InterviewStartersDatasetEntity()
        Dim added As New InterviewStarter With {.isNew = True, .ID = Guid.NewGuid(), .PartTypeCd = "I", .SectionCd = "ANT", .StarterText = "Hi"}
        entity.InterviewStarterList.Add(added)
        entity.InterviewStarterList.Add(loaded(0))
        entity.InterviewStarterDeletedList.Add(loaded(1))
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New InterviewStartersDatasetEntity()))

        Dim addedRow = ds.InterviewStarter.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal({"I", "ANT", "Hi"}, {addedRow.PartTypeCd, addedRow.SectionCd, addedRow.StarterText})
        Assert.True(addedRow.InsertDt > Day)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.True(changedRow.IsStarterTextNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub SignaturePadConvertor_LoadsAndWritesPrompts()
        Dim ds As New SignaturePadDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ' The columns after the staff pairs are the recorded, effective and end dates; the second
        ' row's end date is null.
        ds.SignaturePadPrompt.Rows.Add(changedID, "R", "EN", "Sign here", Staff, Day, Staff, Day, Eff.AddDays(-1), Eff, Eff.AddYears(1))
        ds.SignaturePadPrompt.Rows.Add(deletedID, "P", "ES", "Firme", Staff, Day, Staff, Day, Eff, Eff.AddDays(1), DBNull.Value)
        ds.AcceptChanges()
        Dim changedRow = ds.SignaturePadPrompt.FindByID(changedID), deletedRow = ds.SignaturePadPrompt.FindByID(deletedID)
        Dim convertor As New SignaturePadConvertor()

        Dim loaded = convertor.LoadDatasetIntoCollection(ds).SignaturePadPromptList

        Assert.Equal({"Sign here", "Firme"}, loaded.Select(Function(p) p.DisplayText))
        Assert.Equal({"R", "EN"}, {loaded(0).SignatureTypeCd, loaded(0).OutputLanguageCd})
        Assert.Equal({Eff.AddDays(-1), Eff}, {loaded(0).RecordedDt, loaded(0).EffectiveDt})
        Assert.Equal(Eff.AddYears(1), loaded(0).EndDt.Value)
        Assert.False(loaded(1).EndDt.HasValue)

        loaded(0).isChanged = True
        ' Clearing EndDt must make the row's end date null on write.
        loaded(0).EndDt = Nothing
        Dim entity As New SignaturePadDatasetEntity()
        Dim added As New SignaturePadPrompt With {.isNew = True, .ID = Guid.NewGuid(), .SignatureTypeCd = "N", .OutputLanguageCd = "EN", .DisplayText = "New", .RecordedDt = Eff, .EffectiveDt = Eff, .EndDt = Eff.AddDays(30)}
        entity.SignaturePadPromptList.Add(added)
        entity.SignaturePadPromptList.Add(loaded(0))
        entity.SignaturePadPromptDeletedList.Add(loaded(1))
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New SignaturePadDatasetEntity()))

        Dim addedRow = ds.SignaturePadPrompt.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal("New", addedRow.DisplayText)
        Assert.Equal(Eff.AddDays(30), addedRow.EndDt)
        Assert.True(addedRow.InsertDt > Day)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.True(changedRow.IsEndDtNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
    End Sub

    <Fact>
    Public Sub SignaturePadPromptReadonlyConvertor_LoadsPrompts()
        Dim ds As New SignaturePadPromptReadonlyDataset()
        Dim id = Guid.NewGuid()
        ds.SignaturePadPromptReadonly.Rows.Add(id, "R", "EN", "Sign here", Eff.AddDays(-1), Eff, Eff.AddYears(1))
        ' There is no AcceptChanges here, since read-only convertors only load and row state does
        ' not matter.
        ds.SignaturePadPromptReadonly.Rows.Add(Guid.NewGuid(), "P", "ES", "Firme", Eff, Eff.AddDays(1), DBNull.Value)

        Dim prompts = New SignaturePadPromptReadonlyConvertor().LoadDatasetIntoCollection(ds).SignaturePadPromptReadonlyList

        Assert.Equal({"Sign here", "Firme"}, prompts.Select(Function(p) p.DisplayText))
        ' The ID is compared as text so that all three values fit one String array.
        Assert.Equal({id.ToString(), "R", "EN"}, {prompts(0).ID.ToString(), prompts(0).SignatureTypeCd, prompts(0).OutputLanguageCd})
        Assert.Equal({Eff.AddDays(-1), Eff}, {prompts(0).RecordedDt, prompts(0).EffectiveDt})
        Assert.Equal(Eff.AddYears(1), prompts(0).EndDt.Value)
        Assert.False(prompts(1).EndDt.HasValue)
    End Sub

    <Fact>
    Public Sub UIOutputTemplateReadOnlyConvertor_LoadsTemplates()
        Dim ds As New UIOutputTemplateDataset()
        ' Columns are the template name, then the listing code.
        ds.UIOutputTemplateReadOnly.Rows.Add("Receipt", "RCP")
        ds.UIOutputTemplateReadOnly.Rows.Add("Letter", "LTR")

        Dim templates = New UIOutputTemplateReadOnlyConvertor().LoadDatasetIntoCollection(ds).UIOutputTemplateReadOnlyList

        Assert.Equal({"Receipt", "Letter"}, templates.Select(Function(t) t.Name))
        Assert.Equal({"RCP", "LTR"}, templates.Select(Function(t) t.CSListingCd))
    End Sub

End Class
