''' <summary>
''' Tests the convertors that map typed survey datasets to entity collections and back. Three
''' helpers add Survey, Question and Answer rows positionally, in column order, with the shared
''' Staff and Day values. The load tests check how DBNull columns map: some become Guid.Empty,
''' others nullables without a value. The save tests accept the dataset first, so the RowState
''' afterwards shows what the convertor added, modified or deleted. Entities go through Received
''' first, so the convertor must handle lists that arrive as Nothing.
''' </summary>
Public Class SurveyConvertorTests

    ''' <summary>
    ''' Day is a fixed past stamp, so later "&gt; Day" checks can tell freshly written times from
    ''' kept ones.
    ''' </summary>
    Private Shared ReadOnly Staff As Guid = Guid.NewGuid()
    Private Shared ReadOnly Day As New Date(2026, 1, 2)

    ''' <summary>
    ''' laID and respondents are Object so callers can pass DBNull.Value; the value order must match
    ''' the Survey table's columns.
    ''' </summary>
    Private Shared Sub AddSurvey(ds As SurveyDataset, id As Guid, laID As Object, title As String, respondents As Object)
        ds.Survey.Rows.Add(id, laID, DBNull.Value, title, "A", Staff, Day, Staff, Day, respondents, New DateTimeOffset(Day, TimeSpan.Zero), DBNull.Value)
    End Sub

    Private Shared Sub AddQuestion(ds As SurveyDataset, id As Guid, surveyID As Guid)
        ds.Question.Rows.Add(id, surveyID, 1S, DBNull.Value, "How often?", "A", Staff, Day, Staff, Day, 5)
    End Sub

    ''' <summary>
    ''' Each answer gets a fresh Guid, so callers never supply one; answerDc and responses accept
    ''' DBNull.Value.
    ''' </summary>
    Private Shared Sub AddAnswer(ds As SurveyDataset, questionID As Guid, answerDc As Object, responses As Object)
        ds.Answer.Rows.Add(Guid.NewGuid(), questionID, 1S, answerDc, "A", Staff, Day, responses)
    End Sub

    <Fact>
    Public Sub LoadDatasetIntoCollection_ReadsSurveysWithQuestionsAndAnswers()
        Dim ds As New SurveyDataset()
        ' s1 and s2 get one question each, and q1 gets two answers, one with every optional column
        ' null.
        Dim s1 = Guid.NewGuid(), s2 = Guid.NewGuid(), q1 = Guid.NewGuid(), q2 = Guid.NewGuid(), la = Guid.NewGuid()
        AddSurvey(ds, s1, la, "Intake", 4)
        AddSurvey(ds, s2, DBNull.Value, "Exit", DBNull.Value)
        AddQuestion(ds, q1, s1)
        AddQuestion(ds, q2, s2)
        AddAnswer(ds, q1, "Daily", 3)
        AddAnswer(ds, q1, DBNull.Value, DBNull.Value)
        AddAnswer(ds, q2, "Never", 1)

        Dim entity = New SurveyConvertor().LoadDatasetIntoCollection(ds)

        Assert.Equal(2, entity.SurveyList.Count)
        ' Indexing by position assumes SurveyList keeps the order in which the rows were added.
        Dim intake = entity.SurveyList(0), exitSurvey = entity.SurveyList(1)
        Assert.Equal("Intake", intake.TitleDc)
        Assert.Equal(la, intake.LA_ID.Value)
        ' A null LA_ID comes back as Guid.Empty with a value, while a null respondent count (next
        ' checks) comes back without a value.
        Assert.Equal(Guid.Empty, exitSurvey.LA_ID.Value)
        Assert.Equal(4, intake.NbrRespondents.Value)
        Assert.False(exitSurvey.NbrRespondents.HasValue)
        Assert.False(intake.EndDt.HasValue)
        Assert.Equal(q1, intake.QuestionList.Single().ID)
        Dim answers = intake.QuestionList(0).AnswerList
        Assert.Equal({"Daily", Nothing}, answers.Select(Function(a) a.AnswerDc))
        Assert.False(answers(1).NbrResponses.HasValue)
        Assert.Equal("Never", exitSurvey.QuestionList.Single().AnswerList.Single().AnswerDc)
    End Sub

    <Fact>
    Public Sub LoadCollectionIntoDataset_AddsChangesAndDeletesRows()
        Dim ds As New SurveyDataset()
        Dim changedID = Guid.NewGuid(), deletedID = Guid.NewGuid(), deletedQuestion = Guid.NewGuid()
        AddSurvey(ds, changedID, Guid.NewGuid(), "Old title", 1)
        AddSurvey(ds, deletedID, DBNull.Value, "Gone", DBNull.Value)
        AddQuestion(ds, deletedQuestion, deletedID)
        AddAnswer(ds, deletedQuestion, "Yes", 2)
        ' Makes the seeded rows Unchanged, so each RowState afterwards reflects only the
        ' convertor's work.
        ds.AcceptChanges()
        ' Taken before the load so its RowState can still be read after the convertor deletes it.
        Dim deletedRow = ds.Survey.FindByID(deletedID)

        Dim entity As New SurveyDatasetEntity()
        ' LA_ID Guid.Empty is expected back as a null column, as checked for both the added and
        ' the changed row.
        Dim added As New Survey With {.isNew = True, .ID = Guid.NewGuid(), .TitleDc = "New", .Status = "A", .LA_ID = Guid.Empty}
        Dim question As New Question With {.isNew = True, .ID = Guid.NewGuid(), .Sur_ID = added.ID, .QuestionNr = 1, .Description = "Why?", .Status = "A"}
        ' An empty AnswerDc is expected to be stored as null.
        question.AnswerList.Add(New Answer With {.isNew = True, .ID = Guid.NewGuid(), .Qst_ID = question.ID, .AnswerNr = 1, .AnswerDc = "", .Status = "A"})
        added.QuestionList.Add(question)
        ' Listed again without flags; Received leaves its empty child lists out of the message.
        added.QuestionList.Add(New Question With {.ID = question.ID})
        entity.SurveyList.Add(added)
        ' InsertDt is sent as Day and must be kept, while ModifyDt is expected to be restamped.
        entity.SurveyList.Add(New Survey With {.isChanged = True, .ID = changedID, .TitleDc = "New title", .Status = "I", .InsertDt = Day, .LA_ID = Guid.Empty})
        entity.SurveyDeletedList.Add(New Survey With {.ID = deletedID})

        Call New SurveyConvertor().LoadCollectionIntoDataset(ds, Received(entity))
        ' An empty entity, whose lists all arrive as Nothing, must leave the earlier changes as
        ' they are.
        Call New SurveyConvertor().LoadCollectionIntoDataset(ds, Received(New SurveyDatasetEntity()))

        Dim addedRow = ds.Survey.FindByID(added.ID)
        Assert.Equal(DataRowState.Added, addedRow.RowState)
        Assert.True(addedRow.IsLA_IDNull())
        Assert.True(addedRow.IsBeginDtNull())
        Assert.True(addedRow.InsertDt > Day)
        ' Single holds although the question was listed twice with the same ID.
        Assert.Equal("Why?", addedRow.GetQuestionRows().Single().Description)
        Assert.True(addedRow.GetQuestionRows()(0).GetAnswerRows().Single().IsAnswerDcNull())
        Dim changedRow = ds.Survey.FindByID(changedID)
        Assert.Equal(DataRowState.Modified, changedRow.RowState)
        Assert.Equal("New title", changedRow.TitleDc)
        Assert.True(changedRow.IsLA_IDNull())
        Assert.Equal(Day, changedRow.InsertDt)
        Assert.True(changedRow.ModifyDt > Day)
        Assert.Equal(DataRowState.Deleted, deletedRow.RowState)
        ' The seeded question and answer belonged to the deleted survey, so every row not Added
        ' must end up Deleted.
        Assert.All(ds.Question.Rows.Cast(Of DataRow)().Concat(ds.Answer.Rows.Cast(Of DataRow)()).Where(Function(r) r.RowState <> DataRowState.Added),
                   Sub(r) Assert.Equal(DataRowState.Deleted, r.RowState))
    End Sub

    <Fact>
    Public Sub LoadCollectionIntoDataset_NewWithKnownIDUpdatesAndChangedWithoutRowIsSkipped()
        Dim ds As New SurveyDataset()
        Dim knownID = Guid.NewGuid()
        AddSurvey(ds, knownID, DBNull.Value, "Known", 1)
        ds.AcceptChanges()
        Dim entity As New SurveyDatasetEntity()
        entity.SurveyList.Add(New Survey With {.isNew = True, .ID = knownID, .TitleDc = "Again", .Status = "A"})
        entity.SurveyList.Add(New Survey With {.isChanged = True, .ID = Guid.NewGuid(), .TitleDc = "Nowhere", .Status = "A"})

        Call New SurveyConvertor().LoadCollectionIntoDataset(ds, entity)

        Assert.Equal(1, ds.Survey.Count)
        Assert.Equal("Again", ds.Survey.FindByID(knownID).TitleDc)
    End Sub

    <Fact>
    Public Sub SurveyReadonlyConvertor_LoadsSurveysWithQuestionsAndAnswers()
        Dim ds As New SurveyReadonlyDataset()
        Dim s1 = Guid.NewGuid(), s2 = Guid.NewGuid(), q1 = Guid.NewGuid()
        ' A -5 hour offset checks that EndDt keeps its offset, not only its instant.
        ds.SurveyReadonly.Rows.Add(s1, DBNull.Value, Guid.NewGuid(), "Intake", "A", DBNull.Value, New DateTimeOffset(Day, TimeSpan.FromHours(-5)))
        ds.SurveyReadonly.Rows.Add(s2, Guid.NewGuid(), DBNull.Value, "Exit", "I", New DateTimeOffset(Day, TimeSpan.Zero), DBNull.Value)
        ' SingleAnsIn is False here and DBNull for s2's question, where it must load without a
        ' value.
        ds.QuestionReadonly.Rows.Add(q1, s1, 2S, False, "Which?", "A")
        ds.QuestionReadonly.Rows.Add(Guid.NewGuid(), s2, 1S, DBNull.Value, "When?", "A")
        ds.AnswerReadonly.Rows.Add(Guid.NewGuid(), q1, 1S, DBNull.Value, "A")
        ds.AnswerReadonly.Rows.Add(Guid.NewGuid(), q1, 2S, "Milk", "A")

        Dim entity = New SurveyReadonlyConvertor().LoadDatasetIntoCollection(ds)

        Assert.Equal({"Intake", "Exit"}, entity.SurveyReadonlyList.Select(Function(s) s.TitleDc))
        Dim intake = entity.SurveyReadonlyList(0)
        Assert.Equal(Guid.Empty, intake.LA_ID.Value)
        Assert.False(intake.BeginDt.HasValue)
        Assert.Equal(TimeSpan.FromHours(-5), intake.EndDt.Value.Offset)
        Assert.Equal({Nothing, "Milk"}, intake.QuestionReadonlyList.Single().AnswerReadonlyList.Select(Function(a) a.AnswerDc))
        Assert.False(entity.SurveyReadonlyList(1).QuestionReadonlyList.Single().SingleAnsIn.HasValue)
    End Sub

    <Fact>
    Public Sub SurveySearchConvertor_LoadsResults()
        Dim ds As New SurveySearchResultsDataset()
        ' FFClinicID takes an Integer and FFLocalAgencyID a Short (7S); each row leaves the other
        ' null.
        ds.SurveySearchResult.Rows.Add(Guid.NewGuid(), "Intake", 12, DBNull.Value, New DateTimeOffset(Day, TimeSpan.Zero), DBNull.Value)
        ds.SurveySearchResult.Rows.Add(Guid.NewGuid(), "Exit", DBNull.Value, 7S, DBNull.Value, New DateTimeOffset(Day, TimeSpan.Zero))

        Dim results = New SurveySearchConvertor().LoadDatasetIntoCollection(ds).SurveySearchResultList

        Assert.Equal({"Intake", "Exit"}, results.Select(Function(r) r.TitleDc))
        Assert.Equal(12, results(0).FFClinicID.Value)
        Assert.False(results(0).FFLocalAgencyID.HasValue)
        Assert.False(results(0).EndDt.HasValue)
        Assert.False(results(1).FFClinicID.HasValue)
        Assert.Equal(7S, results(1).FFLocalAgencyID.Value)
        ' With a zero offset, the DateTime part equals Day exactly.
        Assert.Equal(Day, results(1).EndDt.Value.DateTime)
    End Sub

End Class
