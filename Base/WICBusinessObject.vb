Imports System.Runtime.Serialization

Namespace BusinessObjects

    ''' <summary>
    ''' Base of every business object. The caller sets isNew and isChanged; each convertor reads
    ''' them to add, update or skip the object's row.
    ''' </summary>
    <DataContract()> _
    Public Class WICBusinessObject

        <DataMember()> _
        Public Overridable Property isNew() As Boolean

        <DataMember()> _
        Public Overridable Property isChanged() As Boolean

    End Class

End Namespace
