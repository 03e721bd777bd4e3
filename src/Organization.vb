' Maps organizations and their clinic links between the typed OrganizationDataset tables and
' serializable business objects, in both directions.
' OrganizationConvertor.LoadDatasetIntoCollection walks each Organization row, builds an
' Organization with ClinicOrganization children taken from the row's related rows, and collects
' them in a new OrganizationDatasetEntity. LoadCollectionIntoDataset goes the other way. It
' inserts or updates each organization's row when isNew or isChanged is set, then does the same
' for that organization's clinic links, and removes the rows named in each deleted list after the
' upserts of its own list. The private helpers reach the entity through the _entity field, so each
' public method assigns it before anything else.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


''' <summary>
''' Serializable organization record with address, contact and audit fields. Its ClinicOrganization
''' children travel with it in two lists: one holds links to keep or save, the other holds links
''' whose rows are to be removed.
''' </summary>
<DataContract()> _
Public Class Organization
    Inherits WICBusinessObject

    Private _ID As Guid
    Private _Name As String
    Private _OrganizationTypeCd As String
    Private _BusinessAreaCode As String
    Private _BusinessPhoneNr As String
    Private _BusinessPhoneExt As String
    Private _FaxAreaCode As String
    Private _FaxPhoneNumber As String
    Private _EmailAddress As String
    ''' <summary>
    ''' Read as String.Empty rather than Nothing when the column is null. Any empty value is written
    ''' back as null, so both states end up as a null column.
    ''' </summary>
    Private _WICUseCd As String
    Private _AttentionNm As String
    Private _StreetAddrLine1 As String
    Private _StreetAddrLine2 As String
    Private _POBox As String
    Private _Suite As String
    Private _City As String
    Private _State As String
    Private _ZipCode As String
    Private _ZipPlus4 As String
    Private _CountyNm As String
    Private _Status As String
    ''' <summary>
    ''' On save, InsertStfpID and InsertDt are copied back unchanged, except that InsertDt becomes
    ''' the current UTC time for a new object. ModifyDt is replaced for new or changed objects.
    ''' </summary>
    Private _InsertStfpID As Guid
    Private _InsertDt As DateTime
    Private _ModifyStfpID As Guid
    Private _ModifyDt As DateTime
    ''' <summary>
    ''' Created with the object so LoadOrganization can append child links directly.
    ''' LoadOrganizationList turns each entry into an inserted or updated ClinicOrganization row.
    ''' </summary>
    Private _ClinicOrganizationList As New ServiceList(Of ClinicOrganization)
    ''' <summary>
    ''' Entries here have their ClinicOrganization rows deleted by ID on save. The read path never
    ''' fills this list.
    ''' </summary>
    Private _ClinicOrganizationDeletedList As New ServiceList(Of ClinicOrganization)

    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(value As Guid)
            _ID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property OrganizationTypeCd() As String
        Get
            Return _OrganizationTypeCd
        End Get
        Set(value As String)
            _OrganizationTypeCd = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property BusinessAreaCode() As String
        Get
            Return _BusinessAreaCode
        End Get
        Set(value As String)
            _BusinessAreaCode = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property BusinessPhoneNr() As String
        Get
            Return _BusinessPhoneNr
        End Get
        Set(value As String)
            _BusinessPhoneNr = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property BusinessPhoneExt() As String
        Get
            Return _BusinessPhoneExt
        End Get
        Set(value As String)
            _BusinessPhoneExt = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property FaxAreaCode() As String
        Get
            Return _FaxAreaCode
        End Get
        Set(value As String)
            _FaxAreaCode = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property FaxPhoneNumber() As String
        Get
            Return _FaxPhoneNumber
        End Get
        Set(value As String)
            _FaxPhoneNumber = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property EmailAddress() As String
        Get
            Return _EmailAddress
        End Get
        Set(value As String)
            _EmailAddress = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property WICUseCd() As String
        Get
            Return _WICUseCd
        End Get
        Set(value As String)
            _WICUseCd = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property AttentionNm() As String
        Get
            Return _AttentionNm
        End Get
        Set(value As String)
            _AttentionNm = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property StreetAddrLine1() As String
        Get
            Return _StreetAddrLine1
        End Get
        Set(value As String)
            _StreetAddrLine1 = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property StreetAddrLine2() As String
        Get
            Return _StreetAddrLine2
        End Get
        Set(value As String)
            _StreetAddrLine2 = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property POBox() As String
        Get
            Return _POBox
        End Get
        Set(value As String)
            _POBox = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Suite() As String
        Get
            Return _Suite
        End Get
        Set(value As String)
            _Suite = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property City() As String
        Get
            Return _City
        End Get
        Set(value As String)
            _City = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property State() As String
        Get
            Return _State
        End Get
        Set(value As String)
            _State = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ZipCode() As String
        Get
            Return _ZipCode
        End Get
        Set(value As String)
            _ZipCode = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ZipPlus4() As String
        Get
            Return _ZipPlus4
        End Get
        Set(value As String)
            _ZipPlus4 = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property CountyNm() As String
        Get
            Return _CountyNm
        End Get
        Set(value As String)
            _CountyNm = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertStfpID() As Guid
        Get
            Return _InsertStfpID
        End Get
        Set(value As Guid)
            _InsertStfpID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property InsertDt() As DateTime
        Get
            Return _InsertDt
        End Get
        Set(value As DateTime)
            _InsertDt = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ModifyStfpID() As Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(value As Guid)
            _ModifyStfpID = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ModifyDt() As DateTime
        Get
            Return _ModifyDt
        End Get
        Set(value As DateTime)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the list swaps the whole child set. A Nothing list is treated as empty when
    ''' saving.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ClinicOrganizationList() As ServiceList(Of ClinicOrganization)
        Get
            Return _ClinicOrganizationList
        End Get
        Set(value As ServiceList(Of ClinicOrganization))
            _ClinicOrganizationList = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property ClinicOrganizationDeletedList() As ServiceList(Of ClinicOrganization)
        Get
            Return _ClinicOrganizationDeletedList
        End Get
        Set(value As ServiceList(Of ClinicOrganization))
            _ClinicOrganizationDeletedList = value
        End Set
    End Property

