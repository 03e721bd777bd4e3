' Carries nutrition education class records between the service and its callers as a serializable
' data contract. The title convertor fills NutritionEdClassList from the dataset rows. On the way
' back it writes each new or changed item into the dataset and deletes the rows whose IDs are
' listed in NutritionEdClassDeletedList. Both lists start out empty, so a fresh entity adds,
' updates and deletes nothing.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

<DataContract()> Public Class NutritionEducationTitlesDatasetEntity

    '***** Standardized Entity Properties
    Private _disconnected As Boolean
    <DataMember()> Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal Value As Boolean)
            _disconnected = Value
        End Set
    End Property
    Private _sessionID As System.Guid
    <DataMember()> Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal Value As System.Guid)
            _sessionID = Value
        End Set
    End Property

    '***** Collection(s) for 1st(top) level Table Entity
    Private _NutritionEdClassList As New ServiceList(Of NutritionEdClass)
    <DataMember()> Public Overridable Property NutritionEdClassList() As ServiceList(Of NutritionEdClass)
        Get
            Return _NutritionEdClassList
        End Get
        Set(ByVal Value As ServiceList(Of NutritionEdClass))
            ' The convertor treats a list set to Nothing as an empty list, so Nothing here means
            ' no work rather than an error.
            _NutritionEdClassList = Value
        End Set
    End Property
    ''' <summary>
    ''' The convertor looks up each item here by ID and skips any ID with no matching row, so
    ''' listing an item twice or listing an unsaved item is harmless.
    ''' </summary>
    Private _NutritionEdClassDeletedList As New ServiceList(Of NutritionEdClass)
    <DataMember()> Public Overridable Property NutritionEdClassDeletedList() As ServiceList(Of NutritionEdClass)
        Get
            Return _NutritionEdClassDeletedList
        End Get
        Set(ByVal Value As ServiceList(Of NutritionEdClass))
            _NutritionEdClassDeletedList = Value
        End Set
    End Property
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

End Class
