' Defines WCF data-contract business objects and the converters that copy them between typed
' ADO.NET dataset tables and service entities. Each converter works in two directions:
' LoadDatasetIntoCollection reads every row of one table into a fresh entity's list, and
' LoadCollectionIntoDataset writes an entity back by adding or updating rows for objects flagged
' new or changed, then deleting rows named in the entity's deleted list. Both directions keep the
' entity in the converter's _entity field, which the private helpers read, so each public call
' sets that field before any helper runs. Database nulls become Nothing or String.Empty on load,
' and empty or Nothing values become database nulls on save. The peer counselor detail and
' read-only card text classes are plain property carriers that no code in this file converts.
Imports System
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets



''' <summary>
''' Serializable carrier for one detail record tied to a parent through BFPeerCounselor_ID, with
''' audit stamps and two dates each held in three forms. Every property is a plain field accessor,
''' so nothing here keeps the related fields consistent with one another; whoever fills the object
''' must set them together.
''' </summary>
<DataContract()> Public Class BFPeerCounselorDetail
   	Inherits WICBusinessObject
	
#Region " Class Member Declarations "
       ''' <summary>
       ''' Guid fields default to Guid.Empty, so an object built but never filled carries empty IDs
       ''' rather than Nothing.
       ''' </summary>
       Private _ID, _BFPeerCounselor_ID, _InsertStfpID, _ModifyStfpID As Guid
       Private _InsertDt, _ModifyDt As DateTime
       ''' <summary>
       ''' The effective date is held as an offset value, a separate as-saved offset value and a
       ''' plain date; setting one of them leaves the other two unchanged.
       ''' </summary>
       Private _EffectiveDt As Nullable(Of DateTimeOffset)
       Private _EffectiveDtAsSaved As Nullable(Of DateTimeOffset)
       Private _EffectiveDtDate As Nullable(Of DateTime)
       ''' <summary>
       ''' The deactivation date repeats the same three-field pattern as the effective date, and is
       ''' equally unsynchronized.
       ''' </summary>
       Private _DeactivationDt As Nullable(Of DateTimeOffset)
       Private _DeactivationDtAsSaved As Nullable(Of DateTimeOffset)
       Private _DeactivationDtDate As Nullable(Of DateTime)

       #End Region


       <DataMember()> _
       Public Overridable Property ID() As Guid
           Get
               Return _ID
           End Get
           Set(ByVal vData As Guid)
               _ID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property BFPeerCounselor_ID() As Guid
           Get
               Return _BFPeerCounselor_ID
           End Get
           Set(ByVal vData As Guid)
               _BFPeerCounselor_ID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertStfpID() As Guid
           Get
               Return _InsertStfpID
           End Get
           Set(ByVal vData As Guid)
               _InsertStfpID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertDt() As DateTime
           Get
               Return _InsertDt
           End Get
           Set(ByVal vData As DateTime)
               _InsertDt = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property ModifyStfpID() As Guid
           Get
               Return _ModifyStfpID
           End Get
           Set(ByVal vData As Guid)
               _ModifyStfpID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property ModifyDt() As DateTime
           Get
               Return _ModifyDt
           End Get
           Set(ByVal vData As DateTime)
               _ModifyDt = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property EffectiveDt() As Nullable(Of DateTimeOffset)
           Get
               Return _EffectiveDt
           End Get
           Set(ByVal vData As Nullable(Of DateTimeOffset))
               _EffectiveDt = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property EffectiveDtAsSaved() As Nullable(Of DateTimeOffset)
           Get
               Return _EffectiveDtAsSaved
           End Get
           Set(ByVal vData As Nullable(Of DateTimeOffset))
               _EffectiveDtAsSaved = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property EffectiveDtDate() As Nullable(Of DateTime)
           Get
               Return _EffectiveDtDate
           End Get
           Set(ByVal vData As Nullable(Of DateTime))
               _EffectiveDtDate = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property DeactivationDt() As Nullable(Of DateTimeOffset)
           Get
               Return _DeactivationDt
           End Get
           Set(ByVal vData As Nullable(Of DateTimeOffset))
               _DeactivationDt = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property DeactivationDtAsSaved() As Nullable(Of DateTimeOffset)
           Get
               Return _DeactivationDtAsSaved
           End Get
           Set(ByVal vData As Nullable(Of DateTimeOffset))
               _DeactivationDtAsSaved = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property DeactivationDtDate() As Nullable(Of DateTime)
           Get
               Return _DeactivationDtDate
           End Get
           Set(ByVal vData As Nullable(Of DateTime))
               _DeactivationDtDate = vData
           End Set
       End Property

   End Class

   ''' <summary>
   ''' Serializable row of blood risk levels keyed by three codes, with one decimal level per
   ''' pregnancy or postpartum band and optional infant levels. The decimal levels cannot be
   ''' Nothing, so a missing value shows up as 0, while the three infant levels are nullable and can
   ''' be absent.
   ''' </summary>
   <DataContract()> Public Class BloodRiskValue
       Inherits WICBusinessObject

