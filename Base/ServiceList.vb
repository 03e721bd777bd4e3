Imports System.Runtime.Serialization

Namespace BusinessObjects

    ''' <summary>
    ''' The list that every entity holds and sends. DataContractSerializer writes it as a
    ''' collection of its items.
    ''' </summary>
    <CollectionDataContract()> _
    Public Class ServiceList(Of T)
        Inherits System.Collections.Generic.List(Of T)
    End Class

End Namespace
