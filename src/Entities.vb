' Defines the serializable data-transfer classes for nutrition education records: pamphlets,
' sub-topics, counseling points, two lighter read-only views, and a container that carries a list
' of NutritionEducationTopic objects alongside a list of ones to delete. Every class is marked
' DataContract and exposes each private field only through a DataMember property, so
' DataContractSerializer moves the property values rather than the fields. All but the container
' inherit WICBusinessObject. The classes hold no logic. Filling and reading them is left to
' convertors such as NutritionEdTopicConvertor, which maps the container to and from a typed
' dataset.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Base
Imports System.Data
Imports System.Data.SqlClient

#Region "Check Existence Entities"

''' <summary>
''' Pamphlet record with an insert audit pair (InsertStfpID, InsertDt). Unlike the sub-topic and
''' counseling-point classes it has no modify pair, so a pamphlet's last edit is not carried in its
''' serialized form.
''' </summary>
<DataContract()> _
Public Class NutritionEducationPamphlet
    Inherits WICBusinessObject
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    Private _ID As System.Guid

    <DataMember()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Private _NETop_ID As System.Guid

    <DataMember()> _
    Public Overridable Property NETop_ID() As System.Guid
        Get
            Return _NETop_ID
        End Get
        Set(ByVal value As System.Guid)
            _NETop_ID = value
        End Set
    End Property

    Private _Name As String

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' Byte, so the display position is limited to 0 through 255; assigning 256 from an Integer
    ''' source throws an OverflowException unless overflow checks are turned off.
    ''' </summary>
    Private _DisplaySeqNr As System.Byte

    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As System.Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As System.Byte)
            _DisplaySeqNr = value
        End Set
    End Property

    Private _Status As String

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _InsertStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    ''' <summary>
    ''' Left unset, this stays DateTime.MinValue; nothing here fills it in.
    ''' </summary>
    Private _InsertDt As System.DateTime

    <DataMember()> _
    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

End Class

#End Region

#Region "NutritionEducationTopic Entities"

''' <summary>
''' Lighter pamphlet view with the same ID, NETop_ID, Name and Status members plus the nullable
''' LA_ID, but with no DisplaySeqNr or audit fields.
''' </summary>
<DataContract()> _
Public Class NutritionEducationPamphletReadOnly
 Inherits WICBusinessObject
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    Private _ID As System.Guid

    <DataMember()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Private _NETop_ID As System.Guid

    <DataMember()> _
    Public Overridable Property NETop_ID() As System.Guid
        Get
            Return _NETop_ID
        End Get
        Set(ByVal value As System.Guid)
            _NETop_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so a pamphlet can be sent without an LA_ID; HasValue is False in that case and the
    ''' member serializes as nil rather than as a Guid.
    ''' </summary>
    Private _LA_ID As System.Nullable(Of System.Guid)

    <DataMember()> _
    Public Overridable Property LA_ID() As System.Nullable(Of System.Guid)
        Get
            Return _LA_ID
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            _LA_ID = value
        End Set
    End Property

    Private _Name As String

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _Status As String

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

End Class

#End Region

#Region "NutritionEducationTopic Collections"

