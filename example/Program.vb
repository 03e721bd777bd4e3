''' <summary>
''' Reads a SurveyDataset XML file, loads it through SurveyConvertor and prints each survey with
''' its questions and answers.
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: Example <SurveyDataset.xml>")
            Return 2
        End If
        Dim ds As New SurveyDataset()
        ds.ReadXml(args(0))
        Dim entity = New SurveyConvertor().LoadDatasetIntoCollection(ds)
        For Each survey In entity.SurveyList
            Console.WriteLine("{0} [{1}]", survey.TitleDc, survey.Status)
            For Each question In survey.QuestionList
                Console.WriteLine("  {0}. {1}", question.QuestionNr, question.Description)
                For Each answer In question.AnswerList
                    Console.WriteLine("     {0}) {1}", answer.AnswerNr, If(answer.AnswerDc, "(no text)"))
                Next
            Next
        Next
        Return 0
    End Function

End Module
