''' <summary>
''' Record-only view of the IMTATODO fields, with no table operations; Clone is typed to return this
''' interface.
''' </summary>
Public Interface IMTATODORecord

    Property lUniqueID() As Integer

    Property dDueDate() As Integer

    Property lBatch() As Integer

    Property sComplete() As String

    Property sOnHold() As String

    Property sNotes() As String

    Property lVarNoteId() As Integer

    Function Clone() As IMTATODORecord

End Interface
