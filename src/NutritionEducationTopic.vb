' Holds one nutrition education topic as a serializable data contract. It carries the columns the
' topic convertor copies into its read-only topic type: ID, Name, five audience flags,
' DisplaySeqNr and Status. It adds insert and modify audit fields of the same shape as those on
' NutritionEdClass, which the title convertor writes back to its dataset. Every member is a plain
' field-backed property, so no value is checked or derived here.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.SystemAdministration.Datasets

<DataContract()> Public Class NutritionEducationTopic
    Inherits WICBusinessObject

    '***** Standardized Business Object / Table Properties
    Private _ID As System.Guid
    ''' <summary>
    ''' The convertors match objects to dataset rows by this Guid through FindByID. Two objects with
    ''' the same ID therefore resolve to the same row, and an unset ID stays Guid.Empty.
    ''' </summary>
    <DataMember()> Public Overridable Property ID() As System.Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As System.Guid)
            _ID = Value
        End Set
    End Property
    Private _Name As System.String
    <DataMember()> Public Overridable Property Name() As System.String
        Get
            Return _Name
        End Get
        Set(ByVal Value As System.String)
            _Name = Value
        End Set
    End Property
    ''' <summary>
    ''' The audience flags are nullable so a missing value stays distinct from False. The topic
    ''' convertor maps a null ChildIn column to an empty Nullable, not to False.
    ''' </summary>
    Private _InfantIn As Nullable(Of System.Boolean)
    <DataMember()> Public Overridable Property InfantIn() As Nullable(Of System.Boolean)
        Get
            Return _InfantIn
        End Get
        Set(ByVal Value As Nullable(Of System.Boolean))
            _InfantIn = Value
        End Set
    End Property
    Private _ChildIn As Nullable(Of System.Boolean)
    <DataMember()> Public Overridable Property ChildIn() As Nullable(Of System.Boolean)
        Get
            Return _ChildIn
        End Get
        Set(ByVal Value As Nullable(Of System.Boolean))
            _ChildIn = Value
        End Set
    End Property
    Private _PregnantIn As Nullable(Of System.Boolean)
    <DataMember()> Public Overridable Property PregnantIn() As Nullable(Of System.Boolean)
        Get
            Return _PregnantIn
        End Get
        Set(ByVal Value As Nullable(Of System.Boolean))
            _PregnantIn = Value
        End Set
    End Property
    Private _BreastfeedingIn As Nullable(Of System.Boolean)
    <DataMember()> Public Overridable Property BreastfeedingIn() As Nullable(Of System.Boolean)
        Get
            Return _BreastfeedingIn
        End Get
        Set(ByVal Value As Nullable(Of System.Boolean))
            _BreastfeedingIn = Value
        End Set
    End Property
    Private _NotBreastfeedingIn As Nullable(Of System.Boolean)
    <DataMember()> Public Overridable Property NotBreastfeedingIn() As Nullable(Of System.Boolean)
        Get
            Return _NotBreastfeedingIn
        End Get
        Set(ByVal Value As Nullable(Of System.Boolean))
            _NotBreastfeedingIn = Value
        End Set
    End Property
    ''' <summary>
    ''' As a Byte, the ordering value only spans 0 to 255, so a sequence number such as 300 cannot
    ''' be stored.
    ''' </summary>
    Private _DisplaySeqNr As System.Byte
    <DataMember()> Public Overridable Property DisplaySeqNr() As System.Byte
        Get
            Return _DisplaySeqNr
        End Get
        Set(ByVal Value As System.Byte)
            _DisplaySeqNr = Value
        End Set
    End Property
    Private _Status As System.String
    <DataMember()> Public Overridable Property Status() As System.String
        Get
            Return _Status
        End Get
        Set(ByVal Value As System.String)
            _Status = Value
        End Set
    End Property
    Private _InsertStfpID As System.Guid
    <DataMember()> Public Overridable Property InsertStfpID() As System.Guid
        Get
            Return _InsertStfpID
        End Get
        Set(ByVal Value As System.Guid)
            _InsertStfpID = Value
        End Set
    End Property
    ''' <summary>
    ''' For NutritionEdClass, the title convertor replaces InsertDt with Date.UtcNow while the item
    ''' is new, so a value set here by the caller is only kept once the item is no longer new.
    ''' </summary>
    Private _InsertDt As System.DateTime
    <DataMember()> Public Overridable Property InsertDt() As System.DateTime
        Get
            Return _InsertDt
        End Get
        Set(ByVal Value As System.DateTime)
            _InsertDt = Value
        End Set
    End Property
    Private _ModifyStfpID As System.Guid
    <DataMember()> Public Overridable Property ModifyStfpID() As System.Guid
        Get
            Return _ModifyStfpID
        End Get
        Set(ByVal Value As System.Guid)
            _ModifyStfpID = Value
        End Set
    End Property
    ''' <summary>
    ''' The same convertor stamps ModifyDt with the current UTC time when an item is new or changed.
    ''' An unset DateTime holds DateTime.MinValue, because it cannot be Nothing.
    ''' </summary>
    Private _ModifyDt As System.DateTime
    <DataMember()> Public Overridable Property ModifyDt() As System.DateTime
        Get
            Return _ModifyDt
        End Get
        Set(ByVal Value As System.DateTime)
            _ModifyDt = Value
        End Set
    End Property

    '***** Collection(s) for 2nd level Table Entity
    ' none.

    '***** Collection(s) for 3rd level Table Entity
    ' none.

    '***** Collection(s) for 4th level Table Entity
    ' none.

    '***** Collection(s) for 5th level Table Entity
    ' none.

    '***** Convenience Related Entity Table Property(s) for appropriate Collection Index
    ' none.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

End Class