#Region " Class Member Declarations "
       Private _ID As Guid
       ''' <summary>
       ''' BloodCd and AltitudeCd are copied straight from the row on load, so the table must supply
       ''' them; SmokingCd alone has null handling in the converter.
       ''' </summary>
       Private _BloodCd As String
       Private _AltitudeCd As String
       Private _SmokingCd As String
       ''' <summary>
       ''' These six levels are non-nullable decimals, so the converter copies them directly and a
       ''' row must hold a value in each.
       ''' </summary>
       Private _FirstTrimesterLevelNr As Decimal
       Private _SecondTrimesterLevelNr As Decimal
       Private _ThirdTrimesterLevelNr As Decimal
       Private _PPUnder15LevelNr As Decimal
       Private _PPUnder18LevelNr As Decimal
       Private _PPOver18LevelNr As Decimal
       ''' <summary>
       ''' Nullable so that an absent database value survives the round trip as Nothing instead of
       ''' turning into 0.
       ''' </summary>
       Private _InfantUnder1YearNr As Nullable(Of Decimal)
       Private _InfantUnder2YearNr As Nullable(Of Decimal)
       Private _InfantUnder5YearNr As Nullable(Of Decimal)
       ''' <summary>
       ''' Only insert audit fields exist on this class, so the converter stamps InsertDt but has no
       ''' modify stamp to maintain.
       ''' </summary>
       Private _InsertStfpID As Guid
       Private _InsertDt As DateTime

#End Region
       <DataMember()> _
       Public Overridable Property ID() As Guid
           Get
               Return _ID
           End Get
           Set(ByVal value As Guid)
               _ID = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property BloodCd() As String
           Get
               Return _BloodCd
           End Get
           Set(ByVal value As String)
               _BloodCd = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property AltitudeCd() As String
           Get
               Return _AltitudeCd
           End Get
           Set(ByVal value As String)
               _AltitudeCd = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property SmokingCd() As String
           Get
               Return _SmokingCd
           End Get
           Set(ByVal value As String)
               _SmokingCd = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property FirstTrimesterLevelNr() As Decimal
           Get
               Return _FirstTrimesterLevelNr
           End Get
           Set(ByVal value As Decimal)
               _FirstTrimesterLevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property SecondTrimesterLevelNr() As Decimal
           Get
               Return _SecondTrimesterLevelNr
           End Get
           Set(ByVal value As Decimal)
               _SecondTrimesterLevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property ThirdTrimesterLevelNr() As Decimal
           Get
               Return _ThirdTrimesterLevelNr
           End Get
           Set(ByVal value As Decimal)
               _ThirdTrimesterLevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property PPUnder15LevelNr() As Decimal
           Get
               Return _PPUnder15LevelNr
           End Get
           Set(ByVal value As Decimal)
               _PPUnder15LevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property PPUnder18LevelNr() As Decimal
           Get
               Return _PPUnder18LevelNr
           End Get
           Set(ByVal value As Decimal)
               _PPUnder18LevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property PPOver18LevelNr() As Decimal
           Get
               Return _PPOver18LevelNr
           End Get
           Set(ByVal value As Decimal)
               _PPOver18LevelNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InfantUnder1YearNr() As Nullable(Of Decimal)
           Get
               Return _InfantUnder1YearNr
           End Get
           Set(ByVal value As Nullable(Of Decimal))
               _InfantUnder1YearNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InfantUnder2YearNr() As Nullable(Of Decimal)
           Get
               Return _InfantUnder2YearNr
           End Get
           Set(ByVal value As Nullable(Of Decimal))
               _InfantUnder2YearNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InfantUnder5YearNr() As Nullable(Of Decimal)
           Get
               Return _InfantUnder5YearNr
           End Get
           Set(ByVal value As Nullable(Of Decimal))
               _InfantUnder5YearNr = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertStfpID() As Guid
           Get
               Return _InsertStfpID
           End Get
           Set(ByVal value As Guid)
               _InsertStfpID = value
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertDt() As DateTime
           Get
               Return _InsertDt
           End Get
           Set(ByVal value As DateTime)
               _InsertDt = value
           End Set
       End Property
   End Class

   ''' <summary>
   ''' Moves blood risk values between the BloodRiskValue table of a BloodWorkRiskValueDataSet and a
   ''' BloodWorkRiskValueDataSetEntity. The current entity lives in _entity, so an instance handles
   ''' one conversion at a time and the Entity property shows whichever entity the last public call
   ''' used.
   ''' </summary>
   Public Class BloodRiskValueConvertor

       ''' <summary>
       ''' Shared state for the private helpers; LoadDatasetIntoCollection replaces it with a new
       ''' entity, and LoadCollectionIntoDataset replaces it with the caller's entity.
       ''' </summary>
       Private _entity As BloodWorkRiskValueDataSetEntity

#Region " Public Properties "

       Public Overridable Property Entity() As BloodWorkRiskValueDataSetEntity
           Get
               Return _entity
           End Get
           Set(ByVal vData As BloodWorkRiskValueDataSetEntity)
               _entity = vData
           End Set
       End Property

#End Region

