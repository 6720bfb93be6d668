' Converts the batch commit option enum of ImportProcessAddFormData to and from the English labels
' shown to users. GetList supplies the four labels for a picker, GetId turns a chosen label back
' into the enum, and GetDescription does the reverse. All three hold the same literal strings, so
' a label edited in one must be edited in the others, or GetId will reject it.
Namespace AddForms.ImportProcess
Public NotInheritable Class ImportProcessAddFormCodes

    Private Sub New()
    End Sub

    Public Shared Function BATCHCOMMITOPTIONVALUES_GetList() As String()
        Return New String() {"Do nothing", _
                             "Validate new batches but do not commit any records", _
                             "Commit batches if they have no batch exceptions", _
                             "Commit all valid rows from new batches"}
    End Function

    ''' <summary>
    ''' Matching is exact, and case-sensitive under the default binary Option Compare. Any other
    ''' text, including Nothing or a label with an extra space, throws ArgumentOutOfRangeException
    ''' naming the parameter.
    ''' </summary>
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetId(description As String) As ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES
        Select Case description
            Case "Do nothing"
                Return ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
            Case "Validate new batches but do not commit any records"
                Return ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            Case "Commit batches if they have no batch exceptions"
                Return ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
            Case "Commit all valid rows from new batches"
                Return ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
            Case Else
                Throw New ArgumentOutOfRangeException("description")
        End Select
        
    End Function

    ''' <summary>
    ''' Unlike GetId, an undefined value, such as an out-of-range integer cast to the enum, returns
    ''' an empty string instead of throwing.
    ''' </summary>
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetDescription(id As ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES) As String
        Select Case id
            Case ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                Return "Do nothing"
            Case ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                Return "Validate new batches but do not commit any records"
            Case ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                Return "Commit batches if they have no batch exceptions"
            Case ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                Return "Commit all valid rows from new batches"
            Case Else
                Return String.Empty
        End Select
        
    End Function

End Class
End Namespace
