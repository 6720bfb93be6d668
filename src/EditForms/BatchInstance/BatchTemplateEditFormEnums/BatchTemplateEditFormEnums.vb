' Enumerations for a batch template edit form, with the add form's members but declared as
' separate types in their own namespace.
Option Strict Off

Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes
Imports FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditFormEnums

Namespace EditForms.BatchInstance.BatchTemplateEditFormEnums

Public Enum TEMPLATEUSECODE
	[Batch_Entry_And_Import]
	[Batch_Entry_Only]
	[Import_Only]
	[SystemDefined]
End Enum

''' <summary>
''' Granted is 1 and Denied is 0 because of the explicit numbers, not the order they are listed in.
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
