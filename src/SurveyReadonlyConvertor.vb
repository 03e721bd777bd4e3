' Reads a SurveyReadonlyDataset into a SurveyReadonlyDatasetEntity by following each row's child
' rows. Each survey row becomes a SurveyReadonly holding QuestionReadonly objects, each of which
' holds AnswerReadonly objects. Surveys and questions are fully built before they are added to
' their parent list. Unlike SurveyConvertor, no audit or count columns are read, and
' LoadCollectionIntoDataset only records the entity it is given without touching the dataset.
Imports TALMEBEX.Services.Base.Diagnostics
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class SurveyReadonlyConvertor
#Region " Properties and member variables "
    ''' <summary>
    ''' Entity that LoadSurveyReadonly adds to. Each public call sets it before any private method
    ''' runs.
    ''' </summary>
    Private _entity As SurveyReadonlyDatasetEntity

    Public Overridable Property Entity() As SurveyReadonlyDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As SurveyReadonlyDatasetEntity)
            _entity = value
        End Set
    End Property
#End Region
#Region " Public methods "

    ''' <summary>
    ''' Starts a new entity on every call, replacing the previous one, and returns it once every
    ''' survey row has been converted. An empty table adds nothing.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset) As SurveyReadonlyDatasetEntity
        _entity = New SurveyReadonlyDatasetEntity

        Dim tableSurveyReadonly As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.SurveyReadonlyDataTable = thisDataset.SurveyReadonly
        LoadSurveyReadonly(tableSurveyReadonly)

        Return _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset, ByVal entity As SurveyReadonlyDatasetEntity)
        _entity = entity
    End Sub

#End Region
#Region " Constructors "

#End Region
#Region " Serialization "

#End Region
#Region " Private methods "

#Region " load collection into dataset "
    ''' <summary>
    ''' Maps nullable columns the same way as SurveyConvertor: null keys become Guid.Empty and null
    ''' dates become Nothing.
    ''' </summary>
    Private Sub LoadSurveyReadonly(ByVal tableSurveyReadonly As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.SurveyReadonlyDataTable)
        For Each rowSurveyReadonly As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.SurveyReadonlyRow In tableSurveyReadonly.Rows
            Dim objSurveyReadonly As New SurveyReadonly()

            'Primary Key
            objSurveyReadonly.ID = rowSurveyReadonly.ID

            'Foreign Key
            If rowSurveyReadonly.IsLA_IDNull = True Then
                ' Because Guid.Empty is stored instead of Nothing, LA_ID.HasValue is True on every
                ' loaded object, even when the column was null. Cln_ID works the same way.
                objSurveyReadonly.LA_ID = System.Guid.Empty
            Else
                objSurveyReadonly.LA_ID = rowSurveyReadonly.LA_ID
            End If

            'Foreign Key
            If rowSurveyReadonly.IsCln_IDNull = True Then
                objSurveyReadonly.Cln_ID = System.Guid.Empty
            Else
                objSurveyReadonly.Cln_ID = rowSurveyReadonly.Cln_ID
            End If

            objSurveyReadonly.TitleDc = rowSurveyReadonly.TitleDc

            'NOTNULL
            objSurveyReadonly.Status = rowSurveyReadonly.Status

            If rowSurveyReadonly.IsBeginDtNull = True Then
                objSurveyReadonly.BeginDt = New System.Nullable(Of DateTimeOffset)
            Else
                objSurveyReadonly.BeginDt = New System.Nullable(Of DateTimeOffset)(rowSurveyReadonly.BeginDt)
            End If

            If rowSurveyReadonly.IsEndDtNull = True Then
                objSurveyReadonly.EndDt = New System.Nullable(Of DateTimeOffset)
            Else
                objSurveyReadonly.EndDt = New System.Nullable(Of DateTimeOffset)(rowSurveyReadonly.EndDt)
            End If

            ' The questions go into the object's own pre-created list before the survey is added
            ' to the entity.
            LoadQuestionReadonly(rowSurveyReadonly.GetQuestionReadonlyRows(), objSurveyReadonly.QuestionReadonlyList)
            _entity.SurveyReadonlyList.Add(objSurveyReadonly)
        Next

    End Sub

    ''' <summary>
    ''' Converts the child question rows of one survey, loading each question's answers before
    ''' adding it to the survey's list.
    ''' </summary>
    Private Sub LoadQuestionReadonly(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.QuestionReadonlyRow, ByVal QuestionReadonlyList As ServiceList(Of QuestionReadonly))
        For Each rowQuestionReadonly As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.QuestionReadonlyRow In rows
            Dim objQuestionReadonly As New QuestionReadonly()

            'Primary Key
            objQuestionReadonly.ID = rowQuestionReadonly.ID

            'Foreign Key
            objQuestionReadonly.Sur_ID = rowQuestionReadonly.Sur_ID

            'NOTNULL
            objQuestionReadonly.QuestionNr = rowQuestionReadonly.QuestionNr

            If rowQuestionReadonly.IsSingleAnsInNull = True Then
                ' A null column gives Nothing, not False.
                objQuestionReadonly.SingleAnsIn = New System.Nullable(Of Boolean)
            Else
                objQuestionReadonly.SingleAnsIn = New System.Nullable(Of Boolean)(rowQuestionReadonly.SingleAnsIn)
            End If

            objQuestionReadonly.Description = rowQuestionReadonly.Description

            'NOTNULL
            objQuestionReadonly.Status = rowQuestionReadonly.Status

            LoadAnswerReadonly(rowQuestionReadonly.GetAnswerReadonlyRows(), objQuestionReadonly.AnswerReadonlyList)

            QuestionReadonlyList.Add(objQuestionReadonly)
        Next
    End Sub

    ''' <summary>
    ''' Converts the answer rows of one question. This is the leaf level, so there is no further
    ''' recursion.
    ''' </summary>
    Private Sub LoadAnswerReadonly(ByVal rows() As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.AnswerReadonlyRow, ByVal AnswerReadonlyList As ServiceList(Of AnswerReadonly))
        For Each rowAnswerReadonly As TALMEBEX.Services.SystemAdministration.Datasets.SurveyReadonlyDataset.AnswerReadonlyRow In rows
            Dim objAnswerReadonly As New AnswerReadonly()

            'Primary Key
            objAnswerReadonly.ID = rowAnswerReadonly.ID

            'Foreign Key
            objAnswerReadonly.Qst_ID = rowAnswerReadonly.Qst_ID

            'NOTNULL
            objAnswerReadonly.AnswerNr = rowAnswerReadonly.AnswerNr

            If rowAnswerReadonly.IsAnswerDcNull = True Then
                ' A null description becomes Nothing, not an empty string.
                objAnswerReadonly.AnswerDc = Nothing
            Else
                objAnswerReadonly.AnswerDc = rowAnswerReadonly.AnswerDc
            End If

            'NOTNULL
            objAnswerReadonly.Status = rowAnswerReadonly.Status
            AnswerReadonlyList.Add(objAnswerReadonly)
        Next
    End Sub

#End Region

#End Region
End Class
