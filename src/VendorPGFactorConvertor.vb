' Moves vendor peer-group factor records both ways between a typed VendorPGFactors table and a
' VendorPeerGroupDatasetEntity. LoadDatasetIntoCollection builds a fresh entity and adds one
' VendorPGFactors per row, turning null text columns into empty strings and a null PG_ID into
' Guid.Empty. LoadCollectionIntoDataset stores the entity, adds or updates rows for items marked
' new or changed, and then deletes rows for items in the deleted list.
' UpdatetableVendorPGFactorsRow reverses the load mapping, writing empty strings and Guid.Empty
' back as null, so a null column that is read and then saved stays null.
Option Explicit On
Option Strict On

Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

Public Class VendorPGFactorConvertor

#Region " Public Properties "

    Public Overridable Property Entity() As VendorPeerGroupDatasetEntity

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Public Methods "

    Public Overridable Function LoadDatasetIntoCollection(thisDataset As VendorPeerGroupDataset) As VendorPeerGroupDatasetEntity

        Me.Entity = New VendorPeerGroupDatasetEntity
        Dim tableVendorPGFactors As VendorPeerGroupDataset.VendorPGFactorsDataTable
        tableVendorPGFactors = thisDataset.VendorPGFactors
        Me.LoadVendorPGFactors(tableVendorPGFactors)

        Return Entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(thisDataset As VendorPeerGroupDataset, _
                                                     entity As VendorPeerGroupDatasetEntity)

        ' Must be set before the list loader runs, because that loader reads both lists from
        ' Me.Entity rather than from the parameter.
        Me.Entity = entity
        Dim tableVendorPGFactors As VendorPeerGroupDataset.VendorPGFactorsDataTable
        tableVendorPGFactors = thisDataset.VendorPGFactors
        Me.LoadVendorPGFactorsList(tableVendorPGFactors)

    End Sub

#End Region

