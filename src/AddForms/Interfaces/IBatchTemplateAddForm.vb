Namespace AddForms.Interfaces
    ''' <summary>
    ''' Marks the batch template add form; it asks for no members.
    ''' </summary>
    Public Interface IBatchTemplateAddForm
    End Interface
End Namespace
