' Defines two serializable data-contract shapes for a question: the editable Question, which
' carries audit stamps and a current and a deleted list of answers, and the slimmer
' QuestionReadonly, which has no audit fields and holds read-only answers. Both derive from
' WICBusinessObject, and each property marked DataMember is included when the object is
' serialized.
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

<DataContract()> _
Public Class Question
    Inherits WICBusinessObject

    <DataMember()> _
    Overridable Property ID() As Guid

    <DataMember()> _
    Overridable Property Sur_ID() As Guid

    <DataMember()> _
    Overridable Property QuestionNr() As Short

    ''' <summary>
    ''' Nullable, so "not set" stays distinct from False.
    ''' </summary>
    <DataMember()> _
    Overridable Property SingleAnsIn() As System.Nullable(Of Boolean)

    <DataMember()> _
    Overridable Property Description() As String

    <DataMember()> _
    Overridable Property Status() As String

    <DataMember()> _
    Overridable Property InsertStfpID() As Guid

    <DataMember()> _
    Overridable Property InsertDt() As Date

    <DataMember()> _
    Overridable Property ModifyStfpID() As Guid

    <DataMember()> _
    Overridable Property ModifyDt() As Date

    <DataMember()> _
    Overridable Property RespondentsNumber() As System.Nullable(Of Integer)

    ''' <summary>
    ''' The "As New" initializer gives a fresh object an empty list. A DataContractSerializer-built
    ''' instance skips constructors, so code reading it should not assume a non-Nothing list.
    ''' </summary>
    <DataMember()> _
    Overridable Property AnswerList() As New ServiceList(Of Answer)

    ''' <summary>
    ''' Holds answers removed by the client, kept apart from AnswerList so a converter can delete
    ''' their rows by ID. This follows the List/DeletedList pairing that RiskDatasetEntity uses.
    ''' </summary>
    <DataMember()> _
    Overridable Property AnswerDeletedList() As New ServiceList(Of Answer)

End Class

''' <summary>
''' Read-only projection of Question without the audit stamps or the respondent count.
''' </summary>
<DataContract()> _
Public Class QuestionReadonly
    Inherits WICBusinessObject

    <DataMember()> _
    Overridable Property ID() As Guid

    <DataMember()> _
    Overridable Property Sur_ID() As Guid

    <DataMember()> _
    Overridable Property QuestionNr() As Short

    <DataMember()> _
    Overridable Property SingleAnsIn() As System.Nullable(Of Boolean)

    <DataMember()> _
    Overridable Property Description() As String

    <DataMember()> _
    Overridable Property Status() As String

    <DataMember()> _
    Overridable Property AnswerReadonlyList() As New ServiceList(Of AnswerReadonly)

    <DataMember()> _
    Overridable Property AnswerReadonlyDeletedList() As New ServiceList(Of AnswerReadonly)

End Class
