Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

''' <summary>
''' One answer to a Question. Answers carry insert stamps only, with no modify fields.
''' </summary>
<DataContract()> _
Public Class Answer
    Inherits WICBusinessObject

    <DataMember()> _
    Overridable Property ID() As Guid

    <DataMember()> _
    Overridable Property Qst_ID() As Guid

    <DataMember()> _
    Overridable Property AnswerNr() As Short

    <DataMember()> _
    Overridable Property AnswerDc() As String

    <DataMember()> _
    Overridable Property Status() As String

    <DataMember()> _
    Overridable Property InsertStfpID() As Guid

    <DataMember()> _
    Overridable Property InsertDt() As Date

    <DataMember()> _
    Overridable Property NbrResponses() As System.Nullable(Of Integer)

End Class

''' <summary>
''' Read-only shape of an answer, held by QuestionReadonly.
''' </summary>
<DataContract()> _
Public Class AnswerReadonly
    Inherits WICBusinessObject

    <DataMember()> _
    Overridable Property ID() As Guid

    <DataMember()> _
    Overridable Property Qst_ID() As Guid

    <DataMember()> _
    Overridable Property AnswerNr() As Short

    <DataMember()> _
    Overridable Property AnswerDc() As String

    <DataMember()> _
    Overridable Property Status() As String

End Class
