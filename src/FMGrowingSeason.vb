Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization
''' <summary>
''' Only members marked DataMember are serialized. With no Name or Order set, the wire uses
''' property names in alphabetical order, so renaming a property changes the contract.
''' </summary>
<DataContract()> _
Public Class FMGrowingSeason
    Inherits WICBusinessObject
    ''' <summary>
    ''' ID is a non-nullable Guid, so an instance whose ID was never assigned still serializes,
    ''' carrying Guid.Empty.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ID As System.Guid
    ''' <summary>
    ''' Byte limits this to 0 through 255; with VB's default overflow checking, converting 256 into
    ''' it throws OverflowException rather than wrapping.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ChecksPerBookNr As Byte
    <DataMember()> _
    Public Overridable Property PricePerCheckAmt As Decimal
    ''' <summary>
    ''' Short caps the value at 32767.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property BooksPerBoxNr As Short
    ''' <summary>
    ''' Nothing stays distinct from zero here, so an unset budget and a budget of 0 serialize
    ''' differently.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property BudgetAmt As Nullable(Of Decimal)
    <DataMember()> _
    Public Overridable Property RedemptionPercent As Nullable(Of Decimal)
    <DataMember()> _
    Public Overridable Property DeclinePercent As Nullable(Of Decimal)
    <DataMember()> _
    Public Overridable Property EstimatedAmt As Nullable(Of Decimal)
    <DataMember()> _
    Public Overridable Property EstimatedPartCount As Nullable(Of Integer)
    ''' <summary>
    ''' Boolean flags default to False, so a flag that was never set cannot be told apart from an
    ''' explicit False.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property ProcessIn As Boolean
    <DataMember()> _
    Public Overridable Property PregnantIn As Boolean
    <DataMember()> _
    Public Overridable Property BreastfeedingIn As Boolean
    <DataMember()> _
    Public Overridable Property NotBreastfeedingIn As Boolean
    <DataMember()> _
    Public Overridable Property Infant_6to8In As Boolean
    <DataMember()> _
    Public Overridable Property InsertStfpID As System.Guid
    ''' <summary>
    ''' Date carries no offset, unlike the DateTimeOffset season dates below.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property InsertDt As Date
    <DataMember()> _
    Public Overridable Property ModifyStfpID As System.Guid
    <DataMember()> _
    Public Overridable Property ModifyDt As Date
    ''' <summary>
    ''' Status is a reference type and may be Nothing.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property Status As String
    <DataMember()> _
    Public Overridable Property EstimatedDt As Nullable(Of DateTimeOffset)
    <DataMember()> _
    Public Overridable Property ProcessDt As Nullable(Of DateTimeOffset)
    ''' <summary>
    ''' Non-nullable, so an unset start is DateTimeOffset.MinValue. Comparisons use the UTC instant:
    ''' 08:00+02:00 equals 06:00+00:00.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property SeasonStartDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property SeasonEndDt As DateTimeOffset
    <DataMember()> _
    Public Overridable Property Infant_9to11In As Boolean
    <DataMember()> _
    Public Overridable Property Child_12to17In As Boolean
    <DataMember()> _
    Public Overridable Property Child_18to23In As Boolean
    <DataMember()> _
    Public Overridable Property Child_24to35In As Boolean
    <DataMember()> _
    Public Overridable Property Child_36to47In As Boolean
    <DataMember()> _
    Public Overridable Property Child_48to60In As Boolean
    ''' <summary>
    ''' The initializer runs only on normal construction. DataContractSerializer builds instances
    ''' without running constructors, so after deserialization this list is whatever the payload
    ''' held, and Nothing if the member was absent.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property FMGrowingSeasonCountyList As ServiceList(Of FMGrowingSeasonCounty) = New ServiceList(Of FMGrowingSeasonCounty)()
    ''' <summary>
    ''' This is a separate collection of the same element type, and nothing in this class keeps it
    ''' in step with FMGrowingSeasonCountyList.
    ''' </summary>
    <DataMember()> _
    Public Overridable Property FMGrowingSeasonCountyDeletedList As ServiceList(Of FMGrowingSeasonCounty) = New ServiceList(Of FMGrowingSeasonCounty)()
    <DataMember()> _
    Public Overridable Property FMAgencyGrowingSeasonHeaderList As ServiceList(Of FMAgencyGrowingSeasonHeader) = New ServiceList(Of FMAgencyGrowingSeasonHeader)()
    <DataMember()> _
    Public Overridable Property FMAgencyGrowingSeasonHeaderDeletedList As ServiceList(Of FMAgencyGrowingSeasonHeader) = New ServiceList(Of FMAgencyGrowingSeasonHeader)()
End Class
