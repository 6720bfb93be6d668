' Converts the four batch commit options of ImportProcessEditForm3Data between enum values and
' display text, in both directions, and lists that text in display order. Each lookup matches
' whole strings, so the text in GetList, GetId and GetDescription must stay identical.
Namespace EditForms.ImportProcess
Public NotInheritable Class ImportProcessEditForm3Codes
	
	''' <summary>
	''' A private constructor means no instances exist; every member is shared.
	''' </summary>
	Private Sub New()
	End Sub
	
	Public Shared Function BATCHCOMMITOPTIONVALUES_GetList() As String()
		' An upper bound of 3 gives four elements, in the same order as the enum cases below.
		Return New String(3) {"Do nothing", "Validate new batches but do not commit any records", "Commit batches if they have no batch exceptions", "Commit all valid rows from new batches"}
	End Function
	
	Public Shared Function BATCHCOMMITOPTIONVALUES_GetId(ByVal description As String) As ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES
		Select Case description
			Case "Do nothing"
				Return ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Do_Nothing
			Case "Validate new batches but do not commit any records"
				Return ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
			Case "Commit batches if they have no batch exceptions"
				Return ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
			Case "Commit all valid rows from new batches"
				Return ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
			' Any other text, including Nothing or the empty string, throws.
			Case Else
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function
	
	Public Shared Function BATCHCOMMITOPTIONVALUES_GetDescription(ByVal id As ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES) As String
		Select Case id
			Case ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Do_Nothing
				Return "Do nothing"
			Case ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
				Return "Validate new batches but do not commit any records"
			Case ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
				Return "Commit batches if they have no batch exceptions"
			Case ImportProcessEditForm3Data.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
				Return "Commit all valid rows from new batches"
			' An undefined value, such as a cast integer, returns an empty string instead of
			' throwing as GetId does.
			Case Else
				Return String.Empty
		End Select
	End Function
	
End Class
End Namespace