End Class

''' <summary>
''' Two-way converter between OrganizationDataset and OrganizationDatasetEntity. Each public call
''' rebinds the held entity, which the Entity property then exposes.
''' </summary>
Public Class OrganizationConvertor
    ''' <summary>
    ''' Set by both public methods before any helper runs. LoadOrganization and LoadOrganizationList
    ''' read and fill this field instead of taking the entity as a parameter.
    ''' </summary>
    Private _entity As OrganizationDatasetEntity

    Public Overridable Property Entity() As OrganizationDatasetEntity
        Get
            Return _entity
        End Get
        Set(value As OrganizationDatasetEntity)
            _entity = value
        End Set
    End Property


    ''' <summary>
    ''' Returns a new entity holding one Organization per row of the Organization table, each with
    ''' its clinic links; the deleted lists stay empty. A table with no rows gives an entity whose
    ''' OrganizationList is empty.
    ''' </summary>
    Public Overridable Function LoadDatasetIntoCollection(thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset) As OrganizationDatasetEntity
        _entity = New OrganizationDatasetEntity()

        Dim tableOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationDataTable = thisDataset.Organization
        LoadOrganization(tableOrganization)

        Return _entity
    End Function


    ''' <summary>
    ''' Applies the entity's changes to the given dataset in memory only. Rows are added or
    ''' modified, and Delete marks existing rows as Deleted, while a row still in the Added state is
    ''' removed outright.
    ''' </summary>
    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset, entity As OrganizationDatasetEntity)
        _entity = entity

        Dim tableOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationDataTable = thisDataset.Organization
        LoadOrganizationList(tableOrganization)
    End Sub


    ''' <summary>
    ''' Columns guarded by an Is...Null check are copied as Nothing when null, except WICUseCd,
    ''' which becomes String.Empty. The other columns are read directly and must hold values,
    ''' because a typed row's property throws on a null column.
    ''' </summary>
    Private Sub LoadOrganization(tableOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationDataTable)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow In tableOrganization.Rows
            Dim objOrganization As New Organization()
            objOrganization.ID = row.ID
            objOrganization.Name = row.Name
            objOrganization.OrganizationTypeCd = row.OrganizationTypeCd
            If (row.IsBusinessAreaCodeNull()) Then
                objOrganization.BusinessAreaCode = Nothing
            Else
                objOrganization.BusinessAreaCode = row.BusinessAreaCode
            End If
            If (row.IsBusinessPhoneNrNull()) Then
                objOrganization.BusinessPhoneNr = Nothing
            Else
                objOrganization.BusinessPhoneNr = row.BusinessPhoneNr
            End If
            If (row.IsBusinessPhoneExtNull()) Then
                objOrganization.BusinessPhoneExt = Nothing
            Else
                objOrganization.BusinessPhoneExt = row.BusinessPhoneExt
            End If
            If (row.IsFaxAreaCodeNull()) Then
                objOrganization.FaxAreaCode = Nothing
            Else
                objOrganization.FaxAreaCode = row.FaxAreaCode
            End If
            If (row.IsFaxPhoneNumberNull()) Then
                objOrganization.FaxPhoneNumber = Nothing
            Else
                objOrganization.FaxPhoneNumber = row.FaxPhoneNumber
            End If
            If (row.IsEmailAddressNull()) Then
                objOrganization.EmailAddress = Nothing
            Else
                objOrganization.EmailAddress = row.EmailAddress
            End If
            If (row.IsWICUseCdNull()) Then
                objOrganization.WICUseCd = String.Empty
            Else
                objOrganization.WICUseCd = row.WICUseCd
            End If
            If (row.IsAttentionNmNull()) Then
                objOrganization.AttentionNm = Nothing
            Else
                objOrganization.AttentionNm = row.AttentionNm
            End If
            If (row.IsStreetAddrLine1Null()) Then
                objOrganization.StreetAddrLine1 = Nothing
            Else
                objOrganization.StreetAddrLine1 = row.StreetAddrLine1
            End If
            If (row.IsStreetAddrLine2Null()) Then
                objOrganization.StreetAddrLine2 = Nothing
            Else
                objOrganization.StreetAddrLine2 = row.StreetAddrLine2
            End If
            If (row.IsPOBoxNull()) Then
                objOrganization.POBox = Nothing
            Else
                objOrganization.POBox = row.POBox
            End If
            If (row.IsSuiteNull()) Then
                objOrganization.Suite = Nothing
            Else
                objOrganization.Suite = row.Suite
            End If
            objOrganization.City = row.City
            objOrganization.State = row.State
            objOrganization.ZipCode = row.ZipCode
            If (row.IsZipPlus4Null()) Then
                objOrganization.ZipPlus4 = Nothing
            Else
                objOrganization.ZipPlus4 = row.ZipPlus4
            End If
            objOrganization.CountyNm = row.CountyNm
            objOrganization.Status = row.Status
            objOrganization.InsertStfpID = row.InsertStfpID
            objOrganization.InsertDt = row.InsertDt
            objOrganization.ModifyStfpID = row.ModifyStfpID
            objOrganization.ModifyDt = row.ModifyDt

            ' Children come from the relation between the two tables, so only ClinicOrganization
            ' rows linked to this organization row are attached to it.
            LoadClinicOrganization(row.GetClinicOrganizationRows, objOrganization.ClinicOrganizationList)

            _entity.OrganizationList.Add(objOrganization)
        Next
    End Sub


    ''' <summary>
    ''' Copies every field of obj into row. Nullable string columns are set to null when the value
    ''' is Nothing or empty; for example, a BusinessPhoneExt of "" is stored as null and reads back
    ''' as Nothing. City, State, ZipCode, CountyNm and Status are assigned directly.
    ''' </summary>
    Private Sub UpdatetableOrganizationRow(row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow, obj As Organization)
        row.ID = obj.ID
        row.Name = obj.Name
        row.OrganizationTypeCd = obj.OrganizationTypeCd
        If (Not String.IsNullOrEmpty(obj.BusinessAreaCode)) Then
            row.BusinessAreaCode = obj.BusinessAreaCode
        Else
            row.SetBusinessAreaCodeNull()
        End If
        If (Not String.IsNullOrEmpty(obj.BusinessPhoneNr)) Then
            row.BusinessPhoneNr = obj.BusinessPhoneNr
        Else
            row.SetBusinessPhoneNrNull()
        End If
        If (Not String.IsNullOrEmpty(obj.BusinessPhoneExt)) Then
            row.BusinessPhoneExt = obj.BusinessPhoneExt
        Else
            row.SetBusinessPhoneExtNull()
        End If
        If (Not String.IsNullOrEmpty(obj.FaxAreaCode)) Then
            row.FaxAreaCode = obj.FaxAreaCode
        Else
            row.SetFaxAreaCodeNull()
        End If
        If (Not String.IsNullOrEmpty(obj.FaxPhoneNumber)) Then
            row.FaxPhoneNumber = obj.FaxPhoneNumber
        Else
            row.SetFaxPhoneNumberNull()
        End If
        If (Not String.IsNullOrEmpty(obj.EmailAddress)) Then
            row.EmailAddress = obj.EmailAddress
        Else
            row.SetEmailAddressNull()
        End If
        ' Pairs with the String.Empty default on read, so an organization without a WICUseCd is
        ' stored as a null column.
        If (Not String.IsNullOrEmpty(obj.WICUseCd)) Then
            row.WICUseCd = obj.WICUseCd
        Else
            row.SetWICUseCdNull()
        End If
        If (Not String.IsNullOrEmpty(obj.AttentionNm)) Then
            row.AttentionNm = obj.AttentionNm
        Else
            row.SetAttentionNmNull()
        End If
        If (Not String.IsNullOrEmpty(obj.StreetAddrLine1)) Then
            row.StreetAddrLine1 = obj.StreetAddrLine1
        Else
            row.SetStreetAddrLine1Null()
        End If
        If (Not String.IsNullOrEmpty(obj.StreetAddrLine2)) Then
            row.StreetAddrLine2 = obj.StreetAddrLine2
        Else
            row.SetStreetAddrLine2Null()
        End If
        If (Not String.IsNullOrEmpty(obj.POBox)) Then
            row.POBox = obj.POBox
        Else
            row.SetPOBoxNull()
        End If
        If (Not String.IsNullOrEmpty(obj.Suite)) Then
            row.Suite = obj.Suite
        Else
            row.SetSuiteNull()
        End If
        row.City = obj.City
        row.State = obj.State
        row.ZipCode = obj.ZipCode
        If (Not String.IsNullOrEmpty(obj.ZipPlus4)) Then
            row.ZipPlus4 = obj.ZipPlus4
        Else
            row.SetZipPlus4Null()
        End If
        row.CountyNm = obj.CountyNm
        row.Status = obj.Status
        row.InsertStfpID = obj.InsertStfpID
        ' A new object gets the current UTC time as its insert stamp, whatever InsertDt it
        ' carried. Existing objects keep their stored value.
        If (obj.isNew) Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
        row.ModifyStfpID = obj.ModifyStfpID
        ' Example: an edited existing organization keeps InsertDt from the object but gets
        ' ModifyDt set to now, while an untouched one keeps both stored values.
        If (obj.isChanged = True) Or (obj.isNew = True) Then
            row.ModifyDt = Date.UtcNow
        Else
            row.ModifyDt = obj.ModifyDt
        End If

    End Sub

    ''' <summary>
    ''' Deletes the row of each listed organization that exists in the table, matched by ID. IDs
    ''' with no row are skipped, and a Nothing list is treated as empty.
    ''' </summary>
    Private Sub DeletetableOrganizationRow(OrganizationList As ServiceList(Of Organization), tableOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationDataTable)
        For Each objOrganization As Organization In If(OrganizationList, New ServiceList(Of Organization))
            Dim rowOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow = tableOrganization.FindByID(objOrganization.ID)
            If Not (rowOrganization Is Nothing) Then
                ' Child ClinicOrganization rows are deleted before the parent, so none is left
                ' pointing at a removed organization row.
                DeletetableClinicOrganizationRow(rowOrganization.GetClinicOrganizationRows())
                rowOrganization.Delete()
            End If
        Next
    End Sub
    Private Sub DeletetableOrganizationRow(rows() As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow In rows
            DeletetableClinicOrganizationRow(row.GetClinicOrganizationRows())
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Upserts each organization of _entity.OrganizationList, then its clinic links, and finally
    ''' applies OrganizationDeletedList. An object with neither flag set leaves its row untouched,
    ''' but its children are still processed if the row exists.
    ''' </summary>
    Private Sub LoadOrganizationList(tableOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationDataTable)
        For Each objOrganization As Organization In If(_entity.OrganizationList, New ServiceList(Of Organization))

            ' Select Case True takes the first matching flag, so an object with both isNew and
            ' isChanged set goes through the new branch only.
            Select Case True
                Case objOrganization.isNew
                    Dim rowOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow = tableOrganization.FindByID(objOrganization.ID)
                    ' A new object whose ID already has a row is updated in place rather than
                    ' added, which avoids a second row with the same ID key. Otherwise the row is
                    ' filled before AddOrganizationRow, so it enters the table complete.
                    If rowOrganization Is Nothing Then
                        rowOrganization = CType(tableOrganization.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow)
                        UpdatetableOrganizationRow(rowOrganization, objOrganization)
                        tableOrganization.AddOrganizationRow(rowOrganization)
                    Else
                        UpdatetableOrganizationRow(rowOrganization, objOrganization)
                    End If

                Case objOrganization.isChanged
                    Dim rowOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.OrganizationRow = tableOrganization.FindByID(objOrganization.ID)
                    ' A changed object with no matching row is skipped, not added.
                    If rowOrganization IsNot Nothing Then
                        UpdatetableOrganizationRow(rowOrganization, objOrganization)
                    End If

            End Select

            ' Children are saved only when the parent row is now in the table. For example, a
            ' changed organization missing from the dataset has its clinic links ignored too.
            If tableOrganization.FindByID(objOrganization.ID) IsNot Nothing Then
                ' The child table is reached through the parent table's DataSet, cast to
                ' OrganizationDataset.
                Dim tableClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationDataTable = CType(tableOrganization.DataSet, TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset).ClinicOrganization
                LoadClinicOrganizationList(objOrganization.ClinicOrganizationList, objOrganization.ClinicOrganizationDeletedList, tableClinicOrganization)
            End If
        Next

        ' Runs after the loop, so an organization present in both lists is first upserted and then
        ' deleted.
        DeletetableOrganizationRow(_entity.OrganizationDeletedList, tableOrganization)
    End Sub

    ''' <summary>
    ''' Appends one ClinicOrganization per given row to the supplied list. An empty array leaves the
    ''' list unchanged.
    ''' </summary>
    Private Sub LoadClinicOrganization(rows() As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow, ClinicOrganizationList As ServiceList(Of ClinicOrganization))
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow In rows
            Dim objClinicOrganization As New ClinicOrganization()
            objClinicOrganization.ID = row.ID
            objClinicOrganization.Cln_ID = row.Cln_ID
            objClinicOrganization.Org_ID = row.Org_ID
            objClinicOrganization.InsertStfpID = row.InsertStfpID
            objClinicOrganization.InsertDt = row.InsertDt

            ClinicOrganizationList.Add(objClinicOrganization)
        Next
    End Sub


    ''' <summary>
    ''' Copies all link fields. As with organizations, a new link's InsertDt becomes the current UTC
    ''' time and an existing link keeps its own.
    ''' </summary>
    Private Sub UpdatetableClinicOrganizationRow(row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow, obj As ClinicOrganization)
        row.ID = obj.ID
        row.Cln_ID = obj.Cln_ID
        row.Org_ID = obj.Org_ID
        row.InsertStfpID = obj.InsertStfpID
        If (obj.isNew) Then
            row.InsertDt = Date.UtcNow
        Else
            row.InsertDt = obj.InsertDt
        End If
    End Sub

    ''' <summary>
    ''' Deletes the ClinicOrganization row of each listed link found by ID. Missing rows and a
    ''' Nothing list are ignored.
    ''' </summary>
    Private Sub DeletetableClinicOrganizationRow(ClinicOrganizationList As ServiceList(Of ClinicOrganization), tableClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationDataTable)
        For Each objClinicOrganization As ClinicOrganization In If(ClinicOrganizationList, New ServiceList(Of ClinicOrganization))
            Dim rowClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow = tableClinicOrganization.FindByID(objClinicOrganization.ID)
            If Not (rowClinicOrganization Is Nothing) Then
                rowClinicOrganization.Delete()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes every given row; this clears an organization's links before its own row is deleted.
    ''' </summary>
    Private Sub DeletetableClinicOrganizationRow(rows() As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow)
        For Each row As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow In rows
            row.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Applies the same upsert pattern as LoadOrganizationList to one organization's links. New
    ''' links are added, or updated when their ID already has a row; changed links update an
    ''' existing row only; the deleted list is applied last.
    ''' </summary>
    Private Sub LoadClinicOrganizationList(ClinicOrganizationList As ServiceList(Of ClinicOrganization), ClinicOrganizationDeletedList As ServiceList(Of ClinicOrganization), tableClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationDataTable)
        For Each objClinicOrganization As ClinicOrganization In If(ClinicOrganizationList, New ServiceList(Of ClinicOrganization))

            Select Case True
                Case objClinicOrganization.isNew
                    Dim rowClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow = tableClinicOrganization.FindByID(objClinicOrganization.ID)
                    If rowClinicOrganization Is Nothing Then
                        rowClinicOrganization = CType(tableClinicOrganization.NewRow, TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow)
                        UpdatetableClinicOrganizationRow(rowClinicOrganization, objClinicOrganization)
                        tableClinicOrganization.AddClinicOrganizationRow(rowClinicOrganization)
                    Else
                        UpdatetableClinicOrganizationRow(rowClinicOrganization, objClinicOrganization)
                    End If

                Case objClinicOrganization.isChanged
                    Dim rowClinicOrganization As TALMEBEX.Services.SystemAdministration.Datasets.OrganizationDataset.ClinicOrganizationRow = tableClinicOrganization.FindByID(objClinicOrganization.ID)
                    If rowClinicOrganization IsNot Nothing Then
                        UpdatetableClinicOrganizationRow(rowClinicOrganization, objClinicOrganization)
                    End If

            End Select

            tableClinicOrganization.FindByID(objClinicOrganization.ID)

        Next
        DeletetableClinicOrganizationRow(ClinicOrganizationDeletedList, tableClinicOrganization)
    End Sub

End Class
