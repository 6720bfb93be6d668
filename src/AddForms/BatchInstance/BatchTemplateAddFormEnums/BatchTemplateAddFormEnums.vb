' Enumerations for a batch template add form, covering template use and grant-or-deny choices for
' template and customize permissions.
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.WebAPI
Imports FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums

Namespace AddForms.BatchInstance.BatchTemplateAddFormEnums

Public Enum TEMPLATEUSECODE
	[Batch_Entry_And_Import]
	[Batch_Entry_Only]
	[Import_Only]
	[SystemDefined]
End Enum

''' <summary>
''' The explicit numbers fix Granted at 1 and Denied at 0, whatever order the members are listed in.
''' </summary>
Public Enum CUSTOMIZEPERMISSIONS_GRANTORDENY
	[Granted] = 1
	[Denied] = 0
	[Value2] = 2
End Enum

Public Enum TEMPLATEPERMISSIONS_GRANTORDENY
	[Granted] = 1
	[Denied] = 0
	[Value2] = 2
End Enum
End Namespace
