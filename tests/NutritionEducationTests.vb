''' <summary>
''' Tests the nutrition education convertors: flat topic and title lists, pamphlets with their
''' topics, and trees in which topics hold subtopics that hold counseling points. The write tests
''' seed rows, call AcceptChanges, load, then edit flags and lists. They pass the entity through
''' Received, write it back, then write an empty entity, and check row states only afterwards.
''' Nullable indicator, LA and sequence columns are checked in both directions, because a null
''' column and an empty or missing entity value map onto each other. The two topic tree convertors
''' load one shared dataset and are held to the same assertions.
''' </summary>
Public Class NutritionEducationTests

    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    Private Shared ReadOnly Day As New Date(2026, 1, 2)

    <Fact>
    Public Sub NutritionEdTopicConvertor_LoadsTopicsAndWritesThemBack()
        Dim ds As New NutritionEdTopicsDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid()
        ' After the ID and name, the five indicators run infant, child, pregnant, breastfeeding
        ' and not breastfeeding. Child and not breastfeeding are null here, and they load as no
        ' value.
        ds.NutritionEducationTopic.Rows.Add(changedID, "Iron", True, DBNull.Value, False, True, DBNull.Value, 2, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationTopic.Rows.Add(deletedID, "Water", False, False, True, False, True, 1, "A", Staff, Day, Staff, Day)
        ds.AcceptChanges()
        Dim changedRow = ds.NutritionEducationTopic.FindByID(changedID), deletedRow = ds.NutritionEducationTopic.FindByID(deletedID)
        Dim convertor As New NutritionEdTopicConvertor()

        Dim entity = convertor.LoadDatasetIntoCollection(ds)

        Assert.Equal({"Iron", "Water"}, entity.NutritionEducationTopicList.Select(Function(t) t.Name))
        Dim iron = entity.NutritionEducationTopicList(0)
        Assert.True(iron.InfantIn.Value)
        Assert.False(iron.ChildIn.HasValue)
        Assert.False(iron.PregnantIn.Value)
        Assert.True(iron.BreastfeedingIn.Value)
        Assert.False(iron.NotBreastfeedingIn.HasValue)
        ' The sequence number loads as a Byte, so the expected 2 is cast to match.
        Assert.Equal(CByte(2), iron.DisplaySeqNr)
        Assert.Equal(Day, iron.ModifyDt)

        ' Setting InfantIn to Nothing must clear its column, while ChildIn goes from null to True.
        iron.isChanged = True : iron.Name = "Iron rich" : iron.InfantIn = Nothing : iron.ChildIn = True
        ' Water moves from the main list to the deleted list, and its row must end up Deleted.
        entity.NutritionEducationTopicDeletedList.Add(entity.NutritionEducationTopicList(1))
        entity.NutritionEducationTopicList.RemoveAt(1)
        ' Only PregnantIn is set, so the other indicators, such as ChildIn checked below, are
        ' written as null.
        Dim added As New NutritionEducationTopic With {.isNew = True, .ID = Guid.NewGuid(), .Name = "Fiber", .PregnantIn = True, .DisplaySeqNr = 3, .Status = "A"}
        entity.NutritionEducationTopicList.Add(added)
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New NutritionEdTopicsDatasetEntity()))

        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("Iron rich", changedRow.Name)
        Assert.True(changedRow.IsInfantInNull())
        Assert.True(changedRow.ChildIn)
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
        Dim addedRow = ds.NutritionEducationTopic.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.PregnantIn)
        Assert.True(addedRow.IsChildInNull())
        Assert.True(addedRow.InsertDt > Day)
    End Sub

    <Fact>
    Public Sub NutritionEducationSubTopicConvertor_LoadsTreeAndWritesItBack()
        Dim ds As New NutritionEducationSubTopicDataset()
        ' Topics t1 and t2 each own one subtopic, s1 and s2. Subtopic s1 owns counseling points c1
        ' and c2, and s2 owns c3.
        Dim t1 = Guid.NewGuid(), t2 = Guid.NewGuid(), s1 = Guid.NewGuid(), s2 = Guid.NewGuid(), c1 = Guid.NewGuid(), c2 = Guid.NewGuid(), c3 = Guid.NewGuid()
        ds.SubTopicNutritionEducationTopic.Rows.Add(t1, "Iron", True, False, True, False, True, 1, "A", Staff, Day, Staff, Day)
        ds.SubTopicNutritionEducationTopic.Rows.Add(t2, "Water", False, True, False, True, False, 2, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationSubTopic.Rows.Add(s1, t1, "Meat", 1, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationSubTopic.Rows.Add(s2, t2, "Juice", 1, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationCounselingPoint.Rows.Add(c1, s1, "Lean", 1, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationCounselingPoint.Rows.Add(c2, s1, "Red", 2, "A", Staff, Day, Staff, Day)
        ds.NutritionEducationCounselingPoint.Rows.Add(c3, s2, "Less", 1, "A", Staff, Day, Staff, Day)
        ds.AcceptChanges()
        ' Rows from all three tables, keyed by ID, which works because every ID is a fresh Guid.
        ' The row references can still report RowState after the write-back.
        Dim rows = ds.Tables.Cast(Of DataTable)().SelectMany(Function(t) t.Rows.Cast(Of DataRow)()).ToDictionary(Function(r) CType(r("ID"), Guid))
        Dim convertor As New NutritionEducationSubTopicConvertor()

        Dim entity = convertor.LoadDatasetIntoCollection(ds)

        Dim iron = entity.SubTopicNutritionEducationTopicList(0), water = entity.SubTopicNutritionEducationTopicList(1)
        ' Iron was seeded with infant, pregnant and not breastfeeding True and the other two
        ' indicators False.
        Assert.True(iron.NotBreastfeedingIn)
        Assert.False(iron.ChildIn)
        Dim meat = iron.NutritionEducationSubTopicList.Single()
        ' Each subtopic carries its parent topic's ID, and each counseling point carries its
        ' subtopic's ID.
        Assert.Equal(t1, meat.NETop_ID)
        Assert.Equal({"Lean", "Red"}, meat.NutritionEducationCounselingPointList.Select(Function(c) c.Name))
        Assert.Equal(s1, meat.NutritionEducationCounselingPointList(1).NESubTop_ID)
        Assert.Equal("Less", water.NutritionEducationSubTopicList.Single().NutritionEducationCounselingPointList.Single().Name)

        iron.isChanged = True : iron.Name = "Iron rich"
        Dim lean = meat.NutritionEducationCounselingPointList(0)
        lean.isChanged = True : lean.Name = "Lean cuts"
        ' Red is listed as deleted but left, unflagged, in meat's main list.
        meat.NutritionEducationCounselingPointDeletedList.Add(meat.NutritionEducationCounselingPointList(1))
        ' Deleting water lists only the topic itself; its subtopic and counseling point are still
        ' expected to end up Deleted.
        entity.SubTopicNutritionEducationTopicDeletedList.Add(water)
        entity.SubTopicNutritionEducationTopicList.Remove(water)
        Dim added As New SubTopicNutritionEducationTopic With {.isNew = True, .ID = Guid.NewGuid(), .Name = "Fiber", .ChildIn = True, .Status = "A"}
        ' The new subtopic and counseling point refer to their new parents' IDs, which the
        ' relation lookups at the end follow.
        Dim addedSub As New NutritionEducationSubTopic With {.isNew = True, .ID = Guid.NewGuid(), .NETop_ID = added.ID, .Name = "Grains", .Status = "A"}
        addedSub.NutritionEducationCounselingPointList.Add(New NutritionEducationCounselingPoint With {.isNew = True, .ID = Guid.NewGuid(), .NESubTop_ID = addedSub.ID, .Name = "Whole", .Status = "A"})
        added.NutritionEducationSubTopicList.Add(addedSub)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        added.NutritionEducationSubTopicList.Add(New NutritionEducationSubTopic With {.ID = addedSub.ID})
        entity.SubTopicNutritionEducationTopicList.Add(added)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        entity.SubTopicNutritionEducationTopicList.Add(New SubTopicNutritionEducationTopic With {.ID = added.ID})
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New NutritionEducationSubTopicDatasetEntity()))

        ' In order: iron renamed, water deleted, meat untouched so still Unchanged, juice and less
        ' deleted along with water, lean renamed and red deleted.
        Assert.Equal({DataRowState.Modified, DataRowState.Deleted, DataRowState.Unchanged, DataRowState.Deleted, DataRowState.Modified, DataRowState.Deleted, DataRowState.Deleted},
                     {t1, t2, s1, s2, c1, c2, c3}.Select(Function(id) rows(id).RowState))
        Assert.Equal("Iron rich", CStr(rows(t1)("Name")))
        Assert.Equal("Lean cuts", CStr(rows(c1)("Name")))
        ' The update keeps the counseling point's original insert date.
        Assert.Equal(Day, CDate(rows(c1)("InsertDt")))
        Dim addedRow = ds.SubTopicNutritionEducationTopic.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.ChildIn)
        Assert.True(addedRow.InsertDt > Day)
        ' From the new topic's row, the relation lookups reach its new subtopic and then that
        ' subtopic's counseling point.
        Assert.Equal("Whole", addedRow.GetNutritionEducationSubTopicRows().Single().GetNutritionEducationCounselingPointRows().Single().Name)
    End Sub

    <Fact>
    Public Sub NutritionEducationTitleConvertor_LoadsTitlesAndWritesThemBack()
        Dim ds As New NutritionEducationTitlesDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), la = Guid.NewGuid()
        ' 300S shows that the sequence number is a Short in this table, unlike the Byte in the
        ' topic tables.
        ds.NutritionEdClass.Rows.Add(changedID, la, "Basics", 300S, "A", Staff, Day, Staff, Day)
        ' The second class has a null LA ID, which loads as Guid.Empty with a value, not as an
        ' empty Nullable.
        ds.NutritionEdClass.Rows.Add(deletedID, DBNull.Value, "Advanced", 2S, "A", Staff, Day, Staff, Day)
        ds.AcceptChanges()
        Dim changedRow = ds.NutritionEdClass.FindByID(changedID), deletedRow = ds.NutritionEdClass.FindByID(deletedID)
        Dim convertor As New NutritionEducationTitleConvertor()

        Dim entity = convertor.LoadDatasetIntoCollection(ds)

        Assert.Equal({"Basics", "Advanced"}, entity.NutritionEdClassList.Select(Function(c) c.Name))
        Dim basics = entity.NutritionEdClassList(0)
        Assert.Equal(la, basics.LA_ID.Value)
        Assert.Equal(Guid.Empty, entity.NutritionEdClassList(1).LA_ID.Value)
        Assert.Equal(300S, basics.DisplaySeqNr)

        ' Setting LA_ID to Guid.Empty writes the column as null, the reverse of what loading does.
        basics.isChanged = True : basics.Name = "Basics 2" : basics.LA_ID = Guid.Empty
        entity.NutritionEdClassDeletedList.Add(entity.NutritionEdClassList(1))
        entity.NutritionEdClassList.RemoveAt(1)
        Dim added As New NutritionEdClass With {.isNew = True, .ID = Guid.NewGuid(), .LA_ID = la, .Name = "New", .DisplaySeqNr = 3, .Status = "A"}
        entity.NutritionEdClassList.Add(added)
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New NutritionEducationTitlesDatasetEntity()))

        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("Basics 2", changedRow.Name)
        Assert.True(changedRow.IsLA_IDNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
        Dim addedRow = ds.NutritionEdClass.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal(la, addedRow.LA_ID)
        Assert.True(addedRow.InsertDt > Day)
    End Sub

    ''' <summary>
    ''' Only the water pamphlet gets this LA ID, so after loading the two pamphlets tell a null LA
    ''' apart from a set one.
    ''' </summary>
    Private Shared ReadOnly PamphletLA As Guid = Guid.NewGuid()

    ''' <summary>
    ''' Builds the read-only dataset that both topic convertors load. It holds two topics with
    ''' opposite indicators, one subtopic each and two counseling points under the iron subtopic
    ''' only. It also holds one pamphlet per topic and two pamphlet items. There is no
    ''' AcceptChanges, since only loading is tested.
    ''' </summary>
    Private Shared Function TopicsDataset() As NutritionEducationTopicsDataset
        Dim ds As New NutritionEducationTopicsDataset()
        Dim t1 = Guid.NewGuid(), t2 = Guid.NewGuid(), s1 = Guid.NewGuid(), s2 = Guid.NewGuid()
        ds.NutritionEducationTopicReadOnly.Rows.Add(t1, "Iron", True, DBNull.Value, False, True, False, 1, "A")
        ds.NutritionEducationTopicReadOnly.Rows.Add(t2, "Water", False, False, True, False, True, 2, "I")
        ds.NutritionEducationSubTopicReadOnly.Rows.Add(s1, t1, "Meat", 1, "A")
        ds.NutritionEducationSubTopicReadOnly.Rows.Add(s2, t2, "Juice", 1, "A")
        ds.NutritionEducationCounselingPointReadOnly.Rows.Add(Guid.NewGuid(), s1, "Lean", 1, "A")
        ds.NutritionEducationCounselingPointReadOnly.Rows.Add(Guid.NewGuid(), s1, "Red", 2, "A")
        ds.NutritionEducationPamphletReadOnly.Rows.Add(Guid.NewGuid(), t1, DBNull.Value, "Iron facts", "A")
        ds.NutritionEducationPamphletReadOnly.Rows.Add(Guid.NewGuid(), t2, PamphletLA, "Drink up", "A")
        ' Pamphlet items are not tied to a topic and load into a flat list on the entity.
        ds.PamphletItemsReadOnly.Rows.Add(Guid.NewGuid(), "Leaflet", Guid.NewGuid(), 400S, "Two pages")
        ds.PamphletItemsReadOnly.Rows.Add(Guid.NewGuid(), "Poster", Guid.NewGuid(), 1S, "A3")
        Return ds
    End Function

    ''' <summary>
    ''' Checks the tree built from TopicsDataset. Null indicators load as no value, and a subtopic
    ''' without counseling points gets an empty list. A null pamphlet LA loads as Guid.Empty, and
    ''' pamphlet items keep their row order.
    ''' </summary>
    Private Shared Sub AssertTopicTree(entity As NutritionEducationTopicsDatasetEntity)
        Assert.Equal({"Iron", "Water"}, entity.NutritionEducationTopicReadOnlyList.Select(Function(t) t.Name))
        Dim iron = entity.NutritionEducationTopicReadOnlyList(0), water = entity.NutritionEducationTopicReadOnlyList(1)
        Assert.False(iron.ChildIn.HasValue)
        Assert.False(water.ChildIn.Value)
        Assert.True(water.NotBreastfeedingIn)
        Assert.Equal("I", water.Status)
        Assert.Equal({"Lean", "Red"}, iron.NutritionEducationSubTopicReadOnlyList.Single().NutritionEducationCounselingPointReadOnlyList.Select(Function(c) c.Name))
        Assert.Empty(water.NutritionEducationSubTopicReadOnlyList.Single().NutritionEducationCounselingPointReadOnlyList)
        Assert.Equal(Guid.Empty, iron.NutritionEducationPamphletReadOnlyList.Single().LA_ID.Value)
        Assert.Equal(PamphletLA, water.NutritionEducationPamphletReadOnlyList.Single().LA_ID.Value)
        Assert.Equal(iron.ID, iron.NutritionEducationPamphletReadOnlyList(0).NETop_ID)
        Assert.Equal({"Leaflet", "Poster"}, entity.PamphletItemsReadOnlyList.Select(Function(p) p.Name))
        Assert.Equal(400S, entity.PamphletItemsReadOnlyList(0).DisplaySeqNr)
        Assert.Equal("A3", entity.PamphletItemsReadOnlyList(1).Description)
    End Sub

    <Fact>
    Public Sub NutritionEducationTopicConvertor_LoadsTopicTreeAndPamphletItems()
        AssertTopicTree(New NutritionEducationTopicConvertor().LoadDatasetIntoCollection(TopicsDataset()))
    End Sub

    <Fact>
    Public Sub NutritionEducationTopicReadOnlyConvertor_LoadsTopicTreeAndPamphletItems()
        ' Uses the same dataset and assertions as the test above, so both convertors must build an
        ' identical tree.
        AssertTopicTree(New NutritionEducationTopicReadOnlyConvertor().LoadDatasetIntoCollection(TopicsDataset()))
    End Sub

    <Fact>
    Public Sub NutritionEducationTopicPamphletsConvertor_LoadsPamphletsAndTopicsAndWritesThemBack()
        Dim ds As New NETopicPamphletsDataset()
        Dim p1 = Guid.NewGuid(), p2 = Guid.NewGuid(), t1 = Guid.NewGuid(), t2 = Guid.NewGuid(), la = Guid.NewGuid()
        ds.NETopicPamphlet.Rows.Add(p1, t1, DBNull.Value, "Iron facts", "A", Staff, Day, Staff, Day)
        ds.NETopicPamphlet.Rows.Add(p2, t2, la, "Drink up", "A", Staff, Day, Staff, Day)
        ' Columns are ID, name, status and sequence number.
        ds.NETopicNutritionEducationTopic.Rows.Add(t1, "Iron", "A", 1)
        ds.NETopicNutritionEducationTopic.Rows.Add(t2, "Water", "I", 2)
        ds.AcceptChanges()
        Dim rows = ds.Tables.Cast(Of DataTable)().SelectMany(Function(t) t.Rows.Cast(Of DataRow)()).ToDictionary(Function(r) CType(r("ID"), Guid))
        Dim convertor As New NutritionEducationTopicPamphletsConvertor()

        Dim entity = convertor.LoadDatasetIntoCollection(ds)

        Dim ironFacts = entity.NETopicPamphletList(0), drinkUp = entity.NETopicPamphletList(1)
        ' As in the other loads, a null LA column comes back as Guid.Empty.
        Assert.Equal(Guid.Empty, ironFacts.LA_ID.Value)
        Assert.Equal(la, drinkUp.LA_ID.Value)
        Assert.Equal(t2, drinkUp.NETop_ID)
        Assert.Equal({"Iron", "Water"}, entity.NETopicNutritionEducationTopicList.Select(Function(t) t.Name))
        Assert.Equal(CByte(2), entity.NETopicNutritionEducationTopicList(1).DisplaySeqNr)

        ' Setting LA_ID to Nothing leaves the Nullable without a value, which is written as a null
        ' column.
        drinkUp.isChanged = True : drinkUp.Name = "Drink more" : drinkUp.LA_ID = Nothing
        ' Iron facts goes on the deleted list while still sitting unflagged in the main list, and
        ' its row must still end up Deleted.
        entity.NETopicPamphletDeletedList.Add(ironFacts)
        Dim iron = entity.NETopicNutritionEducationTopicList(0)
        iron.isChanged = True : iron.Status = "I"
        ' The water topic is likewise listed as deleted while it stays in the main list.
        entity.NETopicNutritionEducationTopicDeletedList.Add(entity.NETopicNutritionEducationTopicList(1))
        Dim added As New NETopicPamphlet With {.isNew = True, .ID = Guid.NewGuid(), .NETop_ID = t1, .LA_ID = la, .Name = "Fiber", .Status = "A"}
        entity.NETopicPamphletList.Add(added)
        Dim addedTopic As New NETopicNutritionEducationTopic With {.isNew = True, .ID = Guid.NewGuid(), .Name = "Fiber", .Status = "A", .DisplaySeqNr = 3}
        entity.NETopicNutritionEducationTopicList.Add(addedTopic)
        convertor.LoadCollectionIntoDataset(ds, Received(entity))
        convertor.LoadCollectionIntoDataset(ds, Received(New NETopicPamphletsDatasetEntity()))

        ' Pamphlet p1 and topic t2 end up deleted; pamphlet p2 and topic t1 end up modified.
        Assert.Equal({DataRowState.Deleted, DataRowState.Modified, DataRowState.Modified, DataRowState.Deleted}, {p1, p2, t1, t2}.Select(Function(id) rows(id).RowState))
        Dim changedRow = ds.NETopicPamphlet.FindByID(p2)
        Assert.Equal("Drink more", changedRow.Name)
        Assert.True(changedRow.IsLA_IDNull())
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal("I", ds.NETopicNutritionEducationTopic.FindByID(t1).Status)
        Dim addedRow = ds.NETopicPamphlet.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.Equal(la, addedRow.LA_ID)
        Assert.True(addedRow.InsertDt > Day)
        ' The sequence number 3 set on the entity reaches the new row.
        Assert.Equal(3, ds.NETopicNutritionEducationTopic.FindByID(addedTopic.ID).DisplaySeqNr)
    End Sub

End Class
