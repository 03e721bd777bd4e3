' Converts between a typed ADO.NET dataset and a tree of business objects, in both directions.
' LoadDatasetIntoCollection builds a new entity by walking the FMGrowingSeason rows and, through
' each row's relation accessors, their county and agency header rows, with each header row in turn
' pulling its detail rows; CountyReadOnly rows are copied flat beside them.
' LoadCollectionIntoDataset goes the other way: at each level it adds or updates rows for objects
' flagged new or changed, moves down to child lists only where the parent row exists, then deletes
' the rows named in that level's deleted list. The field _entity holds the tree in both
' directions, so the private loaders work only after an entry point has set it. CountyReadOnly
' data is read in but not written back. Nullable columns map between the row's Is...Null and
' Set...Null members and the object's Nullable HasValue.
Imports TALMEBEX.Services.SystemAdministration.Datasets

Public Class FMGrowingSeasonDatasetConvertor

    ''' <summary>
    ''' Shared by every private loader instead of being passed as a parameter; each public entry
    ''' point replaces it before any loader runs.
    ''' </summary>
    Private _entity As FMGrowingSeasonDatasetEntity

    ' ////////////////////////////////////////////////////////////////////////// 
    ' // constructors 
    ' ////////////////////////////////////////////////////////////////////////// 
    Public Sub New()
    End Sub

    ' ////////////////////////////////////////////////////////////////////////// 
    ' // public properites 
    ' ////////////////////////////////////////////////////////////////////////// 
    Public Overridable Property Entity() As FMGrowingSeasonDatasetEntity
        Get
            ' Returns the tree stored by the last entry point call or by the setter, or Nothing
            ' before either has run.
            Return _entity
        End Get
        Set(ByVal value As FMGrowingSeasonDatasetEntity)
            _entity = Value
        End Set
    End Property

    ' ////////////////////////////////////////////////////////////////////////// 
    ' // public methods 
    ' ////////////////////////////////////////////////////////////////////////// 
    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As FMGrowingSeasonDataset) As FMGrowingSeasonDatasetEntity
        ' A new entity is created on every call, so repeated loads never add to an earlier result;
        ' the Entity property then returns this same instance.
        _entity = New FMGrowingSeasonDatasetEntity

        Dim tableFMGrowingSeason As FMGrowingSeasonDataset.FMGrowingSeasonDataTable = thisDataset.FMGrowingSeason
        ' Only the season table is walked here; its county, header and detail rows are reached
        ' through each season row's relations, so those tables need no pass of their own.
        LoadFMGrowingSeason(tableFMGrowingSeason)
        Dim tableCountyReadOnly As FMGrowingSeasonDataset.CountyReadOnlyDataTable = thisDataset.CountyReadOnly
        ' County lookup rows have no parent here and are copied as they are into
        ' CountyReadOnlyList.
        LoadCountyReadOnly(tableCountyReadOnly)

        Return _entity
    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As FMGrowingSeasonDataset, ByVal entity As FMGrowingSeasonDatasetEntity)
        ' The caller's object is used directly, not copied, so rows are built from its own lists
        ' and isNew and isChanged flags.
        _entity = entity

        Dim tableFMGrowingSeason As FMGrowingSeasonDataset.FMGrowingSeasonDataTable = thisDataset.FMGrowingSeason
        ' Only the season tree is written; the child tables are reached through the DataSet that
        ' owns this table, so the table must belong to an FMGrowingSeasonDataset, as thisDataset's
        ' does.
        LoadFMGrowingSeasonList(tableFMGrowingSeason)
    End Sub


    ' ///////////////////////////////////////////////////////////////// 
    ' // _dataset to _entity 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub LoadFMGrowingSeason(ByVal tableFMGrowingSeason As FMGrowingSeasonDataset.FMGrowingSeasonDataTable)


        ' Each season row becomes one FMGrowingSeason; an empty table leaves FMGrowingSeasonList
        ' untouched.
        For Each row As FMGrowingSeasonDataset.FMGrowingSeasonRow In tableFMGrowingSeason.Rows
            Dim entity As New FMGrowingSeason


            ' Columns read without a null check are taken to hold a value; a typed-row getter
            ' throws StrongTypingException when its cell is DBNull, which is why the optional
            ' columns below are guarded.
            entity.ID = row.ID
            entity.ChecksPerBookNr = row.ChecksPerBookNr
            entity.PricePerCheckAmt = row.PricePerCheckAmt
            entity.BooksPerBoxNr = row.BooksPerBoxNr

            ' A DBNull cell becomes Nothing on the object's nullable property; for example a null
            ' BudgetAmt gives BudgetAmt.HasValue False, which UpdatetableFMGrowingSeasonRow turns
            ' back into SetBudgetAmtNull.
            If row.IsBudgetAmtNull Then
                entity.BudgetAmt = Nothing
            Else
                entity.BudgetAmt = row.BudgetAmt
            End If

            If row.IsRedemptionPercentNull Then
                entity.RedemptionPercent = Nothing
            Else
                entity.RedemptionPercent = row.RedemptionPercent
            End If

            If row.IsDeclinePercentNull Then
                entity.DeclinePercent = Nothing
            Else
                entity.DeclinePercent = row.DeclinePercent
            End If

            If row.IsEstimatedAmtNull Then
                entity.EstimatedAmt = Nothing
            Else
                entity.EstimatedAmt = row.EstimatedAmt
            End If

            If row.IsEstimatedPartCountNull Then
                entity.EstimatedPartCount = Nothing
            Else
                entity.EstimatedPartCount = row.EstimatedPartCount
            End If

            entity.ProcessIn = row.ProcessIn
            entity.PregnantIn = row.PregnantIn
            entity.BreastfeedingIn = row.BreastfeedingIn
            entity.NotBreastfeedingIn = row.NotBreastfeedingIn
            entity.Infant_6to8In = row.Infant_6to8In
            entity.InsertStfpID = row.InsertStfpID
            entity.InsertDt = row.InsertDt
            entity.ModifyStfpID = row.ModifyStfpID
            entity.ModifyDt = row.ModifyDt
            entity.Status = row.Status

            ' The two optional dates follow the same rule, so a season not yet estimated or
            ' processed keeps Nothing instead of a default date.
            If row.IsEstimatedDtNull Then
                entity.EstimatedDt = Nothing
            Else
                entity.EstimatedDt = row.EstimatedDt
            End If

            If row.IsProcessDtNull Then
                entity.ProcessDt = Nothing
            Else
                entity.ProcessDt = row.ProcessDt
            End If

            entity.SeasonStartDt = row.SeasonStartDt
            entity.SeasonEndDt = row.SeasonEndDt
            entity.Infant_9to11In = row.Infant_9to11In
            entity.Child_12to17In = row.Child_12to17In
            entity.Child_18to23In = row.Child_18to23In
            entity.Child_24to35In = row.Child_24to35In
            entity.Child_36to47In = row.Child_36to47In
            entity.Child_48to60In = row.Child_48to60In


            ' The relation accessors return only this row's children, so each season gets its own
            ' counties and headers; the lists filled are those on the new object, and header
            ' loading goes one level further down to details.
            LoadFMGrowingSeasonCounty(row.GetFMGrowingSeasonCountyRows(), entity.FMGrowingSeasonCountyList)
            LoadFMAgencyGrowingSeasonHeader(row.GetFMAgencyGrowingSeasonHeaderRows(), entity.FMAgencyGrowingSeasonHeaderList)
            ' The object is added only after its whole subtree has been loaded.
            _entity.FMGrowingSeasonList.Add(entity)
        Next
    End Sub


    ' ///////////////////////////////////////////////////////////////// 
    ' // _entity to _dataset 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub UpdatetableFMGrowingSeasonRow(ByVal row As FMGrowingSeasonDataset.FMGrowingSeasonRow, ByVal obj As FMGrowingSeason)


        ' Every column is copied, ID included; for a row found by ID this rewrites the key with
        ' the same value, and for a fresh row it sets the key before the row is added to the
        ' table.
        row.ID = obj.ID
        row.ChecksPerBookNr = obj.ChecksPerBookNr
        row.PricePerCheckAmt = obj.PricePerCheckAmt
        row.BooksPerBoxNr = obj.BooksPerBoxNr

        ' HasValue chooses between writing the value and marking the cell null, the inverse of the
        ' null checks in LoadFMGrowingSeason.
        If obj.BudgetAmt.HasValue Then
            row.BudgetAmt = obj.BudgetAmt.Value
        Else
            row.SetBudgetAmtNull()
        End If

        If obj.RedemptionPercent.HasValue Then
            row.RedemptionPercent = obj.RedemptionPercent.Value
        Else
            row.SetRedemptionPercentNull()
        End If

        If obj.DeclinePercent.HasValue Then
            row.DeclinePercent = obj.DeclinePercent.Value
        Else
            row.SetDeclinePercentNull()
        End If

        If obj.EstimatedAmt.HasValue Then
            row.EstimatedAmt = obj.EstimatedAmt.Value
        Else
            row.SetEstimatedAmtNull()
        End If

        If obj.EstimatedPartCount.HasValue Then
            row.EstimatedPartCount = obj.EstimatedPartCount.Value
        Else
            row.SetEstimatedPartCountNull()
        End If

        row.ProcessIn = obj.ProcessIn
        row.PregnantIn = obj.PregnantIn
        row.BreastfeedingIn = obj.BreastfeedingIn
        row.NotBreastfeedingIn = obj.NotBreastfeedingIn
        row.Infant_6to8In = obj.Infant_6to8In
        row.InsertStfpID = obj.InsertStfpID

        ' A new object gets the current UTC time as InsertDt and any value it carries is ignored;
        ' an existing one keeps its stored insert time.
        If obj.isNew Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If

        row.ModifyStfpID = obj.ModifyStfpID

        ' A new or changed object gets the current UTC time; only an object with neither flag
        ' keeps its own ModifyDt.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

        row.Status = obj.Status

        ' Optional dates are written or cleared the same way as the optional amounts above.
        If obj.EstimatedDt.HasValue Then
            row.EstimatedDt = obj.EstimatedDt.Value
        Else
            row.SetEstimatedDtNull()
        End If

        If obj.ProcessDt.HasValue Then
            row.ProcessDt = obj.ProcessDt.Value
        Else
            row.SetProcessDtNull()
        End If

        row.SeasonStartDt = obj.SeasonStartDt
        row.SeasonEndDt = obj.SeasonEndDt
        row.Infant_9to11In = obj.Infant_9to11In
        row.Child_12to17In = obj.Child_12to17In
        row.Child_18to23In = obj.Child_18to23In
        row.Child_24to35In = obj.Child_24to35In
        row.Child_36to47In = obj.Child_36to47In
        row.Child_48to60In = obj.Child_48to60In


    End Sub

    ''' <summary>
    ''' Deletes the rows for the season objects in a deleted list; a Nothing list is swapped for an
    ''' empty one, so nothing is deleted, and an object whose ID has no row is skipped.
    ''' </summary>
    Private Sub DeletetableFMGrowingSeasonRow(ByVal FMGrowingSeasonList As Base.BusinessObjects.ServiceList(Of FMGrowingSeason), ByVal tableFMGrowingSeason As FMGrowingSeasonDataset.FMGrowingSeasonDataTable)
        For Each obj As FMGrowingSeason In If(FMGrowingSeasonList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMGrowingSeason))
            Dim row As FMGrowingSeasonDataset.FMGrowingSeasonRow = tableFMGrowingSeason.FindByID(obj.ID)
            If Not row Is Nothing Then
                ' Child rows go first, headers taking their detail rows with them, so that no
                ' child row is left under a deleted season row.
                DeletetableFMAgencyGrowingSeasonHeaderRow(row.GetFMAgencyGrowingSeasonHeaderRows())
                DeletetableFMGrowingSeasonCountyRow(row.GetFMGrowingSeasonCountyRows())
                ' In ADO.NET, Delete on a row still in the Added state removes it at once, while a
                ' row loaded from the store is only marked Deleted until changes are accepted.
                row.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the given season rows with their whole subtree, in the same child-first order as the
    ''' list-based overload.
    ''' </summary>
    Private Sub DeletetableFMGrowingSeasonRow(ByVal rows() As FMGrowingSeasonDataset.FMGrowingSeasonRow)
        For Each row As FMGrowingSeasonDataset.FMGrowingSeasonRow In rows
            DeletetableFMAgencyGrowingSeasonHeaderRow(row.GetFMAgencyGrowingSeasonHeaderRows())
            DeletetableFMGrowingSeasonCountyRow(row.GetFMGrowingSeasonCountyRows())
            row.Delete()
        Next
    End Sub
    ''' <summary>
    ''' Writes the season list into the table, recursing into children, then applies the deleted
    ''' list.
    ''' </summary>
    Private Sub LoadFMGrowingSeasonList(ByVal tableFMGrowingSeason As FMGrowingSeasonDataset.FMGrowingSeasonDataTable)
        ' A Nothing list is treated as empty, so the child and delete passes below still run, but
        ' only the delete pass can then do anything.
        For Each _obj As FMGrowingSeason In If(_entity.FMGrowingSeasonList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMGrowingSeason))
            ' Select Case True takes the first flag that is set, so isNew wins over isChanged; an
            ' object with neither flag is left as its row stands.
            Select Case True
                Case _obj.isNew
                    ' A new object whose ID already has a row updates that row instead of adding a
                    ' second one with the same key; for example a new object with ID 5 and no row
                    ' 5 gets NewRow, is filled, then added.
                    Dim row As FMGrowingSeasonDataset.FMGrowingSeasonRow = tableFMGrowingSeason.FindByID(_obj.ID)
                    If row Is Nothing Then
                        row = CType(tableFMGrowingSeason.NewRow, FMGrowingSeasonDataset.FMGrowingSeasonRow)
                        UpdatetableFMGrowingSeasonRow(row, _obj)
                        tableFMGrowingSeason.AddFMGrowingSeasonRow(row)
                    Else
                        UpdatetableFMGrowingSeasonRow(row, _obj)
                    End If
                Case _obj.isChanged
                    ' A changed object with no matching row is skipped rather than added.
                    Dim row As FMGrowingSeasonDataset.FMGrowingSeasonRow = tableFMGrowingSeason.FindByID(_obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableFMGrowingSeasonRow(row, _obj)
                    End If
            End Select
            ' Children are written for every object that has a row after the step above, unchanged
            ' parents included, so a child edited under an unchanged season still reaches the
            ' dataset; a changed object with no row is skipped along with its children.
            If Not tableFMGrowingSeason.FindByID(_obj.ID) Is Nothing Then
                ' The child tables come from casting the owning DataSet, which ties this method to
                ' tables that sit inside an FMGrowingSeasonDataset.
                Dim tableFMGrowingSeasonCounty As FMGrowingSeasonDataset.FMGrowingSeasonCountyDataTable = DirectCast(tableFMGrowingSeason.DataSet, FMGrowingSeasonDataset).FMGrowingSeasonCounty
                LoadFMGrowingSeasonCountyList(_obj.FMGrowingSeasonCountyList, _obj.FMGrowingSeasonCountyDeletedList, tableFMGrowingSeasonCounty)
                Dim tableFMAgencyGrowingSeasonHeader As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderDataTable = DirectCast(tableFMGrowingSeason.DataSet, FMGrowingSeasonDataset).FMAgencyGrowingSeasonHeader
                LoadFMAgencyGrowingSeasonHeaderList(_obj.FMAgencyGrowingSeasonHeaderList, _obj.FMAgencyGrowingSeasonHeaderDeletedList, tableFMAgencyGrowingSeasonHeader)
            End If
        Next
        ' Deletions run only after the whole list and its children have been written.
        DeletetableFMGrowingSeasonRow(_entity.FMGrowingSeasonDeletedList, tableFMGrowingSeason)

    End Sub

    ' ///////////////////////////////////////////////////////////////// 
    ' // _dataset to _entity 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub LoadFMGrowingSeasonCounty(ByVal rows() As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow, ByVal FMGrowingSeasonCountyList As Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty))


        ' County rows have no optional columns and no children, so each becomes one object added
        ' to the parent's list; an empty array adds nothing.
        For Each row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow In rows
            Dim entity As New FMGrowingSeasonCounty


            entity.ID = row.ID
            entity.FMGS_ID = row.FMGS_ID
            entity.CountyNr = row.CountyNr
            entity.InsertStfpID = row.InsertStfpID
            entity.Insertdt = row.Insertdt

            FMGrowingSeasonCountyList.Add(entity)
        Next
    End Sub


    ' ///////////////////////////////////////////////////////////////// 
    ' // _entity to _dataset 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub UpdatetableFMGrowingSeasonCountyRow(ByVal row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow, ByVal obj As FMGrowingSeasonCounty)

        ' FMGS_ID is taken from the object, not from the parent row, so it must hold the parent
        ' season's ID for the relation to link the two rows.
        row.ID = obj.ID
        row.FMGS_ID = obj.FMGS_ID
        row.CountyNr = obj.CountyNr
        row.InsertStfpID = obj.InsertStfpID

        ' Insertdt follows the same rule as the season's InsertDt; county rows carry no modify
        ' columns to stamp.
        If obj.isNew Then
            row.Insertdt = Date.UtcNow
        Else
            row.Insertdt = obj.Insertdt
        End If

    End Sub

    ''' <summary>
    ''' County rows are leaves, so each row found by ID is deleted directly; a Nothing list deletes
    ''' nothing.
    ''' </summary>
    Private Sub DeletetableFMGrowingSeasonCountyRow(ByVal FMGrowingSeasonCountyList As Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty), ByVal tableFMGrowingSeasonCounty As FMGrowingSeasonDataset.FMGrowingSeasonCountyDataTable)
        For Each obj As FMGrowingSeasonCounty In If(FMGrowingSeasonCountyList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty))
            Dim row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow = tableFMGrowingSeasonCounty.FindByID(obj.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Array form used when a whole season is deleted and its county rows go with it.
    ''' </summary>
    Private Sub DeletetableFMGrowingSeasonCountyRow(ByVal rows() As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow)
        For Each row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow In rows
            row.Delete()
        Next
    End Sub
    ''' <summary>
    ''' Same add or update pattern as the season list, with no further level below; the deleted list
    ''' is processed after all adds and updates.
    ''' </summary>
    Private Sub LoadFMGrowingSeasonCountyList(ByVal FMGrowingSeasonCountyList As Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty), ByVal FMGrowingSeasonCountyDeletedList As Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty), ByVal tableFMGrowingSeasonCounty As FMGrowingSeasonDataset.FMGrowingSeasonCountyDataTable)
        For Each _obj As FMGrowingSeasonCounty In If(FMGrowingSeasonCountyList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMGrowingSeasonCounty))
            Select Case True
                Case _obj.isNew
                    ' An existing row for a new object is updated instead of a duplicate being
                    ' added.
                    Dim row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow = tableFMGrowingSeasonCounty.FindByID(_obj.ID)
                    If row Is Nothing Then
                        row = CType(tableFMGrowingSeasonCounty.NewRow, FMGrowingSeasonDataset.FMGrowingSeasonCountyRow)
                        UpdatetableFMGrowingSeasonCountyRow(row, _obj)
                        tableFMGrowingSeasonCounty.AddFMGrowingSeasonCountyRow(row)
                    Else
                        UpdatetableFMGrowingSeasonCountyRow(row, _obj)
                    End If
                Case _obj.isChanged
                    Dim row As FMGrowingSeasonDataset.FMGrowingSeasonCountyRow = tableFMGrowingSeasonCounty.FindByID(_obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableFMGrowingSeasonCountyRow(row, _obj)
                    End If
            End Select
        Next
        ' Runs even when the main list is Nothing, so deletions are still applied.
        DeletetableFMGrowingSeasonCountyRow(FMGrowingSeasonCountyDeletedList, tableFMGrowingSeasonCounty)

    End Sub

    ' ///////////////////////////////////////////////////////////////// 
    ' // _dataset to _entity 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub LoadFMAgencyGrowingSeasonHeader(ByVal rows() As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow, ByVal FMAgencyGrowingSeasonHeaderList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader))


        ' Each header row becomes one object carrying its own detail rows.
        For Each row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow In rows
            Dim entity As New FMAgencyGrowingSeasonHeader


            entity.ID = row.ID
            entity.LA_ID = row.LA_ID
            entity.FMGS_ID = row.FMGS_ID
            entity.EstimatedBooksNr = row.EstimatedBooksNr

            ' A null shipped or assigned count becomes Nothing, keeping "not yet recorded" apart
            ' from zero.
            If row.IsShippedBooksNrNull Then
                entity.ShippedBooksNr = Nothing
            Else
                entity.ShippedBooksNr = row.ShippedBooksNr
            End If

            If row.IsAssignedBooksNrNull Then
                entity.AssignedBooksNr = Nothing
            Else
                entity.AssignedBooksNr = row.AssignedBooksNr
            End If

            entity.InsertStfpID = row.InsertStfpID
            entity.InsertDt = row.InsertDt
            entity.ModifyStfpID = row.ModifyStfpID
            entity.ModifyDt = row.ModifyDt

            ' Details are loaded into the header's own list before the header joins its parent's
            ' list, so every header arrives complete.
            LoadFMAgencyGrowingSeasonDetail(row.GetFMAgencyGrowingSeasonDetailRows(), entity.FMAgencyGrowingSeasonDetailList)
            FMAgencyGrowingSeasonHeaderList.Add(entity)
        Next
    End Sub


    ' ///////////////////////////////////////////////////////////////// 
    ' // _entity to _dataset 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub UpdatetableFMAgencyGrowingSeasonHeaderRow(ByVal row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow, ByVal obj As FMAgencyGrowingSeasonHeader)


        ' FMGS_ID comes from the object and must match the parent season's ID for the row to sit
        ' under it.
        row.ID = obj.ID
        row.LA_ID = obj.LA_ID
        row.FMGS_ID = obj.FMGS_ID
        row.EstimatedBooksNr = obj.EstimatedBooksNr

        ' Nullable book counts are written or cleared as in the season rows.
        If obj.ShippedBooksNr.HasValue Then
            row.ShippedBooksNr = obj.ShippedBooksNr.Value
        Else
            row.SetShippedBooksNrNull()
        End If

        If obj.AssignedBooksNr.HasValue Then
            row.AssignedBooksNr = obj.AssignedBooksNr.Value
        Else
            row.SetAssignedBooksNrNull()
        End If

        row.InsertStfpID = obj.InsertStfpID

        ' New headers get the current UTC insert time; existing ones keep theirs.
        If obj.isNew Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If

        row.ModifyStfpID = obj.ModifyStfpID

        ' New or changed headers get the current UTC time as ModifyDt, the same rule the season
        ' rows use.
        If obj.isChanged Or obj.isNew Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    ''' <summary>
    ''' Deletes the header rows named in the list, each header's detail rows first so none is left
    ''' under a deleted header; a Nothing list deletes nothing.
    ''' </summary>
    Private Sub DeletetableFMAgencyGrowingSeasonHeaderRow(ByVal FMAgencyGrowingSeasonHeaderList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader), ByVal tableFMAgencyGrowingSeasonHeader As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderDataTable)
        For Each obj As FMAgencyGrowingSeasonHeader In If(FMAgencyGrowingSeasonHeaderList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader))
            Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow = tableFMAgencyGrowingSeasonHeader.FindByID(obj.ID)
            If Not row Is Nothing Then
                DeletetableFMAgencyGrowingSeasonDetailRow(row.GetFMAgencyGrowingSeasonDetailRows())
                row.Delete()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Array form used when a season is deleted, carrying each header's detail rows away with it.
    ''' </summary>
    Private Sub DeletetableFMAgencyGrowingSeasonHeaderRow(ByVal rows() As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow)
        For Each row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow In rows
            DeletetableFMAgencyGrowingSeasonDetailRow(row.GetFMAgencyGrowingSeasonDetailRows())
            row.Delete()
        Next
    End Sub
    ''' <summary>
    ''' Writes headers the same way seasons are written: add or update by flag, recurse where a row
    ''' exists, then delete.
    ''' </summary>
    Private Sub LoadFMAgencyGrowingSeasonHeaderList(ByVal FMAgencyGrowingSeasonHeaderList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader), ByVal FMAgencyGrowingSeasonHeaderDeletedList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader), ByVal tableFMAgencyGrowingSeasonHeader As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderDataTable)
        For Each _obj As FMAgencyGrowingSeasonHeader In If(FMAgencyGrowingSeasonHeaderList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonHeader))
            Select Case True
                Case _obj.isNew
                    ' A new header whose ID already has a row updates it instead of adding a
                    ' duplicate.
                    Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow = tableFMAgencyGrowingSeasonHeader.FindByID(_obj.ID)
                    If row Is Nothing Then
                        row = CType(tableFMAgencyGrowingSeasonHeader.NewRow, FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow)
                        UpdatetableFMAgencyGrowingSeasonHeaderRow(row, _obj)
                        tableFMAgencyGrowingSeasonHeader.AddFMAgencyGrowingSeasonHeaderRow(row)
                    Else
                        UpdatetableFMAgencyGrowingSeasonHeaderRow(row, _obj)
                    End If
                Case _obj.isChanged
                    Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonHeaderRow = tableFMAgencyGrowingSeasonHeader.FindByID(_obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableFMAgencyGrowingSeasonHeaderRow(row, _obj)
                    End If
            End Select
            ' Details are written under every header that has a row, so detail edits under an
            ' unchanged header are still written.
            If Not tableFMAgencyGrowingSeasonHeader.FindByID(_obj.ID) Is Nothing Then
                ' The detail table is found through the DataSet that owns the header table, as for
                ' the season's child tables.
                Dim tableFMAgencyGrowingSeasonDetail As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailDataTable = DirectCast(tableFMAgencyGrowingSeasonHeader.DataSet, FMGrowingSeasonDataset).FMAgencyGrowingSeasonDetail
                LoadFMAgencyGrowingSeasonDetailList(_obj.FMAgencyGrowingSeasonDetailList, _obj.FMAgencyGrowingSeasonDetailDeletedList, tableFMAgencyGrowingSeasonDetail)
            End If
        Next
        ' Header deletions run after all headers under this season and their details have been
        ' written.
        DeletetableFMAgencyGrowingSeasonHeaderRow(FMAgencyGrowingSeasonHeaderDeletedList, tableFMAgencyGrowingSeasonHeader)

    End Sub

    ' ///////////////////////////////////////////////////////////////// 
    ' // _dataset to _entity 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub LoadFMAgencyGrowingSeasonDetail(ByVal rows() As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow, ByVal FMAgencyGrowingSeasonDetailList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail))


        ' Each detail row becomes one object; detail rows have no children.
        For Each row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow In rows
            Dim entity As New FMAgencyGrowingSeasonDetail


            entity.ID = row.ID
            entity.FMAGSH_ID = row.FMAGSH_ID
            entity.CouponsDistributedNr = row.CouponsDistributedNr
            entity.DistributionTypeCd = row.DistributionTypeCd

            ' Null starting or ending coupon numbers become Nothing on the object.
            If row.IsStartingCouponNrNull Then
                entity.StartingCouponNr = Nothing
            Else
                entity.StartingCouponNr = row.StartingCouponNr
            End If

            If row.IsEndingCouponNrNull Then
                entity.EndingCouponNr = Nothing
            Else
                entity.EndingCouponNr = row.EndingCouponNr
            End If

            entity.InsertStfpID = row.InsertStfpID
            entity.InsertDt = row.InsertDt
            entity.RecordedDt = row.RecordedDt

            FMAgencyGrowingSeasonDetailList.Add(entity)
        Next
    End Sub


    ' ///////////////////////////////////////////////////////////////// 
    ' // _entity to _dataset 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub UpdatetableFMAgencyGrowingSeasonDetailRow(ByVal row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow, ByVal obj As FMAgencyGrowingSeasonDetail)

        ' FMAGSH_ID comes from the object and must hold the parent header's ID for the relation to
        ' link them.
        row.ID = obj.ID
        row.FMAGSH_ID = obj.FMAGSH_ID
        row.CouponsDistributedNr = obj.CouponsDistributedNr
        row.DistributionTypeCd = obj.DistributionTypeCd

        ' Optional coupon numbers are written or cleared according to HasValue.
        If obj.StartingCouponNr.HasValue Then
            row.StartingCouponNr = obj.StartingCouponNr.Value
        Else
            row.SetStartingCouponNrNull()
        End If

        If obj.EndingCouponNr.HasValue Then
            row.EndingCouponNr = obj.EndingCouponNr.Value
        Else
            row.SetEndingCouponNrNull()
        End If

        row.InsertStfpID = obj.InsertStfpID

        ' Only InsertDt is stamped for new details; detail rows have no modify columns.
        If obj.isNew Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If

        ' RecordedDt is copied as it stands, even for new objects, unlike InsertDt.
        row.RecordedDt = obj.RecordedDt

    End Sub

    ''' <summary>
    ''' Detail rows are leaves, so each one found by ID is deleted directly; a Nothing list deletes
    ''' nothing.
    ''' </summary>
    Private Sub DeletetableFMAgencyGrowingSeasonDetailRow(ByVal FMAgencyGrowingSeasonDetailList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail), ByVal tableFMAgencyGrowingSeasonDetail As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailDataTable)
        For Each obj As FMAgencyGrowingSeasonDetail In If(FMAgencyGrowingSeasonDetailList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail))
            Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow = tableFMAgencyGrowingSeasonDetail.FindByID(obj.ID)
            If Not row Is Nothing Then
                row.Delete()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Array form used when a header is deleted and its detail rows go with it.
    ''' </summary>
    Private Sub DeletetableFMAgencyGrowingSeasonDetailRow(ByVal rows() As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow)
        For Each row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow In rows
            row.Delete()
        Next
    End Sub
    ''' <summary>
    ''' Same add or update pattern with no level below; the deleted list is applied last.
    ''' </summary>
    Private Sub LoadFMAgencyGrowingSeasonDetailList(ByVal FMAgencyGrowingSeasonDetailList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail), ByVal FMAgencyGrowingSeasonDetailDeletedList As Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail), ByVal tableFMAgencyGrowingSeasonDetail As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailDataTable)
        For Each _obj As FMAgencyGrowingSeasonDetail In If(FMAgencyGrowingSeasonDetailList, New TALMEBEX.Services.Base.BusinessObjects.ServiceList(Of FMAgencyGrowingSeasonDetail))
            Select Case True
                Case _obj.isNew
                    ' A new detail whose ID already has a row updates it instead of adding a
                    ' duplicate.
                    Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow = tableFMAgencyGrowingSeasonDetail.FindByID(_obj.ID)
                    If row Is Nothing Then
                        row = CType(tableFMAgencyGrowingSeasonDetail.NewRow, FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow)
                        UpdatetableFMAgencyGrowingSeasonDetailRow(row, _obj)
                        tableFMAgencyGrowingSeasonDetail.AddFMAgencyGrowingSeasonDetailRow(row)
                    Else
                        UpdatetableFMAgencyGrowingSeasonDetailRow(row, _obj)
                    End If
                Case _obj.isChanged
                    Dim row As FMGrowingSeasonDataset.FMAgencyGrowingSeasonDetailRow = tableFMAgencyGrowingSeasonDetail.FindByID(_obj.ID)
                    If Not row Is Nothing Then
                        UpdatetableFMAgencyGrowingSeasonDetailRow(row, _obj)
                    End If
            End Select
        Next
        ' Runs even when the detail list is Nothing, so deletions are still applied.
        DeletetableFMAgencyGrowingSeasonDetailRow(FMAgencyGrowingSeasonDetailDeletedList, tableFMAgencyGrowingSeasonDetail)

    End Sub

    ' ///////////////////////////////////////////////////////////////// 
    ' // _dataset to _entity 
    ' ///////////////////////////////////////////////////////////////// 
    Private Sub LoadCountyReadOnly(ByVal tableCountyReadOnly As FMGrowingSeasonDataset.CountyReadOnlyDataTable)

        ' County lookup rows are copied one to one into CountyReadOnlyList, with no link to any
        ' season.
        For Each row As FMGrowingSeasonDataset.CountyReadOnlyRow In tableCountyReadOnly.Rows
            Dim entity As New CountyReadOnly

            entity.Name = row.Name
            entity.ID = row.ID
            entity.State_ID = row.State_ID

            ' Only County_Loc_Num is treated as nullable; the other columns are read directly.
            If row.IsCounty_Loc_NumNull Then
                entity.County_Loc_Num = Nothing
            Else
                entity.County_Loc_Num = row.County_Loc_Num
            End If

            entity.County_Post_Num = row.County_Post_Num
            entity.Status = row.Status

            ' Added to the list on the shared entity, which LoadDatasetIntoCollection created just
            ' before this call.
            _entity.CountyReadOnlyList.Add(entity)
        Next
    End Sub


End Class
