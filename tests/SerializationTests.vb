Imports System.IO
Imports System.Runtime.Serialization

Public Class SerializationTests

    ''' <summary>
    ''' Round-trips an entity through DataContractSerializer and checks that the isNew and isChanged
    ''' flags, nullable values and nested survey, question and answer lists all come back.
    ''' </summary>
    <Fact>
    Public Sub DatasetEntity_RoundTripsThroughDataContractSerializer()
        Dim entity As New SurveyDatasetEntity With {.SessionID = Guid.NewGuid()}
        entity.ServiceMessages.Add("saved")
        ' Only isNew is set here, so the later check that isChanged stays False shows each flag is
        ' carried on its own.
        Dim survey As New Survey With {.isNew = True, .ID = Guid.NewGuid(), .TitleDc = "Intake", .NbrRespondents = 3}
        survey.QuestionList.Add(New Question With {.isChanged = True, .Description = "Why?"})
        survey.QuestionList(0).AnswerList.Add(New Answer With {.isNew = True, .AnswerDc = "Because"})
        entity.SurveyList.Add(survey)
        entity.SurveyDeletedList.Add(New Survey With {.isChanged = True, .TitleDc = "Gone"})

        Dim serializer As New DataContractSerializer(GetType(SurveyDatasetEntity))
        Dim stream As New MemoryStream()
        serializer.WriteObject(stream, entity)
        ' Rewinding is required: after WriteObject the stream sits at its end, and ReadObject
        ' would find nothing to read.
        stream.Position = 0
        Dim copy = CType(serializer.ReadObject(stream), SurveyDatasetEntity)

        Assert.Equal(entity.SessionID, copy.SessionID)
        Assert.Equal("saved", copy.ServiceMessages.Single())
        Dim copied = copy.SurveyList.Single()
        Assert.True(copied.isNew)
        Assert.False(copied.isChanged)
        Assert.Equal(survey.ID, copied.ID)
        Assert.Equal(3, copied.NbrRespondents.Value)
        Assert.True(copied.QuestionList.Single().isChanged)
        Assert.True(copied.QuestionList(0).AnswerList.Single().isNew)
        Assert.Equal("Because", copied.QuestionList(0).AnswerList(0).AnswerDc)
        Assert.True(copy.SurveyDeletedList.Single().isChanged)
    End Sub

End Class

''' <summary>
''' Sends an entity through DataContractSerializer as a client that leaves its empty lists out of
''' the message, so those lists arrive as Nothing.
''' </summary>
Public Module Messages

    ''' <summary>
    ''' Serializes the entity, edits the XML, then deserializes it again with the same serializer.
    ''' </summary>
    Public Function Received(Of T)(entity As T) As T
        Dim serializer As New DataContractSerializer(GetType(T))
        Dim stream As New MemoryStream()
        serializer.WriteObject(stream, entity)
        stream.Position = 0
        Dim message = XDocument.Load(stream)
        ' Elements are matched by local name only, so namespaces don't matter; only list elements
        ' with no child elements are dropped, and filled lists stay.
        message.Descendants().Where(Function(e) e.Name.LocalName.EndsWith("List") AndAlso Not e.HasElements).Remove()
        ' Reading from the edited XDocument rather than the stream makes the removal take effect.
        Return CType(serializer.ReadObject(message.CreateReader()), T)
    End Function

End Module
