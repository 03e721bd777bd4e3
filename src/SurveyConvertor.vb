' Converts surveys between a typed SurveyDataset and a SurveyDatasetEntity of Survey, Question and
' Answer objects, in both directions. LoadDatasetIntoCollection walks the survey table and follows
' each row's child rows, so it builds surveys that hold their questions, which hold their answers.
' LoadCollectionIntoDataset goes the other way, one level at a time. It adds or updates rows for
' new and changed objects, then descends to the children of any parent that has a row, then
' deletes the rows in that level's deleted list. Both public methods first store the entity in
' _entity, and the survey-level private methods read that field, so they may only run after that
' assignment.
Imports TALMEBEX.Services.Base.Diagnostics
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class SurveyConvertor
#Region " Properties and member variables "
    ''' <summary>
    ''' Entity that the survey-level private methods read or fill. Each public call replaces it, so
    ''' two conversions running at once on one convertor would overwrite each other's entity.
    ''' </summary>
    Private _entity As SurveyDatasetEntity
    
    Public Overridable Property Entity() As SurveyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As SurveyDatasetEntity)
            _entity = value
        End Set
    End Property
#End Region
#Region " Public methods "

    ''' <summary>
    ''' Builds a fresh entity from the survey table and drops any entity held before. The returned
    ''' object is the same one left in Entity. An empty table gives an entity whose SurveyList
    ''' starts empty and stays empty.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset) As SurveyDatasetEntity
        _entity = New SurveyDatasetEntity()

        Dim tableSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyDataTable = thisDataset.Survey
        LoadSurvey(tableSurvey)

        Return _entity
    End Function

    ''' <summary>
    ''' Writes the entity's surveys, questions and answers into thisDataset as added, modified or
    ''' deleted rows. AcceptChanges is not called, so the changes stay visible as row states.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset, ByVal entity As SurveyDatasetEntity)
        _entity = entity

        Dim tableSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyDataTable = thisDataset.Survey
        LoadSurveyList(tableSurvey)
    End Sub

#End Region
#Region " Constructors "

#End Region
#Region " Serialization "

#End Region
#Region " Private methods "

#Region " load collection into dataset "
    ''' <summary>
    ''' Copies each survey row into a new Survey, in table order. Its question rows are loaded
    ''' first, so each survey reaches SurveyList with its whole question and answer tree.
    ''' </summary>
    Private Sub LoadSurvey(ByVal tableSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyDataTable)
        For Each rowSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow In tableSurvey.Rows
            Dim objSurvey As New Survey()

            'Primary Key
            objSurvey.ID = rowSurvey.ID

            'Foreign Key
            If rowSurvey.IsLA_IDNull = True Then
                ' A null foreign key becomes Guid.Empty rather than Nothing. UpdatetableSurveyRow
                ' turns Guid.Empty back into a null column. Example: a null LA_ID column becomes
                ' Guid.Empty on the object, then SetLA_IDNull on write.
                objSurvey.LA_ID = System.Guid.Empty
            Else
                objSurvey.LA_ID = rowSurvey.LA_ID
            End If
            'Foreign Key
            If rowSurvey.IsCln_IDNull = True Then
                objSurvey.Cln_ID = System.Guid.Empty
            Else
                objSurvey.Cln_ID = rowSurvey.Cln_ID
            End If
            objSurvey.TitleDc = rowSurvey.TitleDc

            'NOTNULL
            objSurvey.Status = rowSurvey.Status

            objSurvey.InsertStfpID = rowSurvey.InsertStfpID
            objSurvey.InsertDt = rowSurvey.InsertDt
            objSurvey.ModifyStfpID = rowSurvey.ModifyStfpID
            objSurvey.ModifyDt = rowSurvey.ModifyDt

            If rowSurvey.IsNbrRespondentsNull = True Then
                ' A null count becomes Nothing rather than 0, so an unknown count stays distinct
                ' from zero respondents.
                objSurvey.NbrRespondents = New System.Nullable(Of Integer)
            Else
                objSurvey.NbrRespondents = New System.Nullable(Of Integer)(rowSurvey.NbrRespondents)
            End If

            If rowSurvey.IsBeginDtNull = True Then
                objSurvey.BeginDt = New System.Nullable(Of DateTimeOffset)
            Else
                objSurvey.BeginDt = New System.Nullable(Of DateTimeOffset)(rowSurvey.BeginDt)
            End If

            If rowSurvey.IsEndDtNull = True Then
                objSurvey.EndDt = New System.Nullable(Of DateTimeOffset)
            Else
                objSurvey.EndDt = New System.Nullable(Of DateTimeOffset)(rowSurvey.EndDt)
            End If
            ' GetQuestionRows gives only the rows related to this survey, so a survey without
            ' question rows gets no questions added.
            LoadQuestion(rowSurvey.GetQuestionRows(), objSurvey.QuestionList)
            _entity.SurveyList.Add(objSurvey)
        Next
    End Sub

    ''' <summary>
    ''' Copies the object's key, foreign-key, title, status, audit and date fields onto row. It
    ''' serves both brand-new rows, before they are added, and rows already in the table. Where the
    ''' object is new or changed, the audit dates come from the clock in UTC instead of from the
    ''' object.
    ''' </summary>
    Private Sub UpdatetableSurveyRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow, ByVal obj As Survey)
        'Update row
        'Primary key
        row.ID = obj.ID

        'Foreign key
        If obj.LA_ID.HasValue Then
            ' Nothing and Guid.Empty both end up as a null column.
            If obj.LA_ID.Equals(System.Guid.Empty) = False Then
                row.LA_ID = obj.LA_ID.Value
            Else
                row.SetLA_IDNull()
            End If
        Else
            row.SetLA_IDNull()
        End If
        'Foreign key
        If obj.Cln_ID.HasValue Then
            If obj.Cln_ID.Equals(System.Guid.Empty) = False Then
                row.Cln_ID = obj.Cln_ID.Value
            Else
                row.SetCln_IDNull()
            End If
        Else
            row.SetCln_IDNull()
        End If
        row.TitleDc = obj.TitleDc

        'NOTNULL
        row.Status = obj.Status

        row.InsertStfpID = obj.InsertStfpID
        ' For a new object the insert date is taken from the clock and whatever InsertDt it
        ' carries is ignored. An existing object keeps its stored date.
        If obj.isNew = True Then
            row.InsertDt = System.DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' New objects are stamped as modified too, so a newly added row gets both audit dates from
        ' the clock.
        If obj.isChanged = True Or obj.isNew = True Then
            row.ModifyDt = System.DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
        If obj.BeginDt.HasValue = True Then
            row.BeginDt = obj.BeginDt.Value
        Else
            row.SetBeginDtNull()
        End If
        If obj.EndDt.HasValue = True Then
            row.EndDt = obj.EndDt.Value
        Else
            row.SetEndDtNull()
        End If
    End Sub

    ''' <summary>
    ''' Finds the row of each object in the deleted list by ID. IDs with no row are skipped, and a
    ''' Nothing list deletes nothing. Question and answer rows under the survey go first, so no
    ''' child row is left referring to a deleted survey.
    ''' </summary>
    Private Sub DeletetableSurveyRow(ByVal SurveyList As ServiceList(Of Survey), ByVal tableSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyDataTable)
        For Each obj As Survey In If(SurveyList, New ServiceList(Of Survey))
            Dim rowSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow = tableSurvey.FindByID(obj.ID)
            If rowSurvey Is Nothing = False Then
                DeletetableQuestionRow(rowSurvey.GetQuestionRows())
                rowSurvey.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the given survey rows, removing their question and answer rows before each survey
    ''' row.
    ''' </summary>
    Private Sub DeletetableSurveyRow(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow In rows
            DeletetableQuestionRow(row.GetQuestionRows())
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Select Case True takes the first true case, so an object that is both new and changed
    ''' follows the new branch. A new object whose ID already has a row updates that row instead of
    ''' adding a second one. A changed object with no row is skipped. Example: two new surveys with
    ''' the same ID add one row, which the second then overwrites.
    ''' </summary>
    Private Sub LoadSurveyList(ByVal tableSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyDataTable)
        For Each objSurvey As Survey In If(_entity.SurveyList, New ServiceList(Of Survey))
            'Load collection into row
            Select Case True
                Case objSurvey.isNew
                    Dim rowSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow = tableSurvey.FindByID(objSurvey.ID)

                    If rowSurvey Is Nothing = True Then
                        rowSurvey = CType(tableSurvey.NewRow(), TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow)
                        UpdatetableSurveyRow(rowSurvey, objSurvey)
                        tableSurvey.AddSurveyRow(rowSurvey)
                    Else
                        UpdatetableSurveyRow(rowSurvey, objSurvey)
                    End If

                Case objSurvey.isChanged
                    Dim rowSurvey As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.SurveyRow = tableSurvey.FindByID(objSurvey.ID)
                    If rowSurvey Is Nothing = False Then
                        UpdatetableSurveyRow(rowSurvey, objSurvey)
                    End If

                Case Else
                    'do nothing 

            End Select

            ' Questions are written for every survey that now has a row, unchanged ones included,
            ' so a question can change while its survey does not. A changed survey with no row
            ' skips its questions as well. The question table is reached through the survey
            ' table's DataSet, which must be a SurveyDataset.
            If tableSurvey.FindByID(objSurvey.ID) Is Nothing = False Then
                Dim tableQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionDataTable = CType(tableSurvey.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset).Question
                LoadQuestionList(objSurvey.QuestionList, objSurvey.QuestionDeletedList, tableQuestion)
            End If
        Next
        'delete the rows of the deleted items
        DeletetableSurveyRow(_entity.SurveyDeletedList, tableSurvey)
    End Sub

    ''' <summary>
    ''' Builds a Question per row and loads its answers before adding it to QuestionList, the list
    ''' owned by the parent survey.
    ''' </summary>
    Private Sub LoadQuestion(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow, ByVal QuestionList As ServiceList(Of Question))
        For Each rowQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow In rows
            Dim objQuestion As New Question()

            'Primary Key
            objQuestion.ID = rowQuestion.ID
            'Foreign Key
            objQuestion.Sur_ID = rowQuestion.Sur_ID

            'NOTNULL
            objQuestion.QuestionNr = rowQuestion.QuestionNr

            If rowQuestion.IsSingleAnsInNull = True Then
                objQuestion.SingleAnsIn = New System.Nullable(Of Boolean)
            Else
                objQuestion.SingleAnsIn = New System.Nullable(Of Boolean)(rowQuestion.SingleAnsIn)
            End If
            objQuestion.Description = rowQuestion.Description

            'NOTNULL
            objQuestion.Status = rowQuestion.Status

            objQuestion.InsertStfpID = rowQuestion.InsertStfpID
            objQuestion.InsertDt = rowQuestion.InsertDt
            objQuestion.ModifyStfpID = rowQuestion.ModifyStfpID
            objQuestion.ModifyDt = rowQuestion.ModifyDt

            If rowQuestion.IsRespondentsNumberNull = True Then
                objQuestion.RespondentsNumber = New System.Nullable(Of Integer)
            Else
                objQuestion.RespondentsNumber = New System.Nullable(Of Integer)(rowQuestion.RespondentsNumber)
            End If
            LoadAnswer(rowQuestion.GetAnswerRows(), objQuestion.AnswerList)
            QuestionList.Add(objQuestion)
        Next
    End Sub

    ''' <summary>
    ''' Uses the same audit rules as UpdatetableSurveyRow: the insert date comes from the clock for
    ''' a new question, and the modify date for a new or changed one. Sur_ID is copied as given, so
    ''' the link to the parent survey is whatever the object holds.
    ''' </summary>
    Private Sub UpdatetableQuestionRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow, ByVal obj As Question)
        'Update row
        'Primary key
        row.ID = obj.ID

        'Foreign key
        row.Sur_ID = obj.Sur_ID
        row.QuestionNr = obj.QuestionNr

        ' A Nothing SingleAnsIn becomes a null column, not False.
        If obj.SingleAnsIn.HasValue = True Then
            row.SingleAnsIn = obj.SingleAnsIn.Value
        Else
            row.SetSingleAnsInNull()
        End If
        row.Description = obj.Description

        'NOTNULL
        row.Status = obj.Status

        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew = True Then
            row.InsertDt = System.DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        If obj.isChanged = True Or obj.isNew = True Then
            row.ModifyDt = System.DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
    End Sub

    ''' <summary>
    ''' Looks up each listed question's row by ID and deletes it after its answer rows. Missing rows
    ''' are skipped, and a Nothing list is treated as empty.
    ''' </summary>
    Private Sub DeletetableQuestionRow(ByVal QuestionList As ServiceList(Of Question), ByVal tableQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionDataTable)
        For Each obj As Question In If(QuestionList, New ServiceList(Of Question))
            Dim rowQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow = tableQuestion.FindByID(obj.ID)
            If rowQuestion Is Nothing = False Then
                DeletetableAnswerRow(rowQuestion.GetAnswerRows())
                rowQuestion.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Used when a survey is deleted: each question row is removed after its answer rows.
    ''' </summary>
    Private Sub DeletetableQuestionRow(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow In rows
            DeletetableAnswerRow(row.GetAnswerRows())
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Follows the same pattern as LoadSurveyList, one level down, with the same new and changed
    ''' rules. Answers are then written for every question that has a row. Deletions run after these
    ''' updates, so a question in both lists ends with its row deleted.
    ''' </summary>
    Private Sub LoadQuestionList(ByVal QuestionList As ServiceList(Of Question), ByVal QuestionDeletedList As ServiceList(Of Question), ByVal tableQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionDataTable)
        For Each objQuestion As Question In If(QuestionList, New ServiceList(Of Question))
            'Load collection into row
            Select Case True
                Case objQuestion.isNew
                    Dim rowQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow = tableQuestion.FindByID(objQuestion.ID)

                    If rowQuestion Is Nothing = True Then
                        rowQuestion = CType(tableQuestion.NewRow(), TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow)
                        UpdatetableQuestionRow(rowQuestion, objQuestion)
                        tableQuestion.AddQuestionRow(rowQuestion)
                    Else
                        UpdatetableQuestionRow(rowQuestion, objQuestion)
                    End If

                Case objQuestion.isChanged
                    Dim rowQuestion As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.QuestionRow = tableQuestion.FindByID(objQuestion.ID)
                    If rowQuestion Is Nothing = False Then
                        UpdatetableQuestionRow(rowQuestion, objQuestion)
                    End If

                Case Else
                    'do nothing 

            End Select

            If tableQuestion.FindByID(objQuestion.ID) Is Nothing = False Then
                ' The answer table comes from the question table's DataSet, so it belongs to the
                ' same dataset as the surveys.
                Dim tableAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerDataTable = CType(tableQuestion.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset).Answer
                LoadAnswerList(objQuestion.AnswerList, objQuestion.AnswerDeletedList, tableAnswer)
            End If
        Next
        'delete the rows of the deleted items
        DeletetableQuestionRow(QuestionDeletedList, tableQuestion)
    End Sub

    ''' <summary>
    ''' Builds an Answer per row. Answers have no modify fields, so only the insert audit values are
    ''' copied.
    ''' </summary>
    Private Sub LoadAnswer(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow, ByVal AnswerList As ServiceList(Of Answer))
        For Each rowAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow In rows
            Dim objAnswer As New Answer()

            'Primary Key
            objAnswer.ID = rowAnswer.ID
            'Foreign Key
            objAnswer.Qst_ID = rowAnswer.Qst_ID

            objAnswer.AnswerNr = rowAnswer.AnswerNr
            If rowAnswer.IsAnswerDcNull = True Then
                ' A null description becomes Nothing. The write side maps both Nothing and "" to a
                ' null column, so a "" saved here is read back as Nothing.
                objAnswer.AnswerDc = Nothing
            Else
                objAnswer.AnswerDc = rowAnswer.AnswerDc
            End If

            'NOTNULL
            objAnswer.Status = rowAnswer.Status

            objAnswer.InsertStfpID = rowAnswer.InsertStfpID
            objAnswer.InsertDt = rowAnswer.InsertDt

            If rowAnswer.IsNbrResponsesNull = True Then
                objAnswer.NbrResponses = New System.Nullable(Of Integer)
            Else
                objAnswer.NbrResponses = New System.Nullable(Of Integer)(rowAnswer.NbrResponses)
            End If
            AnswerList.Add(objAnswer)
        Next
    End Sub

    ''' <summary>
    ''' Writes an answer's fields onto row. This level has only an insert date, which comes from the
    ''' clock for new answers.
    ''' </summary>
    Private Sub UpdatetableAnswerRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow, ByVal obj As Answer)
        'Update row
        'Primary key
        row.ID = obj.ID

        'Foreign key
        row.Qst_ID = obj.Qst_ID
        row.AnswerNr = obj.AnswerNr
        ' Example: AnswerDc "" is saved as a null column and later loads as Nothing.
        If String.IsNullOrEmpty(obj.AnswerDc) = False Then
            row.AnswerDc = obj.AnswerDc
        Else
            row.SetAnswerDcNull()
        End If

        'NOTNULL
        row.Status = obj.Status

        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew = True Then
            row.InsertDt = System.DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
    End Sub

    ''' <summary>
    ''' Deletes the rows of the listed answers, found by ID. Answers have no child rows, so nothing
    ''' else is removed.
    ''' </summary>
    Private Sub DeletetableAnswerRow(ByVal AnswerList As ServiceList(Of Answer), ByVal tableAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerDataTable)
        For Each obj As Answer In If(AnswerList, New ServiceList(Of Answer))
            Dim rowAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow = tableAnswer.FindByID(obj.ID)
            If rowAnswer Is Nothing = False Then
                rowAnswer.Delete()
            End If
        Next
    End Sub

    Private Sub DeletetableAnswerRow(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Adds or updates answer rows under the same new and changed rules as the levels above, then
    ''' deletes the rows in AnswerDeletedList. Answers are the leaf level, so there is no further
    ''' recursion.
    ''' </summary>
    Private Sub LoadAnswerList(ByVal AnswerList As ServiceList(Of Answer), ByVal AnswerDeletedList As ServiceList(Of Answer), ByVal tableAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerDataTable)
        For Each objAnswer As Answer In If(AnswerList, New ServiceList(Of Answer))
            'Load collection into row
            Select Case True
                Case objAnswer.isNew
                    Dim rowAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow = tableAnswer.FindByID(objAnswer.ID)

                    If rowAnswer Is Nothing = True Then
                        rowAnswer = CType(tableAnswer.NewRow(), TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow)
                        UpdatetableAnswerRow(rowAnswer, objAnswer)
                        tableAnswer.AddAnswerRow(rowAnswer)
                    Else
                        UpdatetableAnswerRow(rowAnswer, objAnswer)
                    End If

                Case objAnswer.isChanged
                    Dim rowAnswer As TALMEBEX.Services.SystemAdministration.Datasets.SurveyDataset.AnswerRow = tableAnswer.FindByID(objAnswer.ID)
                    If rowAnswer Is Nothing = False Then
                        UpdatetableAnswerRow(rowAnswer, objAnswer)
                    End If

                Case Else
                    'do nothing 

            End Select

            tableAnswer.FindByID(objAnswer.ID)
        Next
        'delete the rows of the deleted items
        DeletetableAnswerRow(AnswerDeletedList, tableAnswer)
    End Sub
#End Region
#End Region
End Class
