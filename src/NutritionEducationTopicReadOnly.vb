' Data-contract business object for one nutrition education topic as read for display. It carries
' the topic's name, status, display order and a flag per participant group. It also holds nested
' lists of pamphlets and subtopics, and each subtopic carries its own counseling points. Every
' field is exposed through an overridable DataMember property, so all of them, lists included, are
' serialized.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' DataContractSerializer does not run field initializers when it deserializes. A list missing from
''' an incoming message therefore arrives as Nothing, not as an empty list.
''' </summary>
<DataContract()> _
Public Class NutritionEducationTopicReadOnly
    Inherits WICBusinessObject


    ' ID member variable
    Private _ID As Guid


    ' Name member variable
    Private _Name As String


    ' InfantIn member variable
    Private _InfantIn As Boolean


    ' ChildIn member variable
    Private _ChildIn As System.Nullable(Of Boolean)


    ' PregnantIn member variable
    Private _PregnantIn As Boolean


    ' BreastfeedingIn member variable
    Private _BreastfeedingIn As Boolean


    ' NotBreastfeedingIn member variable
    Private _NotBreastfeedingIn As Boolean


    ' DisplaySeqNr member variable
    Private _DisplaySeqNr As Byte


    ' Status member variable
    Private _Status As String

    ' NutritionEducationPamphletReadOnly member variables
    Private _NutritionEducationPamphletReadOnlyList As New ServiceList(Of NutritionEducationPamphletReadOnly)()

    ''' <summary>
    ''' The lists are created empty here so that the read-only convertor can Add pamphlets without a
    ''' null check. That convertor fills only the main list, so this deleted list stays empty after
    ''' a load.
    ''' </summary>
    Private _NutritionEducationPamphletReadOnlyDeletedList As New ServiceList(Of NutritionEducationPamphletReadOnly)()


    ' NutritionEducationSubTopicReadOnly member variables
    Private _NutritionEducationSubTopicReadOnlyList As New ServiceList(Of NutritionEducationSubTopicReadOnly)()

    ''' <summary>
    ''' Like the pamphlet pair, this starts empty. The read-only convertor adds subtopics only to
    ''' the main list.
    ''' </summary>
    Private _NutritionEducationSubTopicReadOnlyDeletedList As New ServiceList(Of NutritionEducationSubTopicReadOnly)()


    ' ID Property
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property


    ' Name Property
    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property


    ' InfantIn Property
    <DataMember()> _
    Public Overridable Property InfantIn() As Boolean
        Get
            Return _InfantIn
        End Get
        Set(ByVal value As Boolean)
            _InfantIn = value
        End Set
    End Property


    ' ChildIn Property
    <DataMember()> _
    Public Overridable Property ChildIn() As System.Nullable(Of Boolean)
        Get
            ' ChildIn is the only nullable flag. The convertor stores Nothing when the source
            ' column is null, so callers must treat unknown as distinct from False.
            Return _ChildIn
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            _ChildIn = value
        End Set
    End Property


    ' PregnantIn Property
    <DataMember()> _
    Public Overridable Property PregnantIn() As Boolean
        Get
            Return _PregnantIn
        End Get
        Set(ByVal value As Boolean)
            _PregnantIn = value
        End Set
    End Property


    ' BreastfeedingIn Property
    <DataMember()> _
    Public Overridable Property BreastfeedingIn() As Boolean
        Get
            Return _BreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _BreastfeedingIn = value
        End Set
    End Property


    ' NotBreastfeedingIn Property
    <DataMember()> _
    Public Overridable Property NotBreastfeedingIn() As Boolean
        Get
            Return _NotBreastfeedingIn
        End Get
        Set(ByVal value As Boolean)
            _NotBreastfeedingIn = value
        End Set
    End Property


    ' DisplaySeqNr Property
    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As Byte
        Get
            ' As a Byte, the display order can only hold values from 0 to 255.
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As Byte)
            _DisplaySeqNr = value
        End Set
    End Property


    ' Status Property
    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    ' NutritionEducationPamphletReadOnlyList Property

    <DataMember()> _
    Public Overridable Property NutritionEducationPamphletReadOnlyList() As ServiceList(Of NutritionEducationPamphletReadOnly)
        Get
            Return _NutritionEducationPamphletReadOnlyList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationPamphletReadOnly))
            ' The convertor adds to this list without checking for Nothing, so assigning Nothing
            ' before a load would make that Add throw.
            _NutritionEducationPamphletReadOnlyList = value
        End Set
    End Property

    ' NutritionEducationPamphletReadOnlyDeleted Property
    <DataMember()> _
    Public Overridable Property NutritionEducationPamphletReadOnlyDeletedList() As ServiceList(Of NutritionEducationPamphletReadOnly)
        Get
            Return _NutritionEducationPamphletReadOnlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationPamphletReadOnly))
            _NutritionEducationPamphletReadOnlyDeletedList = value
        End Set
    End Property

    ' NutritionEducationSubTopicReadOnlyList Property

    <DataMember()> _
    Public Overridable Property NutritionEducationSubTopicReadOnlyList() As ServiceList(Of NutritionEducationSubTopicReadOnly)
        Get
            ' The convertor fills each subtopic in this list with its own counseling points,
            ' forming a three-level tree under the topic.
            Return _NutritionEducationSubTopicReadOnlyList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationSubTopicReadOnly))
            _NutritionEducationSubTopicReadOnlyList = value
        End Set
    End Property

    ' NutritionEducationSubTopicReadOnlyDeleted Property
    <DataMember()> _
    Public Overridable Property NutritionEducationSubTopicReadOnlyDeletedList() As ServiceList(Of NutritionEducationSubTopicReadOnly)
        Get
            Return _NutritionEducationSubTopicReadOnlyDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationSubTopicReadOnly))
            _NutritionEducationSubTopicReadOnlyDeletedList = value
        End Set
    End Property


End Class
