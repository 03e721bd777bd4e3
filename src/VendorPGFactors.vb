' Represents one vendor's peer-group factor record as a data-contract object derived from
' WICBusinessObject, with one property per column of the VendorPGFactors table.
' VendorPGFactorConvertor fills it from a row and writes it back, reading the isNew and isChanged
' markers to pick insert or update. Required columns map to non-nullable types, optional numbers
' and PG_ID to Nullable, and optional codes to strings that the convertor sets to String.Empty
' when the column is null.
Imports TALMEBEX.Services.Base.BusinessObjects

<System.Runtime.Serialization.DataContractAttribute()> _
Public Class VendorPGFactors
    Inherits WICBusinessObject

#Region " Public Properties "

    ''' <summary>
    ''' Used as the row key: the convertor finds table rows with FindByID on this value when saving
    ''' or deleting.
    ''' </summary>
    Private _ID As System.Guid
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property ID() As System.Guid
        Get
            Return Me._ID
        End Get
        Set(ByVal value As System.Guid)
            Me._ID = value
        End Set
    End Property

    Private _RecordedDt As System.DateTime
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property RecordedDt() As System.DateTime
        Get
            Return Me._RecordedDt
        End Get
        Set(ByVal value As System.DateTime)
            Me._RecordedDt = value
        End Set
    End Property

    Private _Vend_ID As System.Guid
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property Vend_ID() As System.Guid
        Get
            Return Me._Vend_ID
        End Get
        Set(ByVal value As System.Guid)
            Me._Vend_ID = value
        End Set
    End Property

    ''' <summary>
    ''' An empty string here and Nothing are both written as a null column by the convertor.
    ''' </summary>
    Private _PGStoreTypeCd As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property PGStoreTypeCd() As String
        Get
            Return Me._PGStoreTypeCd
        End Get
        Set(ByVal value As String)
            Me._PGStoreTypeCd = value
        End Set
    End Property

    Private _PharmacyIn As Boolean
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property PharmacyIn() As Boolean
        Get
            Return Me._PharmacyIn
        End Get
        Set(ByVal value As Boolean)
            Me._PharmacyIn = value
        End Set
    End Property

    Private _StructureCd As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property StructureCd() As String
        Get
            Return Me._StructureCd
        End Get
        Set(ByVal value As String)
            Me._StructureCd = value
        End Set
    End Property

    ''' <summary>
    ''' A Byte, so only 0 to 255 fit; a null column leaves it without a value.
    ''' </summary>
    Private _NumOfRegisters As System.Nullable(Of Byte)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property NumOfRegisters() As System.Nullable(Of Byte)
        Get
            Return Me._NumOfRegisters
        End Get
        Set(ByVal value As System.Nullable(Of Byte))
            Me._NumOfRegisters = value
        End Set
    End Property

    Private _SqFootage As System.Nullable(Of Integer)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property SqFootage() As System.Nullable(Of Integer)
        Get
            Return Me._SqFootage
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._SqFootage = value
        End Set
    End Property

    ''' <summary>
    ''' Copied to and from the row's _50PercentIn column.
    ''' </summary>
    Private __x0035_0PercentIn As Boolean
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property _x0035_0PercentIn() As Boolean
        Get
            Return Me.__x0035_0PercentIn
        End Get
        Set(ByVal value As Boolean)
            Me.__x0035_0PercentIn = value
        End Set
    End Property

    Private _GeographicCd As String
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property GeographicCd() As String
        Get
            Return Me._GeographicCd
        End Get
        Set(ByVal value As String)
            Me._GeographicCd = value
        End Set
    End Property

    ''' <summary>
    ''' Has three states, no value, Guid.Empty and any other Guid; the convertor loads a null column
    ''' as Guid.Empty and saves both of the first two as null.
    ''' </summary>
    Private _PG_ID As Nullable(Of System.Guid)
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Overridable Property PG_ID As Nullable(Of Guid)
        Get
            Return Me._PG_ID
        End Get
        Set(ByVal value As Nullable(Of Guid))
            Me._PG_ID = value
        End Set
    End Property


#End Region

#Region " Constructor "

    ''' <summary>
    ''' Leaves every field at its default: Guids empty, strings and Nullables Nothing, Booleans
    ''' False.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region


End Class
