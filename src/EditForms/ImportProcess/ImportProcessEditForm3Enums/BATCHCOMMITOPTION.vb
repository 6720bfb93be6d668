' Commit choice for an import process edit form.
Option Strict Off

Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes
Imports FirstClassLibrary.EditForms.ImportProcess.ImportProcessEditForm3Enums

Namespace EditForms.ImportProcess.ImportProcessEditForm3Enums

''' <summary>
''' Declaration order sets the values, from Do_Nothing at 0 to
''' Commit_All_Valid_Rows_From_New_Batches at 3.
''' </summary>
Public Enum BATCHCOMMITOPTION
	[Do_Nothing]
	[Validate_New_Batches_But_Do_Not_Commit_Any_Records]
	[Commit_Batches_If_They_Have_No_Batch_Exceptions]
	[Commit_All_Valid_Rows_From_New_Batches]
End Enum

End Namespace