#Region " Public Methods "

       ''' <summary>
       ''' Builds a new entity from every row in the table, whatever its row state, and returns the
       ''' same object that Entity now exposes.
       ''' </summary>
       Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As BloodWorkRiskValueDataSet) As BloodWorkRiskValueDataSetEntity
           ' A fresh entity is created on each call, so rows from an earlier load are never mixed
           ' into the result.
           _entity = New BloodWorkRiskValueDataSetEntity()
           Dim tableBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueDataTable = thisDataset.BloodRiskValue
           LoadBloodRiskValue(tableBloodRiskValue)
           Return _entity
       End Function

       ''' <summary>
       ''' Writes the caller's entity into the given dataset's table without clearing it first; rows
       ''' not named in the entity's lists stay as they are.
       ''' </summary>
       Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As BloodWorkRiskValueDataSet, ByVal entity As BloodWorkRiskValueDataSetEntity)
           ' Stored before the helper runs because LoadBloodRiskValueList reads the lists from
           ' _entity rather than from a parameter.
           _entity = entity
           Dim tableBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueDataTable = thisDataset.BloodRiskValue
           LoadBloodRiskValueList(tableBloodRiskValue)
       End Sub

#End Region

#Region " Private Functions "

       ''' <summary>
       ''' Appends one BloodRiskValue per table row to _entity.BloodRiskValueList, in table order.
       ''' The deleted list is left empty, and the new objects keep whatever isNew and isChanged
       ''' state WICBusinessObject gives a freshly constructed instance.
       ''' </summary>
       Private Sub LoadBloodRiskValue(ByVal tableBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueDataTable)

           For Each rowBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueRow In tableBloodRiskValue.Rows
               Dim objBloodRiskValue As New BloodRiskValue

               objBloodRiskValue.ID = rowBloodRiskValue.ID
               objBloodRiskValue.BloodCd = rowBloodRiskValue.BloodCd
               objBloodRiskValue.AltitudeCd = rowBloodRiskValue.AltitudeCd

               ' A null smoking code becomes String.Empty rather than Nothing, so callers can
               ' compare it without a null check; on save an empty string turns back into a null,
               ' so the round trip DBNull to "" to DBNull is lossless.
               If rowBloodRiskValue.IsSmokingCdNull Then
                   objBloodRiskValue.SmokingCd = String.Empty
               Else
                   objBloodRiskValue.SmokingCd = rowBloodRiskValue.SmokingCd
               End If

               objBloodRiskValue.FirstTrimesterLevelNr = rowBloodRiskValue.FirstTrimesterLevelNr
               objBloodRiskValue.SecondTrimesterLevelNr = rowBloodRiskValue.SecondTrimesterLevelNr
               objBloodRiskValue.ThirdTrimesterLevelNr = rowBloodRiskValue.ThirdTrimesterLevelNr
               objBloodRiskValue.PPUnder15LevelNr = rowBloodRiskValue.PPUnder15LevelNr
               objBloodRiskValue.PPUnder18LevelNr = rowBloodRiskValue.PPUnder18LevelNr
               objBloodRiskValue.PPOver18LevelNr = rowBloodRiskValue.PPOver18LevelNr

               ' Each nullable infant level is tested before reading, because reading a typed
               ' column that holds DBNull throws; Nothing keeps the "no value" meaning instead of
               ' turning it into 0.
               If rowBloodRiskValue.IsInfantUnder1YearNrNull Then
                   objBloodRiskValue.InfantUnder1YearNr = Nothing
               Else
                   objBloodRiskValue.InfantUnder1YearNr = rowBloodRiskValue.InfantUnder1YearNr
               End If
               If rowBloodRiskValue.IsInfantUnder2YearNrNull Then
                   objBloodRiskValue.InfantUnder2YearNr = Nothing
               Else
                   objBloodRiskValue.InfantUnder2YearNr = rowBloodRiskValue.InfantUnder2YearNr
               End If
               If rowBloodRiskValue.IsInfantUnder5YearNrNull Then
                   objBloodRiskValue.InfantUnder5YearNr = Nothing
               Else
                   objBloodRiskValue.InfantUnder5YearNr = rowBloodRiskValue.InfantUnder5YearNr
               End If

               objBloodRiskValue.InsertStfpID = rowBloodRiskValue.InsertStfpID
               objBloodRiskValue.InsertDt = rowBloodRiskValue.InsertDt

               ' _entity must already be set, because the list is reached through it;
               ' LoadDatasetIntoCollection guarantees this.
               _entity.BloodRiskValueList.Add(objBloodRiskValue)

           Next

       End Sub

       ''' <summary>
       ''' Copies every field of obj onto row, turning empty strings and Nothing into database
       ''' nulls. For an existing row the ID written is the same one used to find it, so the key
       ''' does not change.
       ''' </summary>
       Private Sub UpdatetableBloodRiskValueRow(ByVal row As BloodWorkRiskValueDataSet.BloodRiskValueRow, ByVal obj As BloodRiskValue)
           row.ID = obj.ID
           row.BloodCd = obj.BloodCd
           row.AltitudeCd = obj.AltitudeCd

           ' IsNullOrEmpty treats "" and Nothing alike, so a smoking code of "" set by a client is
           ' stored as a null, the same as one never set.
           If Not String.IsNullOrEmpty(obj.SmokingCd) Then
               row.SmokingCd = obj.SmokingCd
           Else
               row.SetSmokingCdNull()
           End If

           row.FirstTrimesterLevelNr = obj.FirstTrimesterLevelNr
           row.SecondTrimesterLevelNr = obj.SecondTrimesterLevelNr
           row.ThirdTrimesterLevelNr = obj.ThirdTrimesterLevelNr
           row.PPUnder15LevelNr = obj.PPUnder15LevelNr
           row.PPUnder18LevelNr = obj.PPUnder18LevelNr
           row.PPOver18LevelNr = obj.PPOver18LevelNr

           ' HasValue check through IsNot Nothing: a value is written through .Value, otherwise
           ' the column is set to DBNull, so an unset level never becomes 0.
           If obj.InfantUnder1YearNr IsNot Nothing Then
               row.InfantUnder1YearNr = obj.InfantUnder1YearNr.Value
           Else
               row.SetInfantUnder1YearNrNull()
           End If
           If obj.InfantUnder2YearNr IsNot Nothing Then
               row.InfantUnder2YearNr = obj.InfantUnder2YearNr.Value
           Else
               row.SetInfantUnder2YearNrNull()
           End If
           If obj.InfantUnder5YearNr IsNot Nothing Then
               row.InfantUnder5YearNr = obj.InfantUnder5YearNr.Value
           Else
               row.SetInfantUnder5YearNrNull()
           End If

           ' InsertStfpID is copied as given in both cases, so the caller must fill it for new
           ' objects.
           row.InsertStfpID = obj.InsertStfpID
           ' New objects get the current UTC time as their insert stamp, whatever the client sent;
           ' existing objects keep the stamp they were loaded with, so an update never moves the
           ' insert time.
           If obj.isNew Then
               row.InsertDt = DateTime.UtcNow
           Else
               row.InsertDt = obj.InsertDt
           End If

       End Sub

       ''' <summary>
       ''' Deletes the table row for each object in the list, matched by ID. IDs with no row in the
       ''' table are skipped without error, so a delete repeated for an already removed row does
       ''' nothing.
       ''' </summary>
       Private Sub DeletetableBloodRiskValueRow(ByVal BloodRiskValueList As ServiceList(Of BloodRiskValue), ByVal tableBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueDataTable)
           ' A Nothing list is replaced by an empty one, which WCF deserialization can produce
           ' when a message omits the deleted list.
           For Each objBloodRiskValue As BloodRiskValue In If(BloodRiskValueList, New ServiceList(Of BloodRiskValue))
               ' FindByID is the typed-table primary key lookup and returns Nothing when no row
               ' has that ID.
               Dim rowBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueRow = tableBloodRiskValue.FindByID(objBloodRiskValue.ID)
               If rowBloodRiskValue IsNot Nothing Then
                   rowBloodRiskValue.Delete()
               End If
           Next
       End Sub

       Private Sub DeletetableBloodRiskValueRow(ByVal rows() As BloodWorkRiskValueDataSet.BloodRiskValueRow)
           For Each row As BloodWorkRiskValueDataSet.BloodRiskValueRow In rows
               row.Delete()
           Next
       End Sub

       ''' <summary>
       ''' Applies _entity to the table in two passes: adds and updates for BloodRiskValueList
       ''' first, then deletes from BloodRiskValueDeletedList. Example: A new with no row is added;
       ''' B changed with a row is updated; C new but already in the table is updated in place; D
       ''' changed with no row is skipped; E in the deleted list is deleted; F in the deleted list
       ''' with no row is ignored.
       ''' </summary>
       Private Sub LoadBloodRiskValueList(ByVal tableBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueDataTable)
           ' A Nothing list is treated as empty, so an entity with no list writes no rows but
           ' still runs the delete pass.
           For Each objBloodRiskValue As BloodRiskValue In If(_entity.BloodRiskValueList, New ServiceList(Of BloodRiskValue))

               ' Select Case True runs only the first case whose flag is true, so an object
               ' flagged both new and changed takes the new path; an object with neither flag
               ' leaves the table untouched.
               Select Case True
                   ' The new path adds a row, or updates one if the same ID is already present, so
                   ' a new object sent twice does not create a duplicate key.
                   Case objBloodRiskValue.isNew
                       Dim rowBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueRow = tableBloodRiskValue.FindByID(objBloodRiskValue.ID)
                       ' The row is filled before AddBloodRiskValueRow so the key and required
                       ' columns are set when the table checks its constraints on add; the CType
                       ' is needed because NewRow returns a plain DataRow.
                       If rowBloodRiskValue Is Nothing Then
                           rowBloodRiskValue = CType(tableBloodRiskValue.NewRow, BloodWorkRiskValueDataSet.BloodRiskValueRow)
                           UpdatetableBloodRiskValueRow(rowBloodRiskValue, objBloodRiskValue)
                           tableBloodRiskValue.AddBloodRiskValueRow(rowBloodRiskValue)
                       Else 'Already exists
                           UpdatetableBloodRiskValueRow(rowBloodRiskValue, objBloodRiskValue)
                       End If
                   ' Changed objects only update a row that already exists, and one whose row is
                   ' missing is skipped silently rather than inserted.
                   Case objBloodRiskValue.isChanged
                       Dim rowBloodRiskValue As BloodWorkRiskValueDataSet.BloodRiskValueRow = tableBloodRiskValue.FindByID(objBloodRiskValue.ID)
                       ' An update sets row values, and because the row state becomes Modified the
                       ' save can issue an UPDATE rather than an INSERT.
                       If rowBloodRiskValue IsNot Nothing Then
                           UpdatetableBloodRiskValueRow(rowBloodRiskValue, objBloodRiskValue)
                       End If
               End Select

               tableBloodRiskValue.FindByID(objBloodRiskValue.ID)
           Next
           ' Deletes run after the upsert pass, so an object in both lists ends up deleted. An
           ' Added row removed here leaves the table entirely, while a loaded row is only marked
           ' Deleted until the changes are accepted.
           DeletetableBloodRiskValueRow(_entity.BloodRiskValueDeletedList, tableBloodRiskValue)
       End Sub