''' <summary>
''' Container that moves topic edits as a unit: NutritionEducationTopicList holds the current topics
''' and NutritionEducationTopicDeletedList those to remove. It does not inherit WICBusinessObject,
''' so MyBase.New is Object's constructor.
''' </summary>
<DataContract()> _
Public Class NutritionEdTopicsDatasetEntity
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    ''' <summary>
    ''' Exception slot serialized with the entity so a failure can travel back alongside the data;
    ''' nothing in this file sets it.
    ''' </summary>
    Private _entityException As System.Exception

    <DataMember()> _
    Public Overridable Property EntityException() As System.Exception
        Get
            Return _entityException
        End Get
        Set(ByVal value As System.Exception)
            _entityException = value
        End Set
    End Property

    ''' <summary>
    ''' Carried with the payload only; NutritionEdTopicConvertor.LoadDatasetIntoCollection leaves it
    ''' at its default.
    ''' </summary>
    Private _sessionID As System.Guid

    <DataMember()> _
    Public Overridable Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As System.Guid)
            _sessionID = value
        End Set
    End Property

    ''' <summary>
    ''' The initializer gives a non-Nothing list to objects built with New. DataContractSerializer
    ''' does not run constructors or field initializers, though, so after deserialization the list
    ''' is Nothing if the message omits it; the convertor guards against this with If(list, New
    ''' ServiceList(...)).
    ''' </summary>
    Private _NutritionEducationTopicList As New ServiceList(Of NutritionEducationTopic)

    <DataMember()> _
    Public Overridable Property NutritionEducationTopicList() As ServiceList(Of NutritionEducationTopic)
        Get
            Return _NutritionEducationTopicList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationTopic))
            _NutritionEducationTopicList = value
        End Set
    End Property

    ''' <summary>
    ''' On the convertor's delete path only each object's ID is read; the other properties of these
    ''' objects are ignored there.
    ''' </summary>
    Private _NutritionEducationTopicDeletedList As New ServiceList(Of NutritionEducationTopic)

    <DataMember()> _
    Public Overridable Property NutritionEducationTopicDeletedList() As ServiceList(Of NutritionEducationTopic)
        Get
            Return _NutritionEducationTopicDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationTopic))
            _NutritionEducationTopicDeletedList = value
        End Set
    End Property

End Class

#End Region

#Region "Nutrition Ed Counseling"

''' <summary>
''' Sub-topic record with full insert and modify audit fields. It owns a live list and a deleted
''' list of NutritionEducationCounselingPoint, in the same pairing the topic container uses.
''' </summary>
<DataContract()> _
Public Class NutritionEducationSubTopic
    Inherits WICBusinessObject
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    Private _ID As System.Guid

    <DataMember()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Private _NETop_ID As System.Guid

    <DataMember()> _
    Public Overridable Property NETop_ID() As System.Guid
        Get
            Return _NETop_ID
        End Get
        Set(ByVal value As System.Guid)
            _NETop_ID = value
        End Set
    End Property

    Private _Name As String

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _DisplaySeqNr As System.Byte

    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As System.Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As System.Byte)
            _DisplaySeqNr = value
        End Set
    End Property

    Private _Status As String

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _InsertStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    Private _InsertDt As System.DateTime

    <DataMember()> _
    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

    Private _ModifyStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Private _ModifyDt As System.DateTime

    <DataMember()> _
    Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
        End Set
    End Property

    ''' <summary>
    ''' Child counseling points are nested inside the sub-topic's serialized form, so sending a
    ''' sub-topic sends all of its points too.
    ''' </summary>
    Private _NutritionEducationCounselingPointList As New ServiceList(Of NutritionEducationCounselingPoint)

    <DataMember()> _
    Public Overridable Property NutritionEducationCounselingPointList() As ServiceList(Of NutritionEducationCounselingPoint)
        Get
            Return _NutritionEducationCounselingPointList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationCounselingPoint))
            _NutritionEducationCounselingPointList = value
        End Set
    End Property

    ''' <summary>
    ''' Same initializer caveat as the topic lists: after deserialization this is Nothing when the
    ''' member is absent from the message.
    ''' </summary>
    Private _NutritionEducationCounselingPointDeletedList As New ServiceList(Of NutritionEducationCounselingPoint)

    <DataMember()> _
    Public Overridable Property NutritionEducationCounselingPointDeletedList() As ServiceList(Of NutritionEducationCounselingPoint)
        Get
            Return _NutritionEducationCounselingPointDeletedList
        End Get
        Set(ByVal value As ServiceList(Of NutritionEducationCounselingPoint))
            _NutritionEducationCounselingPointDeletedList = value
        End Set
    End Property

End Class
''' <summary>
''' Counseling point record. NESubTop_ID is a plain Guid, and nothing in this class checks it
''' against any sub-topic's ID or against the list that holds the point.
''' </summary>
<DataContract()> _
Public Class NutritionEducationCounselingPoint
    Inherits WICBusinessObject
#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    Private _ID As System.Guid

    <DataMember()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As System.Guid)
            _ID = value
        End Set
    End Property

    Private _NESubTop_ID As System.Guid

    <DataMember()> _
    Public Overridable Property NESubTop_ID() As System.Guid
        Get
            Return _NESubTop_ID
        End Get
        Set(ByVal value As System.Guid)
            _NESubTop_ID = value
        End Set
    End Property

    Private _Name As String

    <DataMember()> _
    Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _DisplaySeqNr As System.Byte

    <DataMember()> _
    Public Overridable Property DisplaySeqNr() As System.Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal value As System.Byte)
            _DisplaySeqNr = value
        End Set
    End Property

    Private _Status As String

    <DataMember()> _
    Public Overridable Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _InsertStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal value As System.Guid)
            _InsertStfpID = value
        End Set
    End Property

    Private _InsertDt As System.DateTime

    <DataMember()> _
    Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal value As System.DateTime)
            _InsertDt = value
        End Set
    End Property

    Private _ModifyStfpID As System.Guid

    <DataMember()> _
    Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal value As System.Guid)
            _ModifyStfpID = value
        End Set
    End Property

    Private _ModifyDt As System.DateTime

    <DataMember()> _
    Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal value As System.DateTime)
            _ModifyDt = value
        End Set
    End Property

End Class

''' <summary>
''' Lighter counseling point view with ID, NESubTop_ID, Name, DisplaySeqNr and Status only; the four
''' audit members of the full class are absent.
''' </summary>
<DataContract()> _
Public Class NutritionEducationCounselingPointReadOnly
Inherits WICBusinessObject
#Region "Constructors"

Public Sub New()
MyBase.New()
End Sub

#End Region

Private _ID As System.Guid

<DataMember()> _
Public Overridable Property ID() As System.Guid
Get
Return _ID
End Get
Set(ByVal value As System.Guid)
_ID = value
End Set
End Property

Private _NESubTop_ID As System.Guid

<DataMember()> _
Public Overridable Property NESubTop_ID() As System.Guid
Get
Return _NESubTop_ID
End Get
Set(ByVal value As System.Guid)
_NESubTop_ID = value
End Set
End Property

Private _Name As String

<DataMember()> _
Public Overridable Property Name() As String
Get
Return _Name
End Get
Set(ByVal value As String)
_Name = value
End Set
End Property

''' <summary>
''' Same Byte range of 0 through 255 as the full counseling point class.
''' </summary>
Private _DisplaySeqNr As System.Byte

<DataMember()> _
Public Overridable Property DisplaySeqNr() As System.Byte
Get
Return _DisplaySeqNr
End Get
Set(ByVal value As System.Byte)
_DisplaySeqNr = value
End Set
End Property

Private _Status As String

<DataMember()> _
Public Overridable Property Status() As String
Get
Return _Status
End Get
Set(ByVal value As String)
_Status = value
End Set
End Property

End Class
#End Region
