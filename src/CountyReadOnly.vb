' A serializable county record holding a name, its own ID, a state ID, local and postal numbers,
' and a status string. It inherits WICBusinessObject. Despite the ReadOnly name, every property
' has a public Overridable setter that simply stores the value, and all six are marked DataMember,
' so each one crosses the service boundary.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class CountyReadOnly
    Inherits WICBusinessObject
#Region " Property Variables "
    Private _Name As String
    Private _ID As Guid
    Private _State_ID As Guid
    ''' <summary>
    ''' County_Loc_Num is nullable and can be left unset. County_Post_Num is a plain Integer, so an
    ''' unset postal number reads as 0 and cannot be told apart from a real 0.
    ''' </summary>
    Private _County_Loc_Num As Integer?
    Private _County_Post_Num As Integer
Private _Status As String
#End Region

#Region " Public Properties "
<DataMember()> _
Public Overridable Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal Value As Guid)
            _ID = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property State_ID() As Guid
        Get
            Return _State_ID
        End Get
        Set(ByVal Value As Guid)
            _State_ID = Value
        End Set
    End Property
    <DataMember()> _
    Public Overridable Property County_Loc_Num() As Integer?
        Get
            Return _County_Loc_Num
        End Get
        Set(ByVal Value As Integer?)
            _County_Loc_Num = Value
        End Set
    End Property
<DataMember()> _
    Public Overridable Property County_Post_Num() As Integer
        Get
            Return _County_Post_Num
        End Get
        Set(ByVal Value As Integer)
            _County_Post_Num = Value
        End Set
    End Property
<DataMember()> _
Public Overridable Property Status() As String
Get
Return _Status
End Get
Set(ByVal Value As String)
_Status = Value
End Set
End Property
#End Region

End Class