#End Region

   End Class

   ''' <summary>
   ''' Service-side wrapper for a set of blood risk values: the current list, the list of values to
   ''' remove, and a session ID that no code in this file reads.
   ''' </summary>
   <DataContract()> Public Class BloodWorkRiskValueDataSetEntity

#Region "Public Properties"
       ''' <summary>
       ''' Carried in the contract but not read or set by the converter.
       ''' </summary>
       Private _sessionID As Guid
       Private _BloodRiskValueList As ServiceList(Of BloodRiskValue)
       Private _BloodRiskValueDeletedList As ServiceList(Of BloodRiskValue)
#End Region

#Region "Public Functions"
       ''' <summary>
       ''' Both lists start empty so loading can add to them without a null check. WCF
       ''' deserialization does not run this constructor, so a message that omits a list leaves it
       ''' Nothing, which the converter's write-back treats as an empty list.
       ''' </summary>
       Public Sub New()
           _BloodRiskValueList = New ServiceList(Of BloodRiskValue)
           _BloodRiskValueDeletedList = New ServiceList(Of BloodRiskValue)
       End Sub
#End Region

#Region "Object Properties"
       <DataMember()> Public Overridable Property SessionID() As Guid
           Get
               Return _sessionID
           End Get
           Set(ByVal vData As Guid)
               _sessionID = vData
           End Set
       End Property
       ''' <summary>
       ''' Replacing this list wholesale is allowed; the converter reads it through the property at
       ''' the moment it loads, so a Nothing value is treated as empty on save.
       ''' </summary>
       <DataMember()> Public Overridable Property BloodRiskValueList() As ServiceList(Of BloodRiskValue)
           Get
               Return _BloodRiskValueList
           End Get
           Set(ByVal vData As ServiceList(Of BloodRiskValue))
               _BloodRiskValueList = vData
           End Set
       End Property
       ''' <summary>
       ''' Filled by the client with objects to remove; only each object's ID is used when they are
       ''' applied to the table.
       ''' </summary>
       <DataMember()> Public Overridable Property BloodRiskValueDeletedList() As ServiceList(Of BloodRiskValue)
           Get
               Return _BloodRiskValueDeletedList
           End Get
           Set(ByVal vData As ServiceList(Of BloodRiskValue))
               _BloodRiskValueDeletedList = vData
           End Set
       End Property
