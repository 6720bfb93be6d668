' Converts between the template-use codes of batch template edit data and their display text.
' GetList supplies the four texts in a fixed order for a picker. GetId turns a chosen text back
' into its enum value, and GetDescription does the reverse, so all three must be changed together
' whenever a text or a value changes.
Imports System

Namespace EditForms.BatchInstance
    Public NotInheritable Class BatchTemplateEditFormCodes
        ''' <summary>
        ''' Private so the shared members are reached only through the class name and no instance is
        ''' ever made.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        Public Shared Function TEMPLATEUSECODEVALUES_GetList() As String()
            ' Upper bound 3 gives four slots, one for each description that GetId matches.
            Dim data As String() = New String(3) {}
            data(0) = "Batch entry and import"
            data(1) = "Batch entry only"
            data(2) = "Import only"
            data(3) = "System-defined"
            Return data
        End Function

        Public Shared Function TEMPLATEUSECODEVALUES_GetId(ByVal description As String) As FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES
            ' The text must match one case label exactly; for example "Import only" gives
            ' Import_Only, while the same text with a trailing space falls through to the
            ' exception.
            Select Case description
                Case "Batch entry and import"
                    Return FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                Case "Batch entry only"
                    Return FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                Case "Import only"
                    Return FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Import_Only
                Case "System-defined"
                    Return FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.SystemDefined
                Case Else
                    ' Throwing instead of returning a default keeps an unknown text from quietly
                    ' becoming a valid code.
                    Throw New ArgumentOutOfRangeException("description")
            End Select

        End Function

        Public Shared Function TEMPLATEUSECODEVALUES_GetDescription(ByVal id As FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES) As String
            Select Case id
                Case FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                    Return "Batch entry and import"
                Case FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                    Return "Batch entry only"
                Case FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Import_Only
                    Return "Import only"
                Case FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.SystemDefined
                    Return "System-defined"
                ' Any value without a case, such as an integer cast to the enum outside its named
                ' members, returns an empty string instead of throwing, unlike GetId.
                Case Else
                    Return String.Empty
            End Select

        End Function

    End Class

End Namespace
