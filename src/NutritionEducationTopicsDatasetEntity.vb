' Data-contract container that the read-only topic convertor returns. It holds a topic list and a
' pamphlet-item list, each with a matching deleted list, plus a Disconnected flag and a SessionID.
' Every list starts empty so that a load can add to it directly.
Imports TALMEBEX.Services.Base.BusinessObjects
Imports System.Runtime.Serialization


<DataContract()> _
Public Class NutritionEducationTopicsDatasetEntity

    ''' <summary>
    ''' Disconnected and SessionID are serialized with the lists but are not set by the convertor.
    ''' They stay False and Guid.Empty unless a caller assigns them.
    ''' </summary>
    Private _disconnected As Boolean
    Private _sessionID As Guid

    <DataMember()> _
    Public Overridable Property Disconnected() As Boolean
        Get
            Return _disconnected
        End Get
        Set(ByVal value As Boolean)
            _disconnected = value
        End Set
    End Property

    <DataMember()> _
    Public Overridable Property SessionID() As Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As Guid)
            _sessionID = value
        End Set
    End Property

    ' NutritionEducationTopicReadOnly member variables
    Private _NutritionEducationTopicReadOnlyList As New ServiceList(Of NutritionEducationTopicReadOnly)()

    ''' <summary>
    ''' The convertor never adds to either deleted list, so after a load both are empty.
    ''' </summary>
    Private _NutritionEducationTopicReadOnlyDeletedList As New ServiceList(Of NutritionEducationTopicReadOnly)()

    ' PamphletItemsReadOnly member variables
    Private _PamphletItemsReadOnlyList As New ServiceList(Of PamphletItemsReadOnly)()

    Private _PamphletItemsReadOnlyDeletedList As New ServiceList(Of PamphletItemsReadOnly)()

    ' NutritionEducationTopicReadOnly Property
    <DataMember()> _
    Public Overridable Property NutritionEducationTopicReadOnlyList() As ServiceList(Of NutritionEducationTopicReadOnly)
        Get
            ' The convertor adds each topic here in table row order, with its pamphlets and
            ' subtopics already attached.
            Return _NutritionEducationTopicReadOnlyList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationTopicReadOnly))
            _NutritionEducationTopicReadOnlyList = value
        End Set
    End Property

    ' NutritionEducationTopicReadOnlyDeleted Property
    <DataMember()> _
    Public Overridable Property NutritionEducationTopicReadOnlyDeletedList() As ServiceList(Of NutritionEducationTopicReadOnly)
        Get
            Return _NutritionEducationTopicReadOnlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationTopicReadOnly))
            _NutritionEducationTopicReadOnlyDeletedList = value
        End Set
    End Property

    ' PamphletItemsReadOnly Property
    <DataMember()> _
    Public Overridable Property PamphletItemsReadOnlyList() As ServiceList(Of PamphletItemsReadOnly)
        Get
            ' LoadPamphletItemsReadOnly fills this list, one item per row, with no link to the
            ' topic list.
            Return _PamphletItemsReadOnlyList
        End Get
        Set(ByVal value As ServiceList(Of PamphletItemsReadOnly))
            _PamphletItemsReadOnlyList = value
        End Set
    End Property

    ' PamphletItemsReadOnlyDeleted Property
    <DataMember()> _
    Public Overridable Property PamphletItemsReadOnlyDeletedList() As ServiceList(Of PamphletItemsReadOnly)
        Get
            Return _PamphletItemsReadOnlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of PamphletItemsReadOnly))
            _PamphletItemsReadOnlyDeletedList = value
        End Set
    End Property


End Class
