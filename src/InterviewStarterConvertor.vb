Imports System.Data
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports System.Linq

''' <summary>
''' Copies interview starters between the typed dataset and the serializable entity. Both load
''' methods replace the Entity property.
''' </summary>
Public Class InterviewStarterConvertor


#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"

    Public Overridable Property Entity() As InterviewStartersDatasetEntity

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds a new entity holding every row of the table. The deleted list stays empty because
    ''' callers always get the full list.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As Datasets.InterviewStartersDataset) As InterviewStartersDatasetEntity

        _Entity = New InterviewStartersDatasetEntity

        Dim tableInterviewStarter = thisDataset.InterviewStarter

        'copy from dataset into the properties of the entity
        LoadInterviewStarter(tableInterviewStarter)

        Return _Entity

    End Function

    ''' <summary>
    ''' Applies the entity's changes to the dataset. They are only staged as row states here and
    ''' reach the database only when the dataset is saved.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As InterviewStartersDataset, ByVal entity As InterviewStartersDatasetEntity)

        'set internal local entity to property passed in for clarity in this routine
        _Entity = entity

        Dim tableInterviewStarter = thisDataset.InterviewStarter

        LoadInterviewStarterList(tableInterviewStarter)

    End Sub

    Private Sub LoadInterviewStarter(ByVal tableInterviewStarter As InterviewStartersDataset.InterviewStarterDataTable)

        Dim rows = tableInterviewStarter.Rows
        Dim row As InterviewStartersDataset.InterviewStarterRow

        'loop through all rows on the table and get all records and copy data from dataset to the
        'properties of the entity
        'note: we return this entire list every time. Therefore, we do not
        'need to return the Deleted List
        For Each row In rows
            Dim thisInterviewStarter As InterviewStarter = New InterviewStarter
            thisInterviewStarter.ID = row.ID
            thisInterviewStarter.PartTypeCd = row.PartTypeCd
            thisInterviewStarter.SectionCd = row.SectionCd
            ' Reading a null typed column without this check throws, so null text becomes
            ' Nothing.
            If row.IsStarterTextNull Then
                thisInterviewStarter.StarterText = Nothing
            Else
                thisInterviewStarter.StarterText = row.StarterText
            End If
            thisInterviewStarter.InsertStfpID = row.InsertStfpID
            thisInterviewStarter.InsertDt = row.InsertDt
            thisInterviewStarter.ModifyStfpID = row.ModifyStfpID
            thisInterviewStarter.ModifyDt = row.ModifyDt
            _Entity.InterviewStarterList.Add(thisInterviewStarter)
        Next

    End Sub

    Private Sub UpdatetableInterviewStarterRow(ByVal row As InterviewStartersDataset.InterviewStarterRow, ByVal obj As InterviewStarter)
        row.ID = obj.ID
        row.PartTypeCd = obj.PartTypeCd
        row.SectionCd = obj.SectionCd
        ' Empty text is stored as null, so it reads back as Nothing, not as an empty string.
        If Not String.IsNullOrEmpty(obj.StarterText) Then row.StarterText = obj.StarterText Else row.SetStarterTextNull()
        row.InsertStfpID = obj.InsertStfpID
        ' New rows get the current UTC time. Existing rows keep the insert date they were
        ' loaded with.
        If obj.isNew Then row.InsertDt = Date.UtcNow Else row.InsertDt = obj.InsertDt
        row.ModifyStfpID = obj.ModifyStfpID
        ' New or changed items are restamped in UTC. Unchanged items keep their loaded modify
        ' date.
        If obj.isChanged Or obj.isNew Then row.ModifyDt = Date.UtcNow Else row.ModifyDt = obj.ModifyDt

    End Sub

    Private Sub DeletetableInterviewStarterRow(ByVal InterviewStarterList As ServiceList(Of InterviewStarter), ByVal tableInterviewStarter As InterviewStartersDataset.InterviewStarterDataTable)
        For Each item As InterviewStarter In If(InterviewStarterList, New ServiceList(Of InterviewStarter))
            ' Items whose ID has no row are skipped.
            Dim row As InterviewStartersDataset.InterviewStarterRow = tableInterviewStarter.FindByID(item.ID)
            If row IsNot Nothing Then row.Delete()
        Next
    End Sub

    Private Sub DeletetableInterviewStarterRow(ByVal rows() As InterviewStartersDataset.InterviewStarterRow)
        ' Loop through list of rows passed in
        For Each item In rows
            item.Delete()
        Next
    End Sub
    ''' <summary>
    ''' Inserts and updates run before deletes, so an item found in both lists ends up deleted.
    ''' </summary>
    Private Sub LoadInterviewStarterList(ByVal tableInterviewStarter As InterviewStartersDataset.InterviewStarterDataTable)

        'process the InterviewStarterList property of the collection
        For Each item As InterviewStarter In If(_Entity.InterviewStarterList, New ServiceList(Of InterviewStarter))
            'process the insert/update for the table based on status
            Select Case True
                ' Select Case True runs only the first true case, so an item flagged both new
                ' and changed is handled as new.
                Case item.isNew
                    ' A new item whose ID already has a row updates that row rather than
                    ' adding a duplicate key.
                    Dim row As InterviewStartersDataset.InterviewStarterRow = tableInterviewStarter.FindByID(item.ID)
                    If row Is Nothing Then
                        row = CType(tableInterviewStarter.NewRow, InterviewStartersDataset.InterviewStarterRow)
                        Me.UpdatetableInterviewStarterRow(row, item)

                        'wire row back into table
                        tableInterviewStarter.AddInterviewStarterRow(row)
                    Else
                        Me.UpdatetableInterviewStarterRow(row, item)
                    End If

                ' Changed items with no row in the table are dropped without error.
                Case item.isChanged
                    Dim row As InterviewStartersDataset.InterviewStarterRow = tableInterviewStarter.FindByID(item.ID)
                    If row IsNot Nothing Then
                        Me.UpdatetableInterviewStarterRow(row, item)
                    End If
            End Select

            'reload row 
            tableInterviewStarter.FindByID(item.ID)

        Next   ' Loop list of InterviewStarter

        'process the deleted row list
        Me.DeletetableInterviewStarterRow(_Entity.InterviewStarterDeletedList, tableInterviewStarter)

    End Sub

#End Region

End Class
