' Maps the four batch commit options between their display strings and the BATCHCOMMITOPTIONVALUES
' enum of ImportProcessFromBatchTemplateAddFormData. GetList supplies the strings in a fixed order
' for a picker, GetId turns a chosen string back into its enum value, and GetDescription goes the
' other way, so the same four literals must stay identical across all three methods.
Namespace AddForms.ImportProcess
Public NotInheritable Class ImportProcessFromBatchTemplateAddFormCodes
    
    Private Sub New()
        
    End Sub
    
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetList() As String()
        ' New String(3) allocates indexes 0 through 3, which gives four slots, so adding an option
        ' means raising this bound and adding matching cases in both methods below.
        Dim list = New String(3){}
        list(0) = "Do nothing"
        list(1) = "Validate new batches but do not commit any records"
        list(2) = "Commit batches if they have no batch exceptions"
        list(3) = "Commit all valid rows from new batches"
        Return list
    End Function
    
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetId(ByVal description As String) As ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES
        Select Case description
            Case "Do nothing"
                Return ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
            Case "Validate new batches but do not commit any records"
                Return ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            Case "Commit batches if they have no batch exceptions"
                Return ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
            Case "Commit all valid rows from new batches"
                Return ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
            ' Any string that matches none of the four cases, including Nothing, throws
            ' ArgumentOutOfRangeException naming the description parameter rather than falling
            ' back to a default.
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function
    
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetDescription(ByVal id As ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES) As String
        Select Case id
            Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                Return "Do nothing"
            Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                Return "Validate new batches but do not commit any records"
            Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                Return "Commit batches if they have no batch exceptions"
            Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                Return "Commit all valid rows from new batches"
            ' Unlike GetId, an unknown value does not throw: an integer cast to the enum that
            ' matches no case yields String.Empty.
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
End Namespace
