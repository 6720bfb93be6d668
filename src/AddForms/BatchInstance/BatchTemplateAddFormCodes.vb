' Converts between the template-use code enumeration and its display text, for filling a pick list
' and reading the choice back. The strings in GetList, GetId and GetDescription must stay
' identical so that each list entry maps to an enum value and back to the same text.
Imports Blackbaud.AppFx.XmlTypes

Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy


Namespace AddForms.BatchInstance

    Public NotInheritable Class BatchTemplateAddFormCodes

        ' disable default constructor
        Private Sub New()
        End Sub

        Public Shared Function TEMPLATEUSECODEVALUES_GetList() As String()
            ' VB array bounds are inclusive, so an upper bound of 3 holds the four entries at
            ' indices 0 to 3.
            Dim list(3) As String
            list(0) = "Batch entry and import"
            list(1) = "Batch entry only"
            list(2) = "Import only"
            list(3) = "System-defined"
            Return list
        End Function

        Public Shared Function TEMPLATEUSECODEVALUES_GetId( _
                    ByVal description As String ) _
                    As BatchTemplateAddFormData.TEMPLATEUSECODEVALUES
            ' Only the exact strings produced by GetList match a case here.
            Select Case description
                Case "Batch entry and import"
                    Return BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                Case "Batch entry only"
                    Return BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                Case "Import only"
                    Return BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Import_Only
                Case "System-defined"
                    Return BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.SystemDefined
                Case Else
                    ' Any other text, including Nothing or an empty string, throws rather than
                    ' falling back to a default.
                    Throw New ArgumentOutOfRangeException("description")
            End Select
        End Function

        Public Shared Function TEMPLATEUSECODEVALUES_GetDescription( _
                    ByVal id As BatchTemplateAddFormData.TEMPLATEUSECODEVALUES ) As String
            Select Case id
                Case BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                    Return "Batch entry and import"
                Case BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                    Return "Batch entry only"
                Case BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Import_Only
                    Return "Import only"
                Case BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.SystemDefined
                    Return "System-defined"
                Case Else
                    ' A value with no case here, such as an integer cast to the enum, yields an
                    ' empty string instead of throwing, unlike GetId.
                    Return String.Empty
            End Select
        End Function

    End Class

End Namespace
