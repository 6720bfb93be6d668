' Converts between display strings and the values of enums nested in
' ImportProcessWizardAddFormData for five option sets. Each set has three functions: GetList
' returns every description in a fixed order, GetId turns a description into its enum value, and
' GetDescription turns a value back into text. Each description string appears three times per
' set, in GetList, in GetId and in GetDescription. Changing the wording in only one place breaks
' the round trip. Unknown input is handled differently in each direction: GetId throws, while
' GetDescription returns an empty string.
Option Explicit On

Imports FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormData

Namespace AddForms.ImportProcess
Public NotInheritable Class ImportProcessWizardAddFormCodes
	Private Sub New
	End Sub

	''' <summary>
	''' A new array is built on every call, so a caller that changes the returned array does not
	''' affect later calls.
	''' </summary>
	Public Shared Function BATCHCOMMITOPTIONVALUES_GetList() As String()
		Return New String() _
			{ _
				"Do nothing", _
				"Validate new batches but do not commit any records", _
				"Commit batches if they have no batch exceptions", _
				"Commit all valid rows from new batches" _
			}
	End Function
	
	Public Shared Function BATCHCOMMITOPTIONVALUES_GetId(ByVal description As String) As BATCHCOMMITOPTIONVALUES
		' The description must equal one of the listed strings. For example, "Commit batches if
		' they have no batch exceptions" gives Commit_Batches_If_They_Have_No_Batch_Exceptions,
		' and passing that value to GetDescription gives back the same string.
		Select Case description
			Case "Do nothing"
				Return BATCHCOMMITOPTIONVALUES.Do_Nothing
			Case "Validate new batches but do not commit any records"
				Return BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
			Case "Commit batches if they have no batch exceptions"
				Return BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
			Case "Commit all valid rows from new batches"
				Return BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
		
			Case Else
				' Unrecognised text, including an empty string, throws an exception that names the
				' parameter instead of falling back to a default value.
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function

	Public Shared Function BATCHCOMMITOPTIONVALUES_GetDescription(ByVal id As BATCHCOMMITOPTIONVALUES) As String
		Select Case id
			Case BATCHCOMMITOPTIONVALUES.Do_Nothing
				Return "Do nothing"
			Case BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
				Return "Validate new batches but do not commit any records"
			Case BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
				Return "Commit batches if they have no batch exceptions"
			Case BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
				Return "Commit all valid rows from new batches"

			Case Else
				' A value that is none of the four named members, such as an integer cast to this
				' enum, returns an empty string rather than throwing.
				Return String.Empty
		End Select
	End Function
	
	''' <summary>
	''' This set uses the same two strings as the SIMPLEDATALISTOPTIONVALUES set, but the two enum
	''' types are separate. The text alone does not show which enum it belongs to, so the caller
	''' must use the matching GetId.
	''' </summary>
	Public Shared Function CODETABLEOPTIONVALUES_GetList() As String()
		Return New String() _
			{ _
				"Translation", _
				"ID" _
			}
	End Function
	
	Public Shared Function CODETABLEOPTIONVALUES_GetId(ByVal description As String) As CODETABLEOPTIONVALUES
		Select Case description
			Case "Translation"
				Return CODETABLEOPTIONVALUES.Translation
			Case "ID"
				Return CODETABLEOPTIONVALUES.ID
		
			Case Else
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function

	Public Shared Function CODETABLEOPTIONVALUES_GetDescription(ByVal id As CODETABLEOPTIONVALUES) As String
		Select Case id
			Case CODETABLEOPTIONVALUES.Translation
				Return "Translation"
			Case CODETABLEOPTIONVALUES.ID
				Return "ID"

			Case Else
				Return String.Empty
		End Select
	End Function
	
	Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetList() As String()
		Return New String() _
			{ _
				"Translation", _
				"ID" _
			}
	End Function
	
	Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetId(ByVal description As String) As SIMPLEDATALISTOPTIONVALUES
		Select Case description
			Case "Translation"
				Return SIMPLEDATALISTOPTIONVALUES.Translation
			Case "ID"
				Return SIMPLEDATALISTOPTIONVALUES.ID
		
			Case Else
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function

	Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetDescription(ByVal id As SIMPLEDATALISTOPTIONVALUES) As String
		Select Case id
			Case SIMPLEDATALISTOPTIONVALUES.Translation
				Return "Translation"
			Case SIMPLEDATALISTOPTIONVALUES.ID
				Return "ID"

			Case Else
				Return String.Empty
		End Select
	End Function
	
	''' <summary>
	''' This list puts "ID" first, while the two Translation/ID sets above put "Translation" first.
	''' </summary>
	Public Shared Function SEARCHLISTOPTIONVALUES_GetList() As String()
		Return New String() _
			{ _
				"ID", _
				"Quick find" _
			}
	End Function
	
	Public Shared Function SEARCHLISTOPTIONVALUES_GetId(ByVal description As String) As SEARCHLISTOPTIONVALUES
		Select Case description
			Case "ID"
				Return SEARCHLISTOPTIONVALUES.ID
			Case "Quick find"
				Return SEARCHLISTOPTIONVALUES.Quick_Find
		
			Case Else
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function

	Public Shared Function SEARCHLISTOPTIONVALUES_GetDescription(ByVal id As SEARCHLISTOPTIONVALUES) As String
		Select Case id
			Case SEARCHLISTOPTIONVALUES.ID
				Return "ID"
			Case SEARCHLISTOPTIONVALUES.Quick_Find
				Return "Quick find"

			Case Else
				Return String.Empty
		End Select
	End Function
	
	''' <summary>
	''' These descriptions choose between a blank value and the batch's default value.
	''' </summary>
	Public Shared Function BLANKVALUEOPTIONVALUES_GetList() As String()
		Return New String() _
			{ _
				"Blank value", _
				"Default value from batch" _
			}
	End Function
	
	Public Shared Function BLANKVALUEOPTIONVALUES_GetId(ByVal description As String) As BLANKVALUEOPTIONVALUES
		Select Case description
			Case "Blank value"
				Return BLANKVALUEOPTIONVALUES.Blank_Value
			Case "Default value from batch"
				Return BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
		
			Case Else
				Throw New ArgumentOutOfRangeException("description")
		End Select
	End Function

	Public Shared Function BLANKVALUEOPTIONVALUES_GetDescription(ByVal id As BLANKVALUEOPTIONVALUES) As String
		Select Case id
			Case BLANKVALUEOPTIONVALUES.Blank_Value
				Return "Blank value"
			Case BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
				Return "Default value from batch"

			Case Else
				Return String.Empty
		End Select
	End Function
	
End Class
End Namespace
