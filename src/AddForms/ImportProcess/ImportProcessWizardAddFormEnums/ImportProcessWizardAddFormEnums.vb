' Option enums for an import process wizard add form, covering how batches are committed and how
' blank values, code tables, search lists and simple data lists are handled.
Option Strict Off

Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes
Imports FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums

Namespace AddForms.ImportProcess.ImportProcessWizardAddFormEnums

Public Enum BATCHCOMMITOPTION
	[Do_Nothing]
	[Validate_New_Batches_But_Do_Not_Commit_Any_Records]
	[Commit_Batches_If_They_Have_No_Batch_Exceptions]
	[Commit_All_Valid_Rows_From_New_Batches]
End Enum

Public Enum BLANKVALUEOPTION
	[Blank_Value]
	[Default_Value_From_Batch]
End Enum

Public Enum CODETABLEOPTION
	[Translation]
	[ID]
End Enum

''' <summary>
''' Here ID comes first and so is 0, while in CODETABLEOPTION and SIMPLEDATALISTOPTION ID is 1.
''' </summary>
Public Enum SEARCHLISTOPTION
	[ID]
	[Quick_Find]
End Enum

Public Enum SIMPLEDATALISTOPTION
	[Translation]
	[ID]
End Enum

End Namespace
