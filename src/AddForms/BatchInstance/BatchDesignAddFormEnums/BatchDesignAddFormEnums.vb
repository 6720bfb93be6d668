' Declares two integer enums whose three members take the values 2, 1 and 0.
Namespace AddForms.BatchInstance.BatchDesignAddFormEnums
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
