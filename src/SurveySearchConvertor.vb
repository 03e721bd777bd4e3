' Copies the rows of a typed survey search results table into a SurveySearchResultsDatasetEntity
' holding one SurveySearchResult per row. LoadDatasetIntoCollection replaces Entity with a fresh
' instance before the private loader runs, because the loader appends to Entity's list. Calling it
' a second time therefore starts from an empty list rather than adding to the earlier result.
' LoadCollectionIntoDataset only stores the entity it is given.
Option Explicit On
Option Strict On

Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

Public Class SurveySearchConvertor

#Region " Public Properties "

    Public Overridable Property Entity() As SurveySearchResultsDatasetEntity

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Methods "

    Public Overridable Function LoadDatasetIntoCollection(thisDataset As SurveySearchResultsDataset) As SurveySearchResultsDatasetEntity

        ' Must come before the loader, which adds to Me.Entity.SurveySearchResultList; Entity is
        ' Nothing until first set.
        Me.Entity = New SurveySearchResultsDatasetEntity
        Dim tableSurveySearchResult As SurveySearchResultsDataset.SurveySearchResultDataTable
        tableSurveySearchResult = thisDataset.SurveySearchResult
        Me.LoadSurveySearchResult(tableSurveySearchResult)

        Return Entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As SurveySearchResultsDataset, _
                                                     entity As SurveySearchResultsDatasetEntity)

        ' The dataset argument is neither read nor written here; only Entity changes.
        Me.Entity = entity

    End Sub

#End Region

#Region " Private Methods "

    Private Sub LoadSurveySearchResult(tableSurveySearchResult As SurveySearchResultsDataset.SurveySearchResultDataTable)

        With tableSurveySearchResult

            Dim rows As System.Data.DataRowCollection = .Rows
            For Each row As SurveySearchResultsDataset.SurveySearchResultRow In rows

                Dim o As New SurveySearchResult
                o.ID = row.ID
                o.TitleDc = row.TitleDc
                ' Each optional column is tested with its Is...Null method first, since a typed
                ' row getter throws on DBNull; a null column becomes a Nullable with no value, not
                ' zero or a default date.
                If row.IsFFClinicIDNull Then
                    o.FFClinicID = Nothing
                Else
                    o.FFClinicID = row.FFClinicID
                End If
                If row.IsFFLocalAgencyIDNull Then
                    o.FFLocalAgencyID = Nothing
                Else
                    o.FFLocalAgencyID = row.FFLocalAgencyID
                End If
                If row.IsBeginDtNull Then
                    o.BeginDt = Nothing
                Else
                    o.BeginDt = row.BeginDt
                End If
                If row.IsEndDtNull Then
                    o.EndDt = Nothing
                Else
                    o.EndDt = row.EndDt
                End If


                Me.Entity.SurveySearchResultList.Add(o)

            Next

        End With

    End Sub

#End Region

End Class
