' Converts between the typed BFPCSetupDataset and a BFPCSetupDatasetEntity that holds
' BFPeerCounselor objects with their detail and participant-count children.
' LoadDatasetIntoCollection builds a fresh entity from every BFPeerCounselor row and reaches the
' child rows through the dataset's typed relation getters. LoadCollectionIntoDataset goes the
' other way. It adds or updates rows for counselors and details flagged isNew or isChanged, then
' deletes the rows named in the deleted lists. Both directions keep the entity in the shared
' _entity field, which the private helpers read, so the public method must set it before any
' helper runs. On load, database nulls become empty strings or Nothing, and on save empty strings
' become nulls.
Imports Microsoft.VisualBasic
Imports System
Public Class BFPCSetupConvertor

    ''' <summary>
    ''' Shared between the public entry points and the private helpers, which read
    ''' BFPeerCounselorList and BFPeerCounselorDeletedList from here instead of taking the entity as
    ''' a parameter.
    ''' </summary>
    Private _entity As BFPCSetupDatasetEntity

    Public Overridable Property Entity() As BFPCSetupDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As BFPCSetupDatasetEntity)
            _entity = value
        End Set
    End Property


#Region " LoadDatasetIntoCollection "

    ''' <summary>
    ''' Discards whatever _entity held before (including a value set through Entity) and returns the
    ''' newly filled entity; a Nothing thisDataset fails on the table access.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset) As BFPCSetupDatasetEntity

        Me._entity = New BFPCSetupDatasetEntity
        Dim tableBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDataTable
        tableBFPeerCounselor = thisDataset.BFPeerCounselor
        Me.LoadBFPeerCounselor(tableBFPeerCounselor)


        Return Me._entity
    End Function

#End Region

