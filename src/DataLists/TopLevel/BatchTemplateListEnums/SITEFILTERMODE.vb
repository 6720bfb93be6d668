' Site filter choice for a batch template list.
Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes
Imports FirstClassLibrary.DataLists.TopLevel.BatchTemplateListEnums

Namespace DataLists.TopLevel.BatchTemplateListEnums

''' <summary>
''' Values 0 to 3 follow declaration order, with All_Sites as 0.
''' </summary>
Public Enum SITEFILTERMODE
	[All_Sites]
	[My_Site]
	[My_SiteS_Branch]
	[Selected_Sites]
End Enum

End Namespace