#Region " Private Methods "

    Private Sub LoadVendorPGFactors(tableVendorPGFactors As VendorPeerGroupDataset.VendorPGFactorsDataTable)

        With tableVendorPGFactors

            Dim rows As System.Data.DataRowCollection = .Rows
            For Each row As VendorPeerGroupDataset.VendorPGFactorsRow In rows

                Dim o As New VendorPGFactors
                ' ID, RecordedDt, Vend_ID, PharmacyIn and _50PercentIn are read with no null test;
                ' a typed row getter throws on DBNull, so those columns must hold values.
                o.ID = row.ID
                o.RecordedDt = row.RecordedDt
                o.Vend_ID = row.Vend_ID
                ' A null text column becomes String.Empty, not Nothing; for example a null
                ' PGStoreTypeCd loads as "" and UpdatetableVendorPGFactorsRow later turns "" back
                ' into SetPGStoreTypeCdNull.
                If row.IsPGStoreTypeCdNull Then
                    o.PGStoreTypeCd = String.Empty
                Else
                    o.PGStoreTypeCd = row.PGStoreTypeCd
                End If
                o.PharmacyIn = row.PharmacyIn
                If row.IsStructureCdNull Then
                    o.StructureCd = String.Empty
                Else
                    o.StructureCd = row.StructureCd
                End If
                If row.IsNumOfRegistersNull Then
                    o.NumOfRegisters = Nothing
                Else
                    o.NumOfRegisters = row.NumOfRegisters
                End If
                If row.IsSqFootageNull Then
                    o.SqFootage = Nothing
                Else
                    o.SqFootage = row.SqFootage
                End If
                o._x0035_0PercentIn = row._50PercentIn
                If row.IsGeographicCdNull Then
                    o.GeographicCd = String.Empty
                Else
                    o.GeographicCd = row.GeographicCd
                End If
                ' A null PG_ID becomes Guid.Empty with HasValue True; the row writer treats
                ' Guid.Empty and no value alike as null.
                If row.IsPG_IDNull Then
                    o.PG_ID = System.Guid.Empty
                Else
                    o.PG_ID = row.PG_ID
                End If

                Me.Entity.VendorPGFactorsList.Add(o)

            Next

        End With

    End Sub

    ''' <summary>
    ''' Copies every field of obj into row, writing null for a Nothing or empty string, a Nullable
    ''' with no value and a PG_ID equal to Guid.Empty; PGStoreTypeCd "A" is stored as is. ID is
    ''' written as well; rows reached through FindByID(obj.ID) already hold that value.
    ''' </summary>
    Private Sub UpdatetableVendorPGFactorsRow(row As VendorPeerGroupDataset.VendorPGFactorsRow, obj As VendorPGFactors)

        row.ID = obj.ID
        row.RecordedDt = obj.RecordedDt
        row.Vend_ID = obj.Vend_ID
        If Not String.IsNullOrEmpty(obj.PGStoreTypeCd) Then
            row.PGStoreTypeCd = obj.PGStoreTypeCd
        Else
            row.SetPGStoreTypeCdNull()
        End If
        row.PharmacyIn = obj.PharmacyIn
        If Not String.IsNullOrEmpty(obj.StructureCd) Then
            row.StructureCd = obj.StructureCd
        Else
            row.SetStructureCdNull()
        End If
        If obj.NumOfRegisters.HasValue Then
            row.NumOfRegisters = obj.NumOfRegisters.Value
        Else
            row.SetNumOfRegistersNull()
        End If
        If obj.SqFootage.HasValue Then
            row.SqFootage = obj.SqFootage.Value
        Else
            row.SetSqFootageNull()
        End If
        row._50PercentIn = obj._x0035_0PercentIn
        If Not String.IsNullOrEmpty(obj.GeographicCd) Then
            row.GeographicCd = obj.GeographicCd
        Else
            row.SetGeographicCdNull()
        End If
        If obj.PG_ID.HasValue Then
            ' Inside the HasValue branch this compares the held Guid with Guid.Empty, so an empty
            ' Guid is saved as null.
            If Not obj.PG_ID.Equals(System.Guid.Empty) Then
                row.PG_ID = obj.PG_ID.Value
            Else
                row.SetPG_IDNull()
            End If
        Else
            row.SetPG_IDNull()
        End If

    End Sub

    ''' <summary>
    ''' Looks up each listed object by ID and deletes its row; objects with no matching row are
    ''' skipped and a Nothing list is treated as empty. DataRow.Delete removes a row that was only
    ''' added and never accepted outright, and otherwise marks it Deleted.
    ''' </summary>
    Private Sub DeletetableVendorPGFactorsRow(VendorPGFactorsList As ServiceList(Of VendorPGFactors), _
                                              tableVendorPGFactors As VendorPeerGroupDataset.VendorPGFactorsDataTable)

        Dim o As VendorPGFactors
        For Each o In If(VendorPGFactorsList, New ServiceList(Of VendorPGFactors))
            Dim r As VendorPeerGroupDataset.VendorPGFactorsRow = tableVendorPGFactors.FindByID(o.ID)
            If r IsNot Nothing Then
                r.Delete()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes each row in the array with no lookup; a Nothing array throws when enumerated.
    ''' </summary>
    Private Sub DeletetableVendorPGFactorsRow(rows() As VendorPeerGroupDataset.VendorPGFactorsRow)

        For Each row As VendorPeerGroupDataset.VendorPGFactorsRow In rows
            row.Delete()
        Next

    End Sub

    Private Sub LoadVendorPGFactorsList(tableVendorPGFactors As VendorPeerGroupDataset.VendorPGFactorsDataTable)

        Dim obj As VendorPGFactors
        ' Select Case True runs only the first matching branch, so an object marked both new and
        ' changed is handled as new, and objects marked neither are skipped. A new object whose ID
        ' already has a row updates that row, since adding a second row with the same key would
        ' break the table's key constraint.
        For Each obj In If(Me.Entity.VendorPGFactorsList, New ServiceList(Of VendorPGFactors))
            Select Case True
                Case obj.isNew
                    Dim row As VendorPeerGroupDataset.VendorPGFactorsRow
                    row = tableVendorPGFactors.FindByID(obj.ID)
                    If row Is Nothing Then
                        ' Filled before AddVendorPGFactorsRow so its columns already hold values
                        ' when the row joins the table and its rules are checked.
                        row = CType(tableVendorPGFactors.NewRow(), VendorPeerGroupDataset.VendorPGFactorsRow)
                        Me.UpdatetableVendorPGFactorsRow(row, obj)
                        tableVendorPGFactors.AddVendorPGFactorsRow(row)
                    Else
                        Me.UpdatetableVendorPGFactorsRow(row, obj)
                    End If
                Case obj.isChanged
                    Dim row As VendorPeerGroupDataset.VendorPGFactorsRow
                    row = tableVendorPGFactors.FindByID(obj.ID)
                    If row IsNot Nothing Then
                        Me.UpdatetableVendorPGFactorsRow(row, obj)
                    End If
            End Select
            tableVendorPGFactors.FindByID(obj.ID)
        Next
        ' Deletions run after adds and updates, so an object present in both lists ends with its
        ' row deleted.
        Me.DeletetableVendorPGFactorsRow(Me.Entity.VendorPGFactorsDeletedList, tableVendorPGFactors)

    End Sub


#End Region

End Class