#End Region
   End Class

''' <summary>
''' Serializable text record of up to four lines, keyed by ID and distinguished by an output
''' language code and a type, with insert and modify audit stamps.
''' </summary>
<DataContract()> Public Class CardReaderText
   	Inherits WICBusinessObject
	
#Region " Class Member Declarations "
       Private _ID As Guid
       Private _OutputLanguageCd As String
       ''' <summary>
       ''' OutputLanguageCd and Type are copied without null checks in both directions, so their
       ''' columns must hold values.
       ''' </summary>
       Private _Type As String
       ''' <summary>
       ''' Each of the four line texts may be null in the table and becomes Nothing here; unlike
       ''' SmokingCd above, a null is not turned into an empty string.
       ''' </summary>
       Private _LineOneText As String
       Private _LineTwoText As String
       Private _LineThreeText As String
       Private _LineFourText As String
       Private _InsertStfpID As Guid
       Private _InsertDt As DateTime
       Private _ModifyStfpID As Guid
       Private _ModifyDt As DateTime
       #End Region
       

       <DataMember()> _
       Public Overridable Property ID() As Guid
           Get
               Return _ID
           End Get
           Set(ByVal vData As Guid)
               _ID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property OutputLanguageCd() As String
           Get
               Return _OutputLanguageCd
           End Get
           Set(ByVal vData As String)
               _OutputLanguageCd = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property Type() As String
           Get
               Return _Type
           End Get
           Set(ByVal vData As String)
               _Type = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineOneText() As String
           Get
               Return _LineOneText
           End Get
           Set(ByVal vData As String)
               _LineOneText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineTwoText() As String
           Get
               Return _LineTwoText
           End Get
           Set(ByVal vData As String)
               _LineTwoText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineThreeText() As String
           Get
               Return _LineThreeText
           End Get
           Set(ByVal vData As String)
               _LineThreeText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineFourText() As String
           Get
               Return _LineFourText
           End Get
           Set(ByVal vData As String)
               _LineFourText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertStfpID() As Guid
           Get
               Return _InsertStfpID
           End Get
           Set(ByVal vData As Guid)
               _InsertStfpID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property InsertDt() As DateTime
           Get
               Return _InsertDt
           End Get
           Set(ByVal vData As DateTime)
               _InsertDt = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property ModifyStfpID() As Guid
           Get
               Return _ModifyStfpID
           End Get
           Set(ByVal vData As Guid)
               _ModifyStfpID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property ModifyDt() As DateTime
           Get
               Return _ModifyDt
           End Get
           Set(ByVal vData As DateTime)
               _ModifyDt = vData
           End Set
       End Property
     
   End Class

   ''' <summary>
   ''' Moves card reader texts between the CardReaderText table of a CardReaderTextDataset and a
   ''' CardReaderTextDatasetEntity, following the same add, update and then delete pattern as the
   ''' blood risk converter, and also stamping modify times.
   ''' </summary>
   Public Class CardReaderTextConvertor

       ''' <summary>
       ''' Shared by the private helpers the same way as in the blood risk converter; each public
       ''' method overwrites it before use.
       ''' </summary>
       Private _entity As CardReaderTextDatasetEntity

#Region " Public Properties "

       Public Overridable Property Entity() As CardReaderTextDatasetEntity
           Get
               Return _entity
           End Get
           Set(ByVal vData As CardReaderTextDatasetEntity)
               _entity = vData
           End Set
       End Property

#End Region

#Region " Public Methods "

       ''' <summary>
       ''' Returns a new entity holding one CardReaderText per row; ServiceMessages and Disconnected
       ''' stay at their constructed defaults.
       ''' </summary>
       Public Overridable Function LoadDatasetIntoCollection(ByVal thisDataset As CardReaderTextDataset) As CardReaderTextDatasetEntity
           _entity = New CardReaderTextDatasetEntity()
           Dim tableCardReaderText As CardReaderTextDataset.CardReaderTextDataTable = thisDataset.CardReaderText
           LoadCardReaderText(tableCardReaderText)
           Return _entity
       End Function

       ''' <summary>
       ''' Applies the caller's entity to an existing table without clearing it, so rows the entity
       ''' does not mention are kept.
       ''' </summary>
       Public Overridable Sub LoadCollectionIntoDataset(ByVal thisDataset As CardReaderTextDataset, ByVal entity As CardReaderTextDatasetEntity)
           _entity = entity
           Dim tableCardReaderText As CardReaderTextDataset.CardReaderTextDataTable = thisDataset.CardReaderText
           LoadCardReaderTextList(tableCardReaderText)
       End Sub

#End Region

#Region " Private Functions "

       ''' <summary>
       ''' Appends one object per row to _entity.CardReaderTextList, in table order.
       ''' </summary>
       Private Sub LoadCardReaderText(ByVal tableCardReaderText As CardReaderTextDataset.CardReaderTextDataTable)

           For Each rowCardReaderText As CardReaderTextDataset.CardReaderTextRow In tableCardReaderText.Rows
               Dim objCardReaderText As New CardReaderText

               objCardReaderText.ID = rowCardReaderText.ID
               objCardReaderText.OutputLanguageCd = rowCardReaderText.OutputLanguageCd
               objCardReaderText.Type = rowCardReaderText.Type
               ' A null line stays Nothing; on save both Nothing and "" become null, so a line set
               ' to "" by a client is read back as Nothing.
               If rowCardReaderText.IsLineOneTextNull Then
                   objCardReaderText.LineOneText = Nothing
               Else
                   objCardReaderText.LineOneText = rowCardReaderText.LineOneText
               End If

               If rowCardReaderText.IsLineTwoTextNull Then
                   objCardReaderText.LineTwoText = Nothing
               Else
                   objCardReaderText.LineTwoText = rowCardReaderText.LineTwoText
               End If
               If rowCardReaderText.IsLineThreeTextNull Then
                   objCardReaderText.LineThreeText = Nothing
               Else
                   objCardReaderText.LineThreeText = rowCardReaderText.LineThreeText
               End If
               If rowCardReaderText.IsLineFourTextNull Then
                   objCardReaderText.LineFourText = Nothing
               Else
                   objCardReaderText.LineFourText = rowCardReaderText.LineFourText
               End If

               ' The modify audit fields are read without null checks, so every row must hold
               ' them.
               objCardReaderText.InsertStfpID = rowCardReaderText.InsertStfpID
               objCardReaderText.InsertDt = rowCardReaderText.InsertDt
               objCardReaderText.ModifyStfpID = rowCardReaderText.ModifyStfpID
               objCardReaderText.ModifyDt = rowCardReaderText.ModifyDt

               ' _entity has to be set before this loop, which LoadDatasetIntoCollection does.
               _entity.CardReaderTextList.Add(objCardReaderText)

           Next

       End Sub

       ''' <summary>
       ''' Copies obj onto row, turning empty or Nothing line texts into database nulls and stamping
       ''' UTC times for new or changed objects.
       ''' </summary>
       Private Sub UpdatetableCardReaderTextRow(ByVal row As CardReaderTextDataset.CardReaderTextRow, ByVal obj As CardReaderText)
           row.ID = obj.ID
           row.OutputLanguageCd = obj.OutputLanguageCd
           row.Type = obj.Type

           ' Each line is tested on its own, so blanking line two nulls only that column and
           ' leaves the other lines as given.
           If Not String.IsNullOrEmpty(obj.LineOneText) Then
               row.LineOneText = obj.LineOneText
           Else
               row.SetLineOneTextNull()
           End If
           If Not String.IsNullOrEmpty(obj.LineTwoText) Then
               row.LineTwoText = obj.LineTwoText
           Else
               row.SetLineTwoTextNull()
           End If
           If Not String.IsNullOrEmpty(obj.LineThreeText) Then
               row.LineThreeText = obj.LineThreeText
           Else
               row.SetLineThreeTextNull()
           End If
           If Not String.IsNullOrEmpty(obj.LineFourText) Then
               row.LineFourText = obj.LineFourText
           Else
               row.SetLineFourTextNull()
           End If

           row.InsertStfpID = obj.InsertStfpID
           ' A new object always gets the current UTC insert time, whatever InsertDt the client
           ' sent; an existing one keeps its loaded stamp.
           If obj.isNew Then
               row.InsertDt = DateTime.UtcNow
           Else
               row.InsertDt = obj.InsertDt
           End If
           ' Both staff IDs are copied from obj as is, so the caller must set ModifyStfpID
           ' whenever a text is added or changed.
           row.ModifyStfpID = obj.ModifyStfpID
           ' Or evaluates both flags; from LoadCardReaderTextList this runs only for new or
           ' changed objects, so each write through it stamps ModifyDt with the current UTC time.
           ' A new record therefore gets insert and modify stamps from two separate clock reads,
           ' which may differ slightly.
           If obj.isChanged Or obj.isNew Then
               row.ModifyDt = DateTime.UtcNow
           Else
               row.ModifyDt = obj.ModifyDt
           End If
           
       End Sub

       ''' <summary>
       ''' Deletes the row for each listed object, matched by ID, and skips IDs with no row, so
       ''' deleting the same text twice does nothing.
       ''' </summary>
       Private Sub DeletetableCardReaderTextRow(ByVal CardReaderTextList As ServiceList(Of CardReaderText), ByVal tableCardReaderText As CardReaderTextDataset.CardReaderTextDataTable)
           For Each objCardReaderText As CardReaderText In If(CardReaderTextList, New ServiceList(Of CardReaderText))
               Dim rowCardReaderText As CardReaderTextDataset.CardReaderTextRow = tableCardReaderText.FindByID(objCardReaderText.ID)
               If rowCardReaderText IsNot Nothing Then
                   rowCardReaderText.Delete()
               End If
           Next
       End Sub

       Private Sub DeletetableCardReaderTextRow(ByVal rows() As CardReaderTextDataset.CardReaderTextRow)
           For Each row As CardReaderTextDataset.CardReaderTextRow In rows
               row.Delete()
           Next
       End Sub

       ''' <summary>
       ''' Same two-pass write as the blood risk version: new and changed objects from
       ''' CardReaderTextList first, then deletes from CardReaderTextDeletedList. A text in both
       ''' lists is updated and then deleted, so deletion wins.
       ''' </summary>
       Private Sub LoadCardReaderTextList(ByVal tableCardReaderText As CardReaderTextDataset.CardReaderTextDataTable)
           For Each objCardReaderText As CardReaderText In If(_entity.CardReaderTextList, New ServiceList(Of CardReaderText))

               ' Only the first true flag is acted on; new takes priority over changed, and an
               ' unflagged object is left as it is in the table.
               Select Case True
                   Case objCardReaderText.isNew
                       Dim rowCardReaderText As CardReaderTextDataset.CardReaderTextRow = tableCardReaderText.FindByID(objCardReaderText.ID)
                       If rowCardReaderText Is Nothing Then
                           rowCardReaderText = CType(tableCardReaderText.NewRow, CardReaderTextDataset.CardReaderTextRow)
                           UpdatetableCardReaderTextRow(rowCardReaderText, objCardReaderText)
                           tableCardReaderText.AddCardReaderTextRow(rowCardReaderText)
                       Else 'Already exists
                           UpdatetableCardReaderTextRow(rowCardReaderText, objCardReaderText)
                       End If
                   ' A changed object whose ID is not in the table is skipped rather than
                   ' inserted, so it has to be marked new to be created.
                   Case objCardReaderText.isChanged
                       Dim rowCardReaderText As CardReaderTextDataset.CardReaderTextRow = tableCardReaderText.FindByID(objCardReaderText.ID)
                       If rowCardReaderText IsNot Nothing Then
                           UpdatetableCardReaderTextRow(rowCardReaderText, objCardReaderText)
                       End If
               End Select

               tableCardReaderText.FindByID(objCardReaderText.ID)
           Next
           ' Runs after every add and update so that a delete is never undone by a later update in
           ' the same call.
           DeletetableCardReaderTextRow(_entity.CardReaderTextDeletedList, tableCardReaderText)
       End Sub

#End Region

   End Class

   ''' <summary>
   ''' Service-side wrapper for card reader texts: the current and deleted lists, a list of message
   ''' strings, a disconnected flag and a session ID. The converter touches only the two text lists.
   ''' </summary>
   <DataContract()> Public Class CardReaderTextDatasetEntity

#Region "Public Properties"
       ''' <summary>
       ''' Serialized with the entity but not set or read by the converter; it stays False after a
       ''' load.
       ''' </summary>
       Private _disconnected As Boolean
       Private _sessionID As Guid
       ''' <summary>
       ''' Starts empty and is never filled by the converter, so any messages come from other code
       ''' that handles the entity.
       ''' </summary>
       Private _ServiceMessages As ServiceList(Of String)
       Private _CardReaderTextList As ServiceList(Of CardReaderText)
       Private _CardReaderTextDeletedList As ServiceList(Of CardReaderText)
#End Region

#Region "Public Functions"
       ''' <summary>
       ''' All three lists start empty so loading can add to them at once. WCF deserialization skips
       ''' this constructor, so a list omitted from a message arrives as Nothing; the converter's
       ''' write-back treats a Nothing text list as empty.
       ''' </summary>
       Public Sub New()
           _ServiceMessages = New ServiceList(Of String)
           _CardReaderTextList = New ServiceList(Of CardReaderText)
           _CardReaderTextDeletedList = New ServiceList(Of CardReaderText)
       End Sub
