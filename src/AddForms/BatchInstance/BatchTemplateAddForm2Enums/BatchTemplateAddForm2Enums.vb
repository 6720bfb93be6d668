Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes
Imports FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddForm2Enums

Namespace AddForms.BatchInstance.BatchTemplateAddForm2Enums

''' <summary>
''' Members take implicit values 0 to 3 in declaration order, so reordering them changes their
''' numbers.
''' </summary>
Public Enum TEMPLATEUSECODE
	[Batch_Entry_And_Import]
	[Batch_Entry_Only]
	[Import_Only]
	[SystemDefined]
End Enum

''' <summary>
''' Same names as in BatchDesignAddFormEnums but a distinct type, so moving between them needs a
''' cast.
''' </summary>
Public Enum TEMPLATEPERMISSIONS_GRANTORDENY As Integer
	[Value2] = 2
	[Granted] = 1
	[Denied] = 0
End Enum
Public Enum CUSTOMIZEPERMISSIONS_GRANTORDENY As Integer
	[Value2] = 2
	[Granted] = 1
	[Denied] = 0
End Enum

End Namespace
