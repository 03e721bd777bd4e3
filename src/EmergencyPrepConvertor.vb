' Converts between the typed EmergencyPrepDataSet and the serializable EmergencyPrepDataSetEntity
' object graph. LoadDatasetIntoCollection builds a fresh entity and follows the dataset's
' parent-child relations. It copies StateRx rows down through SRxContents, StateFI and SFIContents
' into nested lists, and FI rows together with their MFIGrouping children.
' LoadCollectionIntoDataset writes back only the FI branch: it inserts or updates FI and
' MFIGrouping rows according to each object's isNew and isChanged flags, then deletes the rows
' named in the deleted lists. Both directions go through the shared _entity field, and database
' nulls become Guid.Empty, String.Empty or Nothing on the way in and nulls again on the way out.
Imports TALMEBEX.Services.SystemAdministration.Datasets
Imports TALMEBEX.Services.Base.BusinessObjects

Public Class EmergencyPrepConvertor


    ''' <summary>
    ''' Holds the graph being built or written back; each Load call replaces it directly, so Entity
    ''' returns whatever the most recent conversion used.
    ''' </summary>
    Private _entity As EmergencyPrepDataSetEntity
    Public Overridable Property Entity() As EmergencyPrepDataSetEntity
        Get
            Return _entity
        End Get
        Set(ByVal Value As EmergencyPrepDataSetEntity)
            _entity = Value
        End Set
    End Property

    ''' <summary>
    ''' Always starts from a new entity, discarding the previous one; rows are appended in table
    ''' order, and an empty table leaves the corresponding top-level list empty rather than Nothing,
    ''' because the entity constructor creates the lists.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As EmergencyPrepDataSet) As EmergencyPrepDataSetEntity
        _entity = New EmergencyPrepDataSetEntity()

        ' The StateRx and FI branches are loaded independently; neither reads anything the other
        ' produced.
        Dim tableStateRx As EmergencyPrepDataSet.StateRxDataTable
        tableStateRx = thisDataset.StateRx

        LoadStateRx(tableStateRx)
        Dim tableFI As EmergencyPrepDataSet.FIDataTable
        tableFI = thisDataset.FI

        LoadFI(tableFI)


        Return _entity
    End Function
    ''' <summary>
    ''' Only FI and MFIGrouping rows are written; StateRx objects, their children and
    ''' StateRxDeletedList are not copied back. The dataset is changed in place, and no changes are
    ''' accepted, so row states (Added, Modified, Deleted) remain for whatever update follows.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As EmergencyPrepDataSet, ByVal entity As EmergencyPrepDataSetEntity)
        _entity = entity


        Dim tableFI As EmergencyPrepDataSet.FIDataTable
        tableFI = thisDataset.FI
        LoadFIList(tableFI)

    End Sub
    ''' <summary>
    ''' Builds one StateRx per row and fills its contents list before adding it. These columns are
    ''' read without null checks, so they must hold values, since the typed accessors throw on
    ''' DBNull.
    ''' </summary>
    Private Sub LoadStateRx(ByVal tableStateRx As EmergencyPrepDataSet.StateRxDataTable)

        For Each rowStateRx As EmergencyPrepDataSet.StateRxRow In tableStateRx.Rows
            Dim objStateRx As New StateRx()

            objStateRx.ID = rowStateRx.ID

            objStateRx.InsertStfpID = rowStateRx.InsertStfpID
            objStateRx.InsertDt = rowStateRx.InsertDt
            ' GetSRxContentsRows follows the dataset relation, so only contents rows keyed to this
            ' StateRx are attached; the same pattern repeats two more levels down to SFIContents.
            LoadSRxContents(rowStateRx.GetSRxContentsRows(), objStateRx.SRxContentsList)

            _entity.StateRxList.Add(objStateRx)
        Next
    End Sub
    ''' <summary>
    ''' Appends to the list owned by the parent object instead of returning a new one, so the parent
    ''' sees its children as soon as this returns.
    ''' </summary>
    Private Sub LoadSRxContents(ByVal rows() As EmergencyPrepDataSet.SRxContentsRow, ByVal SRxContentsList As ServiceList(Of SRxContents))

        For Each rowSRxContents As EmergencyPrepDataSet.SRxContentsRow In rows

            Dim objSRxContents As New SRxContents()

            objSRxContents.ID = rowSRxContents.ID
            objSRxContents.SRx_ID = rowSRxContents.SRx_ID
            objSRxContents.SFI_ID = rowSRxContents.SFI_ID
            objSRxContents.FISeqNr = rowSRxContents.FISeqNr
            objSRxContents.InsertStfpID = rowSRxContents.InsertStfpID
            objSRxContents.InsertDt = rowSRxContents.InsertDt

            ' Each contents row carries its own StateFI children, loaded recursively before the
            ' contents object is added.
            LoadStateFI(rowSRxContents.GetStateFIRows(), objSRxContents.StateFIList)

            SRxContentsList.Add(objSRxContents)
        Next
    End Sub
    Private Sub LoadStateFI(ByVal rows() As EmergencyPrepDataSet.StateFIRow, ByVal StateFIList As ServiceList(Of StateFI))

        For Each rowStateFI As EmergencyPrepDataSet.StateFIRow In rows

            Dim objStateFI As New StateFI()

            objStateFI.ID = rowStateFI.ID
            objStateFI.ReportingFINr = rowStateFI.ReportingFINr
            objStateFI.InsertStfpID = rowStateFI.InsertStfpID
            objStateFI.InsertDt = rowStateFI.InsertDt

            LoadSFIContents(rowStateFI.GetSFIContentsRows(), objStateFI.SFIContentsList)

            StateFIList.Add(objStateFI)
        Next
    End Sub
    ''' <summary>
    ''' Leaf of the StateRx branch: SFIContents rows have no further related rows loaded.
    ''' </summary>
    Private Sub LoadSFIContents(ByVal rows() As EmergencyPrepDataSet.SFIContentsRow, ByVal SFIContentsList As ServiceList(Of SFIContents))

        For Each rowSFIContents As EmergencyPrepDataSet.SFIContentsRow In rows

            Dim objSFIContents As New SFIContents()

            objSFIContents.ID = rowSFIContents.ID
            objSFIContents.PCon_ID = rowSFIContents.PCon_ID
            objSFIContents.SFI_ID = rowSFIContents.SFI_ID
            objSFIContents.ItemQt = rowSFIContents.ItemQt
            objSFIContents.InsertStfpID = rowSFIContents.InsertStfpID
            objSFIContents.InsertDt = rowSFIContents.InsertDt

            SFIContentsList.Add(objSFIContents)
        Next
    End Sub
    ''' <summary>
    ''' Copies every FI column. Columns checked with Is...Null get a per-type placeholder: Guid keys
    ''' become a Nullable holding Guid.Empty, dates and amounts become Nothing, and most codes
    ''' become String.Empty. UpdatetableFIRow reverses these mappings when saving.
    ''' </summary>
    Private Sub LoadFI(ByVal tableFI As EmergencyPrepDataSet.FIDataTable)

        For Each rowFI As EmergencyPrepDataSet.FIRow In tableFI.Rows

            Dim objFI As New FI()

            objFI.ID = rowFI.ID
            objFI.FI_Nr = rowFI.FI_Nr
            objFI.Cln_ID = rowFI.Cln_ID
            objFI.SFI_ID = rowFI.SFI_ID
            If (rowFI.IsVend_IDNull()) Then
                ' A null key is stored as a Nullable that has a value (Guid.Empty), so HasValue is
                ' True and callers must test for Guid.Empty; UpdatetableFIRow turns Guid.Empty
                ' back into a database null.
                objFI.Vend_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objFI.Vend_ID = New Nullable(Of Guid)(rowFI.Vend_ID)
            End If
            If (rowFI.IsPart_IDNull()) Then
                objFI.Part_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objFI.Part_ID = New Nullable(Of Guid)(rowFI.Part_ID)
            End If
            objFI.Stfp_ID = rowFI.Stfp_ID
            If (rowFI.IsPRX_IDNull()) Then
                objFI.PRX_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objFI.PRX_ID = New Nullable(Of Guid)(rowFI.PRX_ID)
            End If
            If (rowFI.IsCreateDtNull()) Then
                ' Assigning Nothing leaves HasValue False, which UpdatetableFIRow writes back as a
                ' null column.
                objFI.CreateDt = Nothing
            Else
                objFI.CreateDt = New Nullable(Of DateTimeOffset)(rowFI.CreateDt)
            End If
            If (rowFI.IsExpirationDtNull()) Then
                objFI.ExpirationDt = Nothing
            Else
                objFI.ExpirationDt = New Nullable(Of DateTimeOffset)(rowFI.ExpirationDt)
            End If
            If (rowFI.IsFirstUseDtNull()) Then
                objFI.FirstUseDt = Nothing
            Else
                objFI.FirstUseDt = New Nullable(Of DateTimeOffset)(rowFI.FirstUseDt)
            End If
            If (rowFI.IsLastUseDtNull()) Then
                objFI.LastUseDt = Nothing
            Else
                objFI.LastUseDt = New Nullable(Of DateTimeOffset)(rowFI.LastUseDt)
            End If
            If (rowFI.IsRedemptionDtNull()) Then
                objFI.RedemptionDt = Nothing
            Else
                objFI.RedemptionDt = New Nullable(Of DateTimeOffset)(rowFI.RedemptionDt)
            End If
            If (rowFI.IsRedemptionAmtNull()) Then
                objFI.RedemptionAmt = Nothing
            Else
                objFI.RedemptionAmt = New Nullable(Of Decimal)(rowFI.RedemptionAmt)
            End If
            If (rowFI.IsNotToExceedAmtNull()) Then
                objFI.NotToExceedAmt = Nothing
            Else
                objFI.NotToExceedAmt = New Nullable(Of Decimal)(rowFI.NotToExceedAmt)
            End If
            If (rowFI.IsAvgPriceAmtNull()) Then
                objFI.AvgPriceAmt = Nothing
            Else
                objFI.AvgPriceAmt = New Nullable(Of Decimal)(rowFI.AvgPriceAmt)
            End If
            If (rowFI.IsVoidReasonCdNull()) Then
                ' Null codes become String.Empty. On save an empty string is written as null, so a
                ' code stored as an empty string comes back as null after a round trip.
                objFI.VoidReasonCd = String.Empty
            Else
                objFI.VoidReasonCd = rowFI.VoidReasonCd
            End If
            If (rowFI.IsVoidDtNull()) Then
                objFI.VoidDt = Nothing
            Else
                objFI.VoidDt = New Nullable(Of DateTimeOffset)(rowFI.VoidDt)
            End If
            objFI.ReissuedFIIn = rowFI.ReissuedFIIn
            objFI.ComplianceBuyIn = rowFI.ComplianceBuyIn
            objFI.BankExtractIn = rowFI.BankExtractIn
            objFI.BankExtractCtr = rowFI.BankExtractCtr
            If (rowFI.IsBankExtractDtNull()) Then
                objFI.BankExtractDt = Nothing
            Else
                objFI.BankExtractDt = New Nullable(Of DateTimeOffset)(rowFI.BankExtractDt)
            End If
            If (rowFI.IsOriginalFINrNull()) Then
                ' Unlike the code columns, OriginalFINr and DBSource become Nothing rather than
                ' String.Empty; both still save as null through the IsNullOrEmpty check.
                objFI.OriginalFINr = Nothing
            Else
                objFI.OriginalFINr = rowFI.OriginalFINr
            End If
            objFI.MailedIn = rowFI.MailedIn
            If (rowFI.IsBankRejectDtNull()) Then
                objFI.BankRejectDt = Nothing
            Else
                objFI.BankRejectDt = New Nullable(Of DateTimeOffset)(rowFI.BankRejectDt)
            End If
            If (rowFI.IsBankRejectCdNull()) Then
                objFI.BankRejectCd = String.Empty
            Else
                objFI.BankRejectCd = rowFI.BankRejectCd
            End If
            If (rowFI.IsBankRejectAmtNull()) Then
                objFI.BankRejectAmt = Nothing
            Else
                objFI.BankRejectAmt = New Nullable(Of Decimal)(rowFI.BankRejectAmt)
            End If
            If (rowFI.IsBankPayRequestDtNull()) Then
                objFI.BankPayRequestDt = Nothing
            Else
                objFI.BankPayRequestDt = New Nullable(Of DateTimeOffset)(rowFI.BankPayRequestDt)
            End If
            If (rowFI.IsRebateProcDtNull()) Then
                objFI.RebateProcDt = Nothing
            Else
                objFI.RebateProcDt = New Nullable(Of DateTimeOffset)(rowFI.RebateProcDt)
            End If
            If (rowFI.IsDBSourceNull()) Then
                objFI.DBSource = Nothing
            Else
                objFI.DBSource = rowFI.DBSource
            End If
            objFI.ReissuedToVendorIn = rowFI.ReissuedToVendorIn
            If (rowFI.IsCheckMailedRsnCdNull()) Then
                objFI.CheckMailedRsnCd = String.Empty
            Else
                objFI.CheckMailedRsnCd = rowFI.CheckMailedRsnCd
            End If
            objFI.FISeqNr = rowFI.FISeqNr
            If (rowFI.IsProrationOverrideCdNull()) Then
                objFI.ProrationOverrideCd = String.Empty
            Else
                objFI.ProrationOverrideCd = rowFI.ProrationOverrideCd
            End If
            If (rowFI.IsProrationCdNull()) Then
                objFI.ProrationCd = String.Empty
            Else
                objFI.ProrationCd = rowFI.ProrationCd
            End If
            If (rowFI.IsProrationReissueOverrideCdNull()) Then
                objFI.ProrationReissueOverrideCd = String.Empty
            Else
                objFI.ProrationReissueOverrideCd = rowFI.ProrationReissueOverrideCd
            End If
            objFI.DirectShipIn = rowFI.DirectShipIn
            objFI.CashValueVoucherIn = rowFI.CashValueVoucherIn
            objFI.InsertStfpID = rowFI.InsertStfpID
            objFI.InsertDt = rowFI.InsertDt
            ' Grouping rows are read through the FI relation and attached before the FI joins the
            ' entity's list.
            LoadMFIGrouping(rowFI.GetMFIGroupingRows(), objFI.MFIGroupingList)


            _entity.FIList.Add(objFI)
        Next
    End Sub
    ''' <summary>
    ''' Copies every FI property onto the row and serves both detached new rows and rows already in
    ''' the table. A missing value or Guid.Empty in a key, and Nothing or an empty string in a text
    ''' column, each becomes a null column, mirroring LoadFI.
    ''' </summary>
    Private Sub UpdatetableFIRow(ByVal row As EmergencyPrepDataSet.FIRow, ByVal obj As FI)
        row.ID = obj.ID
        row.FI_Nr = obj.FI_Nr
        row.Cln_ID = obj.Cln_ID
        row.SFI_ID = obj.SFI_ID
        ' For example, Vend_ID holding Guid.Empty (what LoadFI produces from a null column)
        ' reaches the inner Else and calls SetVend_IDNull, the same outcome as a Nullable with no
        ' value.
        If (obj.Vend_ID.HasValue) Then
            If Not (obj.Vend_ID.Equals(Guid.Empty)) Then
                row.Vend_ID = obj.Vend_ID.Value

            Else
                row.SetVend_IDNull()
            End If
        Else
            row.SetVend_IDNull()
        End If
        If (obj.Part_ID.HasValue) Then
            If Not (obj.Part_ID.Equals(Guid.Empty)) Then
                row.Part_ID = obj.Part_ID.Value

            Else
                row.SetPart_IDNull()
            End If
        Else
            row.SetPart_IDNull()
        End If
        row.Stfp_ID = obj.Stfp_ID
        If (obj.PRX_ID.HasValue) Then
            If Not (obj.PRX_ID.Equals(Guid.Empty)) Then
                row.PRX_ID = obj.PRX_ID.Value

            Else
                row.SetPRX_IDNull()
            End If
        Else
            row.SetPRX_IDNull()
        End If
        If (obj.CreateDt.HasValue) Then
            row.CreateDt = obj.CreateDt.Value
        Else
            row.SetCreateDtNull()
        End If
        If (obj.ExpirationDt.HasValue) Then
            row.ExpirationDt = obj.ExpirationDt.Value
        Else
            row.SetExpirationDtNull()
        End If
        If (obj.FirstUseDt.HasValue) Then
            row.FirstUseDt = obj.FirstUseDt.Value
        Else
            row.SetFirstUseDtNull()
        End If
        If (obj.LastUseDt.HasValue) Then
            row.LastUseDt = obj.LastUseDt.Value
        Else
            row.SetLastUseDtNull()
        End If
        If (obj.RedemptionDt.HasValue) Then
            row.RedemptionDt = obj.RedemptionDt.Value
        Else
            row.SetRedemptionDtNull()
        End If
        If (obj.RedemptionAmt.HasValue) Then
            row.RedemptionAmt = obj.RedemptionAmt.Value
        Else
            row.SetRedemptionAmtNull()
        End If
        If (obj.NotToExceedAmt.HasValue) Then
            row.NotToExceedAmt = obj.NotToExceedAmt.Value
        Else
            row.SetNotToExceedAmtNull()
        End If
        If (obj.AvgPriceAmt.HasValue) Then
            row.AvgPriceAmt = obj.AvgPriceAmt.Value
        Else
            row.SetAvgPriceAmtNull()
        End If
        ' IsNullOrEmpty treats Nothing and String.Empty alike, so both are stored as a database
        ' null.
        If Not (String.IsNullOrEmpty(obj.VoidReasonCd)) Then
            row.VoidReasonCd = obj.VoidReasonCd
        Else
            row.SetVoidReasonCdNull()
        End If
        If (obj.VoidDt.HasValue) Then
            row.VoidDt = obj.VoidDt.Value
        Else
            row.SetVoidDtNull()
        End If
        row.ReissuedFIIn = obj.ReissuedFIIn
        row.ComplianceBuyIn = obj.ComplianceBuyIn
        row.BankExtractIn = obj.BankExtractIn
        row.BankExtractCtr = obj.BankExtractCtr
        If (obj.BankExtractDt.HasValue) Then
            row.BankExtractDt = obj.BankExtractDt.Value
        Else
            row.SetBankExtractDtNull()
        End If
        If Not (String.IsNullOrEmpty(obj.OriginalFINr)) Then
            row.OriginalFINr = obj.OriginalFINr
        Else
            row.SetOriginalFINrNull()
        End If
        row.MailedIn = obj.MailedIn
        If (obj.BankRejectDt.HasValue) Then
            row.BankRejectDt = obj.BankRejectDt.Value
        Else
            row.SetBankRejectDtNull()
        End If
        If Not (String.IsNullOrEmpty(obj.BankRejectCd)) Then
            row.BankRejectCd = obj.BankRejectCd
        Else
            row.SetBankRejectCdNull()
        End If
        If (obj.BankRejectAmt.HasValue) Then
            row.BankRejectAmt = obj.BankRejectAmt.Value
        Else
            row.SetBankRejectAmtNull()
        End If
        If (obj.BankPayRequestDt.HasValue) Then
            row.BankPayRequestDt = obj.BankPayRequestDt.Value
        Else
            row.SetBankPayRequestDtNull()
        End If
        If (obj.RebateProcDt.HasValue) Then
            row.RebateProcDt = obj.RebateProcDt.Value
        Else
            row.SetRebateProcDtNull()
        End If
        If Not (String.IsNullOrEmpty(obj.DBSource)) Then
            row.DBSource = obj.DBSource
        Else
            row.SetDBSourceNull()
        End If
        row.ReissuedToVendorIn = obj.ReissuedToVendorIn
        If Not (String.IsNullOrEmpty(obj.CheckMailedRsnCd)) Then
            row.CheckMailedRsnCd = obj.CheckMailedRsnCd
        Else
            row.SetCheckMailedRsnCdNull()
        End If
        row.FISeqNr = obj.FISeqNr
        If Not (String.IsNullOrEmpty(obj.ProrationOverrideCd)) Then
            row.ProrationOverrideCd = obj.ProrationOverrideCd
        Else
            row.SetProrationOverrideCdNull()
        End If
        If Not (String.IsNullOrEmpty(obj.ProrationCd)) Then
            row.ProrationCd = obj.ProrationCd
        Else
            row.SetProrationCdNull()
        End If
        If Not (String.IsNullOrEmpty(obj.ProrationReissueOverrideCd)) Then
            row.ProrationReissueOverrideCd = obj.ProrationReissueOverrideCd
        Else
            row.SetProrationReissueOverrideCdNull()
        End If
        row.DirectShipIn = obj.DirectShipIn
        row.CashValueVoucherIn = obj.CashValueVoucherIn
        row.InsertStfpID = obj.InsertStfpID
        ' New objects are stamped with the current UTC time whatever their own InsertDt holds;
        ' existing objects keep the value they were loaded with, so an update never moves the
        ' insert time.
        If (obj.isNew) Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row for each FI in the deleted list, deleting its MFIGrouping rows first so no
    ''' child is left pointing at a deleted parent. A Nothing list is treated as empty, and IDs with
    ''' no matching row are skipped.
    ''' </summary>
    Private Sub DeletetableFIRow(ByVal FIList As ServiceList(Of FI), ByVal tableFI As EmergencyPrepDataSet.FIDataTable)
        For Each obj In If(FIList, New ServiceList(Of FI))
            Dim row As EmergencyPrepDataSet.FIRow = tableFI.FindByID(obj.ID)

            If Not (row Is Nothing) Then
                DeletetableMFIGroupingRow(row.GetMFIGroupingRows()) 'Dependent Table...

                ' Delete marks an existing row as Deleted so a later update can remove it; a row
                ' still in the Added state is removed from the table at once.
                row.Delete()
                'If Not found then do nothing... Already deleted.
            End If
        Next
    End Sub

    ''' <summary>
    ''' Overload for rows already in hand, such as rows returned by a relation; it keeps the same
    ''' child-first order.
    ''' </summary>
    Private Sub DeletetableFIRow(ByVal rows() As EmergencyPrepDataSet.FIRow)
        For Each row In rows
            DeletetableMFIGroupingRow(row.GetMFIGroupingRows()) 'Dependent Table...

            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Writes each FI back according to its flags and then syncs that FI's groupings. FIDeletedList
    ''' is processed only after the loop, so deletes run after every insert and update.
    ''' </summary>
    Private Sub LoadFIList(ByVal tableFI As EmergencyPrepDataSet.FIDataTable)

        For Each obj In If(_entity.FIList, New ServiceList(Of FI))

            ' Select Case True runs the first case that is true, so isNew takes precedence over
            ' isChanged; an object with neither flag leaves its FI row untouched.
            Select Case True
                Case obj.isNew
                    Dim row As EmergencyPrepDataSet.FIRow = tableFI.FindByID(obj.ID)
                    ' A new object whose ID already has a row is applied as an update instead of
                    ' adding a second row with the same key.
                    If (row Is Nothing) Then
                        ' The row is filled while still detached and added afterwards, so key and
                        ' non-null constraints see complete values when AddFIRow runs.
                        row = CType(tableFI.NewRow(), EmergencyPrepDataSet.FIRow)
                        UpdatetableFIRow(row, obj)
                        tableFI.AddFIRow(row)
                    Else
                        UpdatetableFIRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As EmergencyPrepDataSet.FIRow = tableFI.FindByID(obj.ID)
                    ' A changed object with no matching row is ignored rather than inserted.
                    If Not (row Is Nothing) Then
                        UpdatetableFIRow(row, obj)
                    End If
            End Select
            ' Groupings are synced for any FI that now has a row, including unchanged ones. They
            ' are skipped when no row was found or added, for example for a changed object whose
            ' row does not exist.
            If Not (tableFI.FindByID(obj.ID) Is Nothing) Then
                ' Reaches the sibling MFIGrouping table through the table's owning dataset, so
                ' tableFI must belong to an EmergencyPrepDataSet.
                Dim thisDataset As EmergencyPrepDataSet = CType(tableFI.DataSet, EmergencyPrepDataSet)
                Dim tableMFIGrouping As EmergencyPrepDataSet.MFIGroupingDataTable = thisDataset.MFIGrouping

                LoadMFIGroupingList(obj.MFIGroupingList, obj.MFIGroupingDeletedList, tableMFIGrouping)

            End If
        Next
        ' Runs once after all FIs are written; each deleted FI also takes its grouping rows with
        ' it.
        DeletetableFIRow(_entity.FIDeletedList, tableFI)
    End Sub
    ''' <summary>
    ''' Uses the same null mapping as LoadFI: Guid columns become Guid.Empty and SequenceNR becomes
    ''' Nothing.
    ''' </summary>
    Private Sub LoadMFIGrouping(ByVal rows() As EmergencyPrepDataSet.MFIGroupingRow, ByVal MFIGroupingList As ServiceList(Of MFIGrouping))

        For Each rowMFIGrouping As EmergencyPrepDataSet.MFIGroupingRow In rows

            Dim objMFIGrouping As New MFIGrouping()

            objMFIGrouping.ID = rowMFIGrouping.ID
            If (rowMFIGrouping.IsFI_IDNull()) Then
                objMFIGrouping.FI_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objMFIGrouping.FI_ID = New Nullable(Of Guid)(rowMFIGrouping.FI_ID)
            End If
            If (rowMFIGrouping.IsMRx_IDNull()) Then
                objMFIGrouping.MRx_ID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objMFIGrouping.MRx_ID = New Nullable(Of Guid)(rowMFIGrouping.MRx_ID)
            End If
            If (rowMFIGrouping.IsGroupIDNull()) Then
                objMFIGrouping.GroupID = New Nullable(Of Guid)(Guid.Empty)
            Else
                objMFIGrouping.GroupID = New Nullable(Of Guid)(rowMFIGrouping.GroupID)
            End If
            If (rowMFIGrouping.IsSequenceNRNull()) Then
                objMFIGrouping.SequenceNR = Nothing
            Else
                ' SequenceNR is a Byte, so its values range from 0 to 255.
                objMFIGrouping.SequenceNR = New Nullable(Of Byte)(rowMFIGrouping.SequenceNR)
            End If
            objMFIGrouping.InsertStfpID = rowMFIGrouping.InsertStfpID
            objMFIGrouping.InsertDt = rowMFIGrouping.InsertDt


            MFIGroupingList.Add(objMFIGrouping)
        Next
    End Sub
    ''' <summary>
    ''' Reverses LoadMFIGrouping, so setting FI_ID, MRx_ID or GroupID to Guid.Empty stores a null
    ''' column.
    ''' </summary>
    Private Sub UpdatetableMFIGroupingRow(ByVal row As EmergencyPrepDataSet.MFIGroupingRow, ByVal obj As MFIGrouping)
        row.ID = obj.ID
        If (obj.FI_ID.HasValue) Then
            If Not (obj.FI_ID.Equals(Guid.Empty)) Then
                row.FI_ID = obj.FI_ID.Value

            Else
                row.SetFI_IDNull()
            End If
        Else
            row.SetFI_IDNull()
        End If
        If (obj.MRx_ID.HasValue) Then
            If Not (obj.MRx_ID.Equals(Guid.Empty)) Then
                row.MRx_ID = obj.MRx_ID.Value

            Else
                row.SetMRx_IDNull()
            End If
        Else
            row.SetMRx_IDNull()
        End If
        If (obj.GroupID.HasValue) Then
            If Not (obj.GroupID.Equals(Guid.Empty)) Then
                row.GroupID = obj.GroupID.Value

            Else
                row.SetGroupIDNull()
            End If
        Else
            row.SetGroupIDNull()
        End If
        If (obj.SequenceNR.HasValue) Then
            row.SequenceNR = obj.SequenceNR.Value
        Else
            row.SetSequenceNRNull()
        End If
        row.InsertStfpID = obj.InsertStfpID
        ' Same stamping rule as for FI rows: new groupings get the current UTC time, and existing
        ' ones keep their loaded InsertDt.
        If (obj.isNew) Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
    End Sub

    ''' <summary>
    ''' Removes rows for groupings the caller listed as deleted; a Nothing list is treated as empty,
    ''' and missing rows are skipped.
    ''' </summary>
    Private Sub DeletetableMFIGroupingRow(ByVal MFIGroupingList As ServiceList(Of MFIGrouping), ByVal tableMFIGrouping As EmergencyPrepDataSet.MFIGroupingDataTable)
        For Each obj In If(MFIGroupingList, New ServiceList(Of MFIGrouping))
            Dim row As EmergencyPrepDataSet.MFIGroupingRow = tableMFIGrouping.FindByID(obj.ID)

            If Not (row Is Nothing) Then
                row.Delete()
                'If Not found then do nothing... Already deleted.
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every row passed in; DeletetableFIRow uses it to clear an FI's groupings before
    ''' deleting the FI itself.
    ''' </summary>
    Private Sub DeletetableMFIGroupingRow(ByVal rows() As EmergencyPrepDataSet.MFIGroupingRow)
        For Each row In rows
            row.Delete()
        Next
    End Sub


    ''' <summary>
    ''' Applies the same insert and update rules as LoadFIList to one FI's groupings, then deletes
    ''' that FI's deleted groupings after the loop.
    ''' </summary>
    Private Sub LoadMFIGroupingList(ByVal MFIGroupingList As ServiceList(Of MFIGrouping), ByVal MFIGroupingDeletedList As ServiceList(Of MFIGrouping), ByVal tableMFIGrouping As EmergencyPrepDataSet.MFIGroupingDataTable)

        For Each obj In If(MFIGroupingList, New ServiceList(Of MFIGrouping))

            Select Case True
                Case obj.isNew
                    Dim row As EmergencyPrepDataSet.MFIGroupingRow = tableMFIGrouping.FindByID(obj.ID)
                    If (row Is Nothing) Then
                        row = CType(tableMFIGrouping.NewRow(), EmergencyPrepDataSet.MFIGroupingRow)
                        UpdatetableMFIGroupingRow(row, obj)
                        tableMFIGrouping.AddMFIGroupingRow(row)
                    Else
                        UpdatetableMFIGroupingRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As EmergencyPrepDataSet.MFIGroupingRow = tableMFIGrouping.FindByID(obj.ID)
                    If Not (row Is Nothing) Then
                        UpdatetableMFIGroupingRow(row, obj)
                    End If
            End Select
        Next
        DeletetableMFIGroupingRow(MFIGroupingDeletedList, tableMFIGrouping)
    End Sub


End Class