#End Region

#Region "Object Properties"
       <DataMember()> Public Overridable Property Disconnected() As Boolean
           Get
               Return _disconnected
           End Get
           Set(ByVal vData As Boolean)
               _disconnected = vData
           End Set
       End Property
       <DataMember()> Public Overridable Property SessionID() As Guid
           Get
               Return _sessionID
           End Get
           Set(ByVal vData As Guid)
               _sessionID = vData
           End Set
       End Property
       <DataMember()> Public Overridable Property ServiceMessages() As ServiceList(Of String)
           Get
               Return _ServiceMessages
           End Get
           Set(ByVal vData As ServiceList(Of String))
               _ServiceMessages = vData
           End Set
       End Property
       <DataMember()> Public Overridable Property CardReaderTextList() As ServiceList(Of CardReaderText)
           Get
               Return _CardReaderTextList
           End Get
           Set(ByVal vData As ServiceList(Of CardReaderText))
               _CardReaderTextList = vData
           End Set
       End Property
       <DataMember()> Public Overridable Property CardReaderTextDeletedList() As ServiceList(Of CardReaderText)
           Get
               Return _CardReaderTextDeletedList
           End Get
           Set(ByVal vData As ServiceList(Of CardReaderText))
               _CardReaderTextDeletedList = vData
           End Set
       End Property