#Region " LoadCollectionIntoDataset "

    ''' <summary>
    ''' Rows are only added, modified or marked deleted in memory, and nothing here calls
    ''' AcceptChanges, so the row states still show what changed.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset, ByVal entity As BFPCSetupDatasetEntity)

        Me._entity = entity
        Dim tableBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDataTable
        tableBFPeerCounselor = thisDataset.BFPeerCounselor
        Me.LoadBFPeerCounselorList(tableBFPeerCounselor)


    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Appends one BFPeerCounselor per row in table order, after first filling the object's detail
    ''' and participant-count lists from the row's related child rows.
    ''' </summary>
    Private Sub LoadBFPeerCounselor(ByVal tableBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDataTable)

        Dim rowsBFPeerCounselor As DataRowCollection = tableBFPeerCounselor.Rows

        For Each rowBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow In rowsBFPeerCounselor

            Dim bobjBFPeerCounselor As New BFPeerCounselor

            ' ID, Stfp_ID, ZipCode and the audit columns are read without a null check, and a
            ' typed-row getter throws StrongTypingException if such a column holds DBNull.
            bobjBFPeerCounselor.ID = rowBFPeerCounselor.ID
            bobjBFPeerCounselor.Stfp_ID = rowBFPeerCounselor.Stfp_ID
            ' Code columns map null to String.Empty, while area codes, phone numbers, City and
            ' Notes map null to Nothing; the writer treats both as empty and stores null again.
            If (rowBFPeerCounselor.IsLanguageCdNull) Then
                bobjBFPeerCounselor.LanguageCd = String.Empty
            Else
                bobjBFPeerCounselor.LanguageCd = rowBFPeerCounselor.LanguageCd
            End If
            If (rowBFPeerCounselor.IsEducationLevelCdNull) Then
                bobjBFPeerCounselor.EducationLevelCd = String.Empty
            Else
                bobjBFPeerCounselor.EducationLevelCd = rowBFPeerCounselor.EducationLevelCd
            End If
            If (rowBFPeerCounselor.IsBreastFeedingEdCdNull) Then
                bobjBFPeerCounselor.BreastFeedingEdCd = String.Empty
            Else
                bobjBFPeerCounselor.BreastFeedingEdCd = rowBFPeerCounselor.BreastFeedingEdCd
            End If
            If (rowBFPeerCounselor.IsPrimaryAreaCodeNull) Then
                bobjBFPeerCounselor.PrimaryAreaCode = Nothing
            Else
                bobjBFPeerCounselor.PrimaryAreaCode = rowBFPeerCounselor.PrimaryAreaCode
            End If
            If (rowBFPeerCounselor.IsPrimaryPhoneNrNull) Then
                bobjBFPeerCounselor.PrimaryPhoneNr = Nothing
            Else
                bobjBFPeerCounselor.PrimaryPhoneNr = rowBFPeerCounselor.PrimaryPhoneNr
            End If
            If (rowBFPeerCounselor.IsPrimaryPhoneTypeCdNull) Then
                bobjBFPeerCounselor.PrimaryPhoneTypeCd = String.Empty
            Else
                bobjBFPeerCounselor.PrimaryPhoneTypeCd = rowBFPeerCounselor.PrimaryPhoneTypeCd
            End If
            If (rowBFPeerCounselor.IsAlternateAreaCodeNull) Then
                bobjBFPeerCounselor.AlternateAreaCode = Nothing
            Else
                bobjBFPeerCounselor.AlternateAreaCode = rowBFPeerCounselor.AlternateAreaCode
            End If
            If (rowBFPeerCounselor.IsAlternatePhoneNrNull) Then
                bobjBFPeerCounselor.AlternatePhoneNr = Nothing
            Else
                bobjBFPeerCounselor.AlternatePhoneNr = rowBFPeerCounselor.AlternatePhoneNr
            End If
            If (rowBFPeerCounselor.IsAlternatePhoneTypeCdNull) Then
                bobjBFPeerCounselor.AlternatePhoneTypeCd = String.Empty
            Else
                bobjBFPeerCounselor.AlternatePhoneTypeCd = rowBFPeerCounselor.AlternatePhoneTypeCd
            End If
            If (rowBFPeerCounselor.IsCityNull) Then
                bobjBFPeerCounselor.City = Nothing
            Else
                bobjBFPeerCounselor.City = rowBFPeerCounselor.City
            End If
            bobjBFPeerCounselor.ZipCode = rowBFPeerCounselor.ZipCode
            If (rowBFPeerCounselor.IsNotesNull) Then
                bobjBFPeerCounselor.Notes = Nothing
            Else
                bobjBFPeerCounselor.Notes = rowBFPeerCounselor.Notes
            End If
            bobjBFPeerCounselor.InsertStfpID = rowBFPeerCounselor.InsertStfpID
            bobjBFPeerCounselor.InsertDt = rowBFPeerCounselor.InsertDt
            bobjBFPeerCounselor.ModifyStfpID = rowBFPeerCounselor.ModifyStfpID
            bobjBFPeerCounselor.ModifyDt = rowBFPeerCounselor.ModifyDt
            bobjBFPeerCounselor.RecordedDt = rowBFPeerCounselor.RecordedDt
            ' The new object's child lists start empty, so these calls only append and never merge
            ' with earlier items.
            LoadBFPeerCounselorDetail(rowBFPeerCounselor.GetBFPeerCounselorDetailRows, bobjBFPeerCounselor.BFPeerCounselorDetailList)
            LoadParticipantCount(rowBFPeerCounselor.GetParticipantCountRows(), bobjBFPeerCounselor.ParticipantCountList)
            Me._entity.BFPeerCounselorList.Add(bobjBFPeerCounselor)
        Next

    End Sub


    ''' <summary>
    ''' Empty or Nothing strings are written as DB null, so an empty string never reaches the row. A
    ''' new object gets InsertDt and ModifyDt set to the current UTC time whatever it carried, a
    ''' changed object keeps its InsertDt and gets a fresh ModifyDt, and an unchanged one keeps
    ''' both. For example, an object loaded with InsertDt X and then flagged isChanged is saved with
    ''' InsertDt X and ModifyDt now.
    ''' </summary>
    Private Sub UpdatetableBFPeerCounselorRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow, ByVal obj As BFPeerCounselor)

        ' For an existing row this writes back the same key the row was found by.
        row.ID = obj.ID
        row.Stfp_ID = obj.Stfp_ID
        If Not String.IsNullOrEmpty(obj.LanguageCd) Then
            row.LanguageCd = obj.LanguageCd
        Else
            row.SetLanguageCdNull()
        End If
        If Not String.IsNullOrEmpty(obj.EducationLevelCd) Then
            row.EducationLevelCd = obj.EducationLevelCd
        Else
            row.SetEducationLevelCdNull()
        End If
        If Not String.IsNullOrEmpty(obj.BreastFeedingEdCd) Then
            row.BreastFeedingEdCd = obj.BreastFeedingEdCd
        Else
            row.SetBreastFeedingEdCdNull()
        End If
        If Not String.IsNullOrEmpty(obj.PrimaryAreaCode) Then
            row.PrimaryAreaCode = obj.PrimaryAreaCode
        Else
            row.SetPrimaryAreaCodeNull()
        End If
        If Not String.IsNullOrEmpty(obj.PrimaryPhoneNr) Then
            row.PrimaryPhoneNr = obj.PrimaryPhoneNr
        Else
            row.SetPrimaryPhoneNrNull()
        End If
        If Not String.IsNullOrEmpty(obj.PrimaryPhoneTypeCd) Then
            row.PrimaryPhoneTypeCd = obj.PrimaryPhoneTypeCd
        Else
            row.SetPrimaryPhoneTypeCdNull()
        End If
        If Not String.IsNullOrEmpty(obj.AlternateAreaCode) Then
            row.AlternateAreaCode = obj.AlternateAreaCode
        Else
            row.SetAlternateAreaCodeNull()
        End If
        If Not String.IsNullOrEmpty(obj.AlternatePhoneNr) Then
            row.AlternatePhoneNr = obj.AlternatePhoneNr
        Else
            row.SetAlternatePhoneNrNull()
        End If
        If Not String.IsNullOrEmpty(obj.AlternatePhoneTypeCd) Then
            row.AlternatePhoneTypeCd = obj.AlternatePhoneTypeCd
        Else
            row.SetAlternatePhoneTypeCdNull()
        End If
        If Not String.IsNullOrEmpty(obj.City) Then
            row.City = obj.City
        Else
            row.SetCityNull()
        End If
        row.ZipCode = obj.ZipCode
        If Not String.IsNullOrEmpty(obj.Notes) Then
            row.Notes = obj.Notes
        Else
            row.SetNotesNull()
        End If
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then
            row.InsertDt = DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        If (obj.isChanged Or obj.isNew) Then
            row.ModifyDt = DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
        ' Only RecordedDt is written; RecordedDtAsSaved and RecordedDtDate on the object never
        ' reach the row.
        row.RecordedDt = obj.RecordedDt

    End Sub

    ''' <summary>
    ''' Finds each listed counselor's row by ID and skips IDs with no row; its detail rows are
    ''' deleted first so no detail row is left under a deleted parent. A Nothing list is treated as
    ''' empty.
    ''' </summary>
    Private Sub DeletetableBFPeerCounselorRow(ByVal BFPeerCounselorList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselor), _
                                                   ByVal tableBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDataTable)
        For Each BFPeerCounselor As BFPeerCounselor In If(BFPeerCounselorList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselor))

            Dim del_rowBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow
            del_rowBFPeerCounselor = tableBFPeerCounselor.FindByID(BFPeerCounselor.ID)

            If Not del_rowBFPeerCounselor Is Nothing Then
                DeletetableBFPeerCounselorDetailRow(del_rowBFPeerCounselor.GetBFPeerCounselorDetailRows())
                del_rowBFPeerCounselor.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Overload for rows already in hand, with the same order as above: first the detail rows, then
    ''' the counselor row.
    ''' </summary>
    Private Sub DeletetableBFPeerCounselorRow(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow())
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow In rows
            DeletetableBFPeerCounselorDetailRow(row.GetBFPeerCounselorDetailRows())
            row.Delete()

        Next
    End Sub


    ''' <summary>
    ''' Select Case True takes the first matching Case, so an object that is both new and changed
    ''' follows the new branch, and an object with neither flag is left as it is. The detail lists
    ''' are synced for every counselor that has a row after this step. The deleted list is handled
    ''' last, so a counselor that is in both lists ends up with its row deleted.
    ''' </summary>
    Private Sub LoadBFPeerCounselorList(ByVal tableBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDataTable)

        For Each obj As BFPeerCounselor In If(Me._entity.BFPeerCounselorList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselor))

            Select Case True
                Case obj.isNew

                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow
                    row = tableBFPeerCounselor.FindByID(obj.ID)

                    ' A new object whose ID already has a row updates that row instead of adding a
                    ' second row with the same key.
                    If row Is Nothing Then
                        ' The row is filled before AddBFPeerCounselorRow so it already carries its
                        ' key and required columns when it joins the table.
                        row = DirectCast(tableBFPeerCounselor.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow)
                        UpdatetableBFPeerCounselorRow(row, obj)
                        tableBFPeerCounselor.AddBFPeerCounselorRow(row)
                    Else
                        UpdatetableBFPeerCounselorRow(row, obj)
                    End If

                Case obj.isChanged

                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow
                    row = tableBFPeerCounselor.FindByID(obj.ID)
                    ' A changed object with no matching row is skipped, and no row is created for
                    ' it.
                    If Not row Is Nothing Then
                        UpdatetableBFPeerCounselorRow(row, obj)
                    End If
            End Select
            Dim rowBFPeerCounselor As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorRow
            ' Looked up again because the branch above may have just added the row, and so that
            ' unchanged counselors still have their detail changes written.
            rowBFPeerCounselor = tableBFPeerCounselor.FindByID(obj.ID)
            If Not rowBFPeerCounselor Is Nothing Then
                Dim tableBFPeerCounselorDetail As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailDataTable
                ' Reaches the detail table through the parent table's DataSet, so the table must
                ' belong to a BFPCSetupDataset.
                tableBFPeerCounselorDetail = DirectCast(tableBFPeerCounselor.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset).BFPeerCounselorDetail
                LoadBFPeerCounselorDetailList(obj.BFPeerCounselorDetailList, obj.BFPeerCounselorDetailDeletedList, tableBFPeerCounselorDetail)
            End If
        Next
        DeletetableBFPeerCounselorRow(Me._entity.BFPeerCounselorDeletedList, tableBFPeerCounselor)
    End Sub


    ''' <summary>
    ''' Null EffectiveDt or DeactivationDt becomes Nothing, so the property has no value, and the
    ''' writer later turns that back into a null through HasValue.
    ''' </summary>
    Private Sub LoadBFPeerCounselorDetail(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow(), ByVal BFPeerCounselorDetailList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail))
        For Each rowBFPeerCounselorDetail As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow In rows
            Dim obj As New BFPeerCounselorDetail
            obj.ID = rowBFPeerCounselorDetail.ID
            obj.BFPeerCounselor_ID = rowBFPeerCounselorDetail.BFPeerCounselor_ID
            obj.InsertStfpID = rowBFPeerCounselorDetail.InsertStfpID
            obj.InsertDt = rowBFPeerCounselorDetail.InsertDt
            obj.ModifyStfpID = rowBFPeerCounselorDetail.ModifyStfpID
            obj.ModifyDt = rowBFPeerCounselorDetail.ModifyDt
            If rowBFPeerCounselorDetail.IsEffectiveDtNull Then
                obj.EffectiveDt = Nothing
            Else
                obj.EffectiveDt = rowBFPeerCounselorDetail.EffectiveDt
            End If
            If rowBFPeerCounselorDetail.IsDeactivationDtNull Then
                obj.DeactivationDt = Nothing
            Else
                obj.DeactivationDt = rowBFPeerCounselorDetail.DeactivationDt
            End If
            BFPeerCounselorDetailList.Add(obj)
        Next
    End Sub


    ''' <summary>
    ''' Uses the same timestamp rules as the counselor row: a new detail gets UTC now for both
    ''' stamps, and a changed one gets UTC now only for ModifyDt.
    ''' </summary>
    Private Sub UpdatetableBFPeerCounselorDetailRow(ByVal row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow, ByVal obj As BFPeerCounselorDetail)

        row.ID = obj.ID
        row.BFPeerCounselor_ID = obj.BFPeerCounselor_ID
        row.InsertStfpID = obj.InsertStfpID
        If obj.isNew Then
            row.InsertDt = DateTime.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        If (obj.isChanged Or obj.isNew) Then
            row.ModifyDt = DateTime.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If
        If obj.EffectiveDt.HasValue Then
            row.EffectiveDt = obj.EffectiveDt.Value
        Else
            row.SetEffectiveDtNull()
        End If
        If obj.DeactivationDt.HasValue Then
            row.DeactivationDt = obj.DeactivationDt.Value
        Else
            row.SetDeactivationDtNull()
        End If

    End Sub

    ''' <summary>
    ''' Deletes detail rows by ID and skips IDs with no row; a Nothing list is treated as empty.
    ''' </summary>
    Private Sub DeletetableBFPeerCounselorDetailRow(ByVal BFPeerCounselorDetailList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail), _
                                                   ByVal tableBFPeerCounselorDetail As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailDataTable)
        For Each BFPeerCounselorDetail As BFPeerCounselorDetail In If(BFPeerCounselorDetailList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail))
            Dim del_rowBFPeerCounselorDetail As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow
            del_rowBFPeerCounselorDetail = tableBFPeerCounselorDetail.FindByID(BFPeerCounselorDetail.ID)
            If Not del_rowBFPeerCounselorDetail Is Nothing Then
                del_rowBFPeerCounselorDetail.Delete()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Marks every given row deleted; called with a parent's detail rows just before that parent
    ''' row is deleted.
    ''' </summary>
    Private Sub DeletetableBFPeerCounselorDetailRow(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow())
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Follows the same add, update and then delete sequence as the counselor level, for one
    ''' counselor's details. FindByID searches the whole detail table, so a matching ID is updated
    ''' even if it sits under another counselor.
    ''' </summary>
    Private Sub LoadBFPeerCounselorDetailList(ByVal BFPeerCounselorDetailList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail), _
                                              ByVal BFPeerCounselorDetailDeletedList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail), _
                                              ByVal tableBFPeerCounselorDetail As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailDataTable)

        For Each obj As BFPeerCounselorDetail In If(BFPeerCounselorDetailList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of BFPeerCounselorDetail))

            Select Case True
                Case obj.isNew
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow
                    row = tableBFPeerCounselorDetail.FindByID(obj.ID)
                    If row Is Nothing Then
                        row = DirectCast(tableBFPeerCounselorDetail.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow)
                        UpdatetableBFPeerCounselorDetailRow(row, obj)
                        tableBFPeerCounselorDetail.AddBFPeerCounselorDetailRow(row)
                    Else
                        UpdatetableBFPeerCounselorDetailRow(row, obj)
                    End If

                Case obj.isChanged
                    Dim row As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.BFPeerCounselorDetailRow


                    row = tableBFPeerCounselorDetail.FindByID(obj.ID)

                    If Not row Is Nothing Then
                        UpdatetableBFPeerCounselorDetailRow(row, obj)
                    End If
            End Select
            tableBFPeerCounselorDetail.FindByID(obj.ID)
        Next
        DeletetableBFPeerCounselorDetailRow(BFPeerCounselorDetailDeletedList, tableBFPeerCounselorDetail)
    End Sub

    ''' <summary>
    ''' Each ParticipantCount gets only BFPC_ID and ParticipantCountMember, and a null member
    ''' becomes Nothing.
    ''' </summary>
    Private Sub LoadParticipantCount(ByVal rows As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.ParticipantCountRow(), ByVal ParticipantCountList As TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of ParticipantCount))
        For Each rowParticipantCount As TALMEBEX.Services.SystemAdministration.Datasets.BFPCSetupDataset.ParticipantCountRow In rows
            Dim objParticipantCount As New ParticipantCount
            objParticipantCount.BFPC_ID = rowParticipantCount.BFPC_ID
            If rowParticipantCount.IsParticipantCountMemberNull Then
                objParticipantCount.ParticipantCountMember = Nothing
            Else
                objParticipantCount.ParticipantCountMember = rowParticipantCount.ParticipantCountMember
            End If
            ParticipantCountList.Add(objParticipantCount)
        Next
    End Sub


#End Region


End Class
