''' <summary>
''' Turns a FarmerMarketCountDataset into a FarmerMarketCountDatasetEntity.
''' LoadDatasetIntoCollection starts a fresh entity, copies each FarmersMarketCount row into a
''' FarmersMarketCount business object and returns that entity, which also stays reachable through
''' the Entity property. The row copy runs in the private LoadFarmersMarketCount, which appends to
''' the entity held in _entity, so that field must be set first. LoadCollectionIntoDataset only
''' records the entity it is given as the current one.
''' </summary>
Public Class FarmerMarketConvertor

    Private _entity As FarmerMarketCountDatasetEntity
    Public Overridable Property Entity() As FarmerMarketCountDatasetEntity
        Get
            Return _entity
        End Get
        Set(ByVal value As FarmerMarketCountDatasetEntity)
            _entity = value
        End Set
    End Property

#Region "Load Dataset into Collection"

    Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.FarmerMarketCountDataset) As FarmerMarketCountDatasetEntity

        ' Each call replaces the previous entity, so an entity returned earlier is not appended to
        ' by a later load.
        _entity = New FarmerMarketCountDatasetEntity()

        Dim tableFarmersMarketCount As TALMEBEX.Services.SystemAdministration.Datasets.FarmerMarketCountDataset.FarmersMarketCountDataTable = thisDataset.FarmersMarketCount
        LoadFarmersMarketCount(tableFarmersMarketCount)
        Return _entity

    End Function

    Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As TALMEBEX.Services.SystemAdministration.Datasets.FarmerMarketCountDataset, ByVal entity As FarmerMarketCountDatasetEntity)

        _entity = entity

    End Sub


    Private Sub LoadFarmersMarketCount(ByVal tableFarmersMarketCount As TALMEBEX.Services.SystemAdministration.Datasets.FarmerMarketCountDataset.FarmersMarketCountDataTable)

        ' Rows are appended in table order, so the list follows the table's row order; an empty
        ' table yields an entity with an empty list.
        For Each rowFarmersMarketCount As TALMEBEX.Services.SystemAdministration.Datasets.FarmerMarketCountDataset.FarmersMarketCountRow In tableFarmersMarketCount.Rows
            Dim businessObjectFarmersMarketCount As New FarmersMarketCount()

            ' Typed-row getters throw when the column holds a database null, so each nullable
            ' column is tested with its Is...Null method before being read; a null
            ' ParticipantTypeCd becomes String.Empty rather than Nothing.
            If rowFarmersMarketCount.IsParticipantTypeCdNull() Then
                businessObjectFarmersMarketCount.ParticipantTypeCd = String.Empty
            Else
                businessObjectFarmersMarketCount.ParticipantTypeCd = rowFarmersMarketCount.ParticipantTypeCd
            End If

            ' These columns are read without a null test, so they must hold values in every row.
            businessObjectFarmersMarketCount.CountyName = rowFarmersMarketCount.CountyName
            businessObjectFarmersMarketCount.AgencyName = rowFarmersMarketCount.AgencyName
            businessObjectFarmersMarketCount.FFLocalAgencyID = rowFarmersMarketCount.FFLocalAgencyID
            businessObjectFarmersMarketCount.FFClinicID = rowFarmersMarketCount.FFClinicID

            If rowFarmersMarketCount.IsClinic_IDNull() Then
                businessObjectFarmersMarketCount.Clinic_ID = Nothing
            Else
                businessObjectFarmersMarketCount.Clinic_ID = rowFarmersMarketCount.Clinic_ID
            End If

            ' A null County_Loc_Num or PartCount becomes a Nullable with no value, which callers
            ' see as distinct from 0.
            If rowFarmersMarketCount.IsCounty_Loc_NumNull() Then
                businessObjectFarmersMarketCount.County_Loc_Num = Nothing
            Else
                businessObjectFarmersMarketCount.County_Loc_Num = New Nullable(Of Integer)(rowFarmersMarketCount.County_Loc_Num)
            End If

            businessObjectFarmersMarketCount.Cln_ID = rowFarmersMarketCount.Cln_ID
            businessObjectFarmersMarketCount.LA_ID = rowFarmersMarketCount.LA_ID

            If rowFarmersMarketCount.IsPartCountNull() Then
                businessObjectFarmersMarketCount.PartCount = Nothing
            Else
                businessObjectFarmersMarketCount.PartCount = New Nullable(Of Integer)(rowFarmersMarketCount.PartCount)
            End If

            _entity.FarmersMarketCountList.Add(businessObjectFarmersMarketCount)
        Next

    End Sub

#End Region

End Class