#End Region
   End Class

   ''' <summary>
   ''' The same text fields as CardReaderText minus the audit stamps, for display use; no code here
   ''' converts it to or from a dataset, so it has no load or save rules in this file.
   ''' </summary>
   <DataContract()> Public Class CardReaderTextReadOnly
   	Inherits WICBusinessObject

       #Region " Class Member Declarations "
       Private _ID As Guid
       Private _OutputLanguageCd As String
       Private _Type As String
       Private _LineOneText As String
       Private _LineTwoText As String
       Private _LineThreeText As String
       Private _LineFourText As String
       #End Region
       

       <DataMember()> _
       Public Overridable Property ID() As Guid
           Get
               Return _ID
           End Get
           Set(ByVal vData As Guid)
               _ID = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property OutputLanguageCd() As String
           Get
               Return _OutputLanguageCd
           End Get
           Set(ByVal vData As String)
               _OutputLanguageCd = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property Type() As String
           Get
               Return _Type
           End Get
           Set(ByVal vData As String)
               _Type = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineOneText() As String
           Get
               Return _LineOneText
           End Get
           Set(ByVal vData As String)
               _LineOneText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineTwoText() As String
           Get
               Return _LineTwoText
           End Get
           Set(ByVal vData As String)
               _LineTwoText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineThreeText() As String
           Get
               Return _LineThreeText
           End Get
           Set(ByVal vData As String)
               _LineThreeText = vData
           End Set
       End Property
       <DataMember()> _
       Public Overridable Property LineFourText() As String
           Get
               Return _LineFourText
           End Get
           Set(ByVal vData As String)
               _LineFourText = vData
           End Set
       End Property
	
   End Class
