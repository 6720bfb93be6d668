' Converts between display strings and enum values for five option sets on
' ImportProcessWizardEditFormData: batch commit, code table, simple data list, search list and
' blank value. Each set has three shared functions. GetList gives the strings in a fixed order,
' GetId turns a string back into its enum value, and GetDescription does the reverse. The three
' must list the same literals, since a string shown from GetList is expected to round-trip through
' GetId.
Option Strict On
Imports Blackbaud.AppFx.WebAPI
Imports FirstClassLibrary.EditForms.ImportProcess
Imports Blackbaud.AppFx.WebAPI.ServiceProxy


Namespace EditForms.ImportProcess

''' <summary>
''' A private constructor and all-Shared members make this a static lookup holder.
''' </summary>
Public NotInheritable Class ImportProcessWizardEditFormCodes

    Private Sub New()
    End Sub


    Public Shared Function BATCHCOMMITOPTIONVALUES_GetList() As String()
        ' VB array bounds are upper limits, so values(3) holds four entries, indices 0 to 3, one
        ' per batch commit option.
        Dim values(3) As String

        values(0) = "Do nothing"
        values(1) = "Validate new batches but do not commit any records"
        values(2) = "Commit batches if they have no batch exceptions"
        values(3) = "Commit all valid rows from new batches"

        Return values
    End Function


    ''' <summary>
    ''' The match is against the exact literals in the list, so an empty string or any text not
    ''' among the four throws ArgumentOutOfRangeException rather than falling back to a default. For
    ''' example, "Commit batches if they have no batch exceptions" returns
    ''' Commit_Batches_If_They_Have_No_Batch_Exceptions.
    ''' </summary>
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetId(description As String) As ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES
        Select Case description
            Case "Do nothing"
                Return ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
            Case "Validate new batches but do not commit any records"
                Return ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            Case "Commit batches if they have no batch exceptions"
                Return ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
            Case "Commit all valid rows from new batches"
                Return ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function


    ''' <summary>
    ''' An enum variable can hold a number cast in with no named member, and such a value returns
    ''' String.Empty instead of throwing. Passing that empty string on to GetId would then throw.
    ''' </summary>
    Public Shared Function BATCHCOMMITOPTIONVALUES_GetDescription(id As ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES) As String
        Select Case id
            Case ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                Return "Do nothing"
            Case ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                Return "Validate new batches but do not commit any records"
            Case ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                Return "Commit batches if they have no batch exceptions"
            Case ImportProcessWizardEditFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                Return "Commit all valid rows from new batches"
            Case Else
                Return String.Empty
        End Select
    End Function


    Public Shared Function CODETABLEOPTIONVALUES_GetList() As String()
        ' Two entries, indices 0 and 1.
        Dim values(1) As String

        values(0) = "Translation"
        values(1) = "ID"

        Return values
    End Function


    ''' <summary>
    ''' Uses the same two literals as SIMPLEDATALISTOPTIONVALUES but returns a different enum type,
    ''' so the GetId for the set the value belongs to must be called.
    ''' </summary>
    Public Shared Function CODETABLEOPTIONVALUES_GetId(description As String) As ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES
        Select Case description
            Case "Translation"
                Return ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES.Translation
            Case "ID"
                Return ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES.ID
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function


    ''' <summary>
    ''' Unnamed enum values fall to String.Empty, as in the batch commit version.
    ''' </summary>
    Public Shared Function CODETABLEOPTIONVALUES_GetDescription(id As ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES) As String
        Select Case id
            Case ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES.Translation
                Return "Translation"
            Case ImportProcessWizardEditFormData.CODETABLEOPTIONVALUES.ID
                Return "ID"
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Same strings in the same order as the code table list, but bound to the simple data list
    ''' enum.
    ''' </summary>
    Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetList() As String()
        Dim values(1) As String

        values(0) = "Translation"
        values(1) = "ID"

        Return values
    End Function


    ''' <summary>
    ''' Any string other than "Translation" or "ID" throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetId(description As String) As ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES
        Select Case description
            Case "Translation"
                Return ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES.Translation
            Case "ID"
                Return ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES.ID
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function


    ''' <summary>
    ''' Values without a named member return String.Empty.
    ''' </summary>
    Public Shared Function SIMPLEDATALISTOPTIONVALUES_GetDescription(id As ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES) As String
        Select Case id
            Case ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES.Translation
                Return "Translation"
            Case ImportProcessWizardEditFormData.SIMPLEDATALISTOPTIONVALUES.ID
                Return "ID"
            Case Else
                Return String.Empty
        End Select
    End Function


    Public Shared Function SEARCHLISTOPTIONVALUES_GetList() As String()
        ' Unlike the two lists above, "ID" comes first here, so list positions cannot be shared
        ' between these option sets.
        Dim values(1) As String

        values(0) = "ID"
        values(1) = "Quick find"

        Return values
    End Function


    ''' <summary>
    ''' "Quick find" maps to Quick_Find. The literal's spacing and case are matched as written.
    ''' </summary>
    Public Shared Function SEARCHLISTOPTIONVALUES_GetId(description As String) As ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES
        Select Case description
            Case "ID"
                Return ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES.ID
            Case "Quick find"
                Return ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES.Quick_Find
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function


    ''' <summary>
    ''' Values without a named member return String.Empty.
    ''' </summary>
    Public Shared Function SEARCHLISTOPTIONVALUES_GetDescription(id As ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES) As String
        Select Case id
            Case ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES.ID
                Return "ID"
            Case ImportProcessWizardEditFormData.SEARCHLISTOPTIONVALUES.Quick_Find
                Return "Quick find"
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Index 0 leaves the field blank, and index 1 is the batch-default choice. Position gives no
    ''' enum value itself, so convert through GetId.
    ''' </summary>
    Public Shared Function BLANKVALUEOPTIONVALUES_GetList() As String()
        Dim values(1) As String

        values(0) = "Blank value"
        values(1) = "Default value from batch"

        Return values
    End Function


    ''' <summary>
    ''' Only these two exact strings are accepted. Anything else, including an empty string, throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function BLANKVALUEOPTIONVALUES_GetId(description As String) As ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES
        Select Case description
            Case "Blank value"
                Return ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES.Blank_Value
            Case "Default value from batch"
                Return ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
            Case Else
                Throw New System.ArgumentOutOfRangeException("description")
        End Select
    End Function


    ''' <summary>
    ''' The last converter follows the same rule: values without a named member return String.Empty,
    ''' so GetId(GetDescription(x)) round-trips only for named values.
    ''' </summary>
    Public Shared Function BLANKVALUEOPTIONVALUES_GetDescription(id As ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES) As String
        Select Case id
            Case ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES.Blank_Value
                Return "Blank value"
            Case ImportProcessWizardEditFormData.BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
                Return "Default value from batch"
            Case Else
                Return String.Empty
        End Select
    End Function

End Class

End Namespace
