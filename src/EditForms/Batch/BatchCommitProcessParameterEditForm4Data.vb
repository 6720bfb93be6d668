Imports System
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms

Imports bcppef = FirstClassLibrary.EditForms.Batch.BatchCommitProcessParameterEditForm4
Imports ADF = Blackbaud.AppFx.DataListUtility

Namespace EditForms.Batch
	''' <summary>
	''' Data object holding one property per form field. SetValues fills it and ToDataFormItem turns
	''' it back into a DataFormItem. A property that is Nothing was never loaded or set, which is
	''' distinct from False or an empty string.
	''' </summary>
	<CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BatchCommitProcessParameterEditForm4Data
		Inherits EditFormData

		''' <summary>Default ctor. </summary>
		Public Sub New()
			' The cast picks the base constructor overload that takes a String record ID. The
			' object starts with no record ID and every property Nothing.
			MyBase.New(CType(Nothing, String))
		End Sub

		''' <summary>Returns an initialized instance of this data object</summary>
		Friend Sub New(ByVal reply As WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As WebAPI.ServiceProxy.DataFormLoadRequest)
			' request must not be Nothing, because its RecordID is read before any check. reply
			' may be Nothing.
			MyBase.New(request.RecordID)
			' A missing reply or DataFormItem yields an object that carries only the record ID,
			' with all properties left Nothing.
			If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
				Me.SetValues(reply.DataFormItem)
			End If
		End Sub

		''' <summary>Initializes an instance of the data object with a <see cref="DataFormItem"/>.</summary>
		''' <param name="dfi">DataFormItem containing data to initialize this object with.</param>
		Public Sub New(ByVal dfi As DataFormItem)
			MyBase.New()
			' A Nothing item gives an empty object instead of an exception.
			If dfi IsNot Nothing Then
				Me.SetValues(dfi)
			End If
		End Sub

		''' <summary>Initializes an instance of the data object using data from XML.</summary>
		''' <param name="dataFormItemXml">Serialized DataFormItem data to initialize this object with.</param>
		Public Sub New(ByVal dataFormItemXml As String)
			' The XML is parsed by the base class, not in this class.
			MyBase.SetValuesFromDataFormItem(dataFormItemXml)
		End Sub

		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _CREATEOUTPUTIDSET As Boolean?
		Public Property CREATEOUTPUTIDSET() As Boolean?
			Get
				Return _CREATEOUTPUTIDSET
			End Get
			Set(value As Boolean?)
				_CREATEOUTPUTIDSET = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _OUTPUTIDSETNAME As String
		Public Property OUTPUTIDSETNAME() As String
			Get
				Return _OUTPUTIDSETNAME
			End Get
			Set(value As String)
				_OUTPUTIDSETNAME = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _OVERWRITEOUTPUTIDSET As Boolean?
		Public Property OVERWRITEOUTPUTIDSET() As Boolean?
			Get
				Return _OVERWRITEOUTPUTIDSET
			End Get
			Set(value As Boolean?)
				_OVERWRITEOUTPUTIDSET = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _CREATEEXCEPTIONBATCH As Boolean?
		Public Property CREATEEXCEPTIONBATCH() As Boolean?
			Get
				Return _CREATEEXCEPTIONBATCH
			End Get
			Set(value As Boolean?)
				_CREATEEXCEPTIONBATCH = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _EXCEPTIONBATCHNAME As String
		Public Property EXCEPTIONBATCHNAME() As String
			Get
				Return _EXCEPTIONBATCHNAME
			End Get
			Set(value As String)
				_EXCEPTIONBATCHNAME = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _PURGEBATCH As Boolean?
		Public Property PURGEBATCH() As Boolean?
			Get
				Return _PURGEBATCH
			End Get
			Set(value As Boolean?)
				_PURGEBATCH = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _BATCHNUMBER As String
		Public Property BATCHNUMBER() As String
			Get
				Return _BATCHNUMBER
			End Get
			Set(value As String)
				_BATCHNUMBER = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _CREATECONTROLREPORT As Boolean?
		Public Property CREATECONTROLREPORT() As Boolean?
			Get
				Return _CREATECONTROLREPORT
			End Get
			Set(value As Boolean?)
				_CREATECONTROLREPORT = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _VALIDATEBATCH As Boolean?
		Public Property VALIDATEBATCH() As Boolean?
			Get
				Return _VALIDATEBATCH
			End Get
			Set(value As Boolean?)
				_VALIDATEBATCH = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _CHECKFORDUPLICATERECORDS As Boolean?
		Public Property CHECKFORDUPLICATERECORDS() As Boolean?
			Get
				Return _CHECKFORDUPLICATERECORDS
			End Get
			Set(value As Boolean?)
				_CHECKFORDUPLICATERECORDS = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS As Boolean?
		Public Property BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS() As Boolean?
			Get
				Return _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS
			End Get
			Set(value As Boolean?)
				_BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _TOTALSMATCH As Boolean?
		Public Property TOTALSMATCH() As Boolean?
			Get
				Return _TOTALSMATCH
			End Get
			Set(value As Boolean?)
				_TOTALSMATCH = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _INCLUDEEXCEPTIONPREFIX As Boolean?
		Public Property INCLUDEEXCEPTIONPREFIX() As Boolean?
			Get
				Return _INCLUDEEXCEPTIONPREFIX
			End Get
			Set(value As Boolean?)
				_INCLUDEEXCEPTIONPREFIX = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _EXCEPTIONPREFIX As String
		Public Property EXCEPTIONPREFIX() As String
			Get
				Return _EXCEPTIONPREFIX
			End Get
			Set(value As String)
				_EXCEPTIONPREFIX = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _ORIGINALBATCHNUMBER As String
		Public Property ORIGINALBATCHNUMBER() As String
			Get
				Return _ORIGINALBATCHNUMBER
			End Get
			Set(value As String)
				_ORIGINALBATCHNUMBER = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _EXCEPTIONLEVEL As Integer?
		Public Property EXCEPTIONLEVEL() As Integer?
			Get
				Return _EXCEPTIONLEVEL
			End Get
			Set(value As Integer?)
				_EXCEPTIONLEVEL = value
			End Set
		End Property
		' This code is generated. Only changes to the property's "get" and "set" accessor should be made in this generated code.
		' Changes to the property's name, type or existence should be made in the data form spec.
		' Use the "Edit Form" action to update the data form and then regenerate the proxy.
		' See web utility class, BatchCommitProcessParameterEditForm4, for usage information.
		Dim _EXCEPTIONBATCHNUMBERCODE As Byte?
		Public Property EXCEPTIONBATCHNUMBERCODE() As Byte?
			Get
				Return _EXCEPTIONBATCHNUMBERCODE
			End Get
			Set(value As Byte?)
				_EXCEPTIONBATCHNUMBERCODE = value
			End Set
		End Property

		''' <summary />
		Public Overrides ReadOnly Property DataFormInstanceID() As Guid
			Get
				' The spec ID is read from the web utility class through the bcppef alias, so both
				' classes always name the same form.
				Return bcppef.SpecId
			End Get
		End Property

		''' <summary>Returns an instance of a <see cref="DataFormItem"/> based on the current object values.</summary>
		''' <returns>DataFormItem object containing the values stored in this object.</returns>
		Public Overrides Function ToDataFormItem() As DataFormItem
			' Only the fields written in BuildDataFormItemForSave appear in the returned item.
			Return BuildDataFormItemForSave()
		End Function

		''' <summary>
		''' Copies fields from dfi into the properties. A field absent from dfi leaves its property
		''' unchanged, so calling this on a filled object merges rather than replaces. dfi must not
		''' be Nothing; the constructors check for that before calling.
		''' </summary>
		Friend Sub SetValues(ByVal dfi As DataFormItem)
			Dim setObj As Object = Nothing
			Dim dataFormFieldValue As DataFormFieldValue = Nothing
			Dim valueAsString As String = Nothing
			Dim valueAsBool As Boolean = False
			Dim valueAsByte As Byte

			' *** CREATEOUTPUTIDSET ***
			If dfi.TryGetValueForPropertyAssignment("CREATEOUTPUTIDSET", valueAsBool) Then
				' A Boolean field found in dfi always lands as True or False, never Nothing,
				' because valueAsBool is a plain Boolean.
				Me.CREATEOUTPUTIDSET = valueAsBool
			End If

			' *** OUTPUTIDSETNAME ***
			valueAsString = Nothing
			' Each try starts from a cleared variable, and only a True result assigns the
			' property.
			If dfi.TryGetValueForPropertyAssignment("OUTPUTIDSETNAME", valueAsString) Then
				Me.OUTPUTIDSETNAME = valueAsString
			End If

			' *** OVERWRITEOUTPUTIDSET ***
			valueAsBool = Nothing
			' In VB, Nothing assigned to a Boolean is False, so the reset above restarts the
			' variable at False for each field.
			If dfi.TryGetValueForPropertyAssignment("OVERWRITEOUTPUTIDSET", valueAsBool) Then
				Me.OVERWRITEOUTPUTIDSET = valueAsBool
			End If

			' *** CREATEEXCEPTIONBATCH ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", valueAsBool) Then
				Me.CREATEEXCEPTIONBATCH = valueAsBool
			End If

			' *** EXCEPTIONBATCHNAME ***
			valueAsString = Nothing
			If dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNAME", valueAsString) Then
				Me.EXCEPTIONBATCHNAME = valueAsString
			End If

			' *** PURGEBATCH ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("PURGEBATCH", valueAsBool) Then
				Me.PURGEBATCH = valueAsBool
			End If

			' *** BATCHNUMBER ***
			valueAsString = Nothing
			If dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", valueAsString) Then
				Me.BATCHNUMBER = valueAsString
			End If

			' *** CREATECONTROLREPORT ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", valueAsBool) Then
				Me.CREATECONTROLREPORT = valueAsBool
			End If

			' *** VALIDATEBATCH ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("VALIDATEBATCH", valueAsBool) Then
				Me.VALIDATEBATCH = valueAsBool
			End If

			' *** CHECKFORDUPLICATERECORDS ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATERECORDS", valueAsBool) Then
				Me.CHECKFORDUPLICATERECORDS = valueAsBool
			End If

			' *** BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS", valueAsBool) Then
				Me.BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = valueAsBool
			End If

			' *** TOTALSMATCH ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("TOTALSMATCH", valueAsBool) Then
				Me.TOTALSMATCH = valueAsBool
			End If

			' *** INCLUDEEXCEPTIONPREFIX ***
			valueAsBool = Nothing
			If dfi.TryGetValueForPropertyAssignment("INCLUDEEXCEPTIONPREFIX", valueAsBool) Then
				Me.INCLUDEEXCEPTIONPREFIX = valueAsBool
			End If

			' *** EXCEPTIONPREFIX ***
			valueAsString = Nothing
			If dfi.TryGetValueForPropertyAssignment("EXCEPTIONPREFIX", valueAsString) Then
				Me.EXCEPTIONPREFIX = valueAsString
			End If

			' *** ORIGINALBATCHNUMBER ***
			valueAsString = Nothing
			If dfi.TryGetValueForPropertyAssignment("ORIGINALBATCHNUMBER", valueAsString) Then
				Me.ORIGINALBATCHNUMBER = valueAsString
			End If

			' *** EXCEPTIONLEVEL ***
			setObj = Nothing
			dataFormFieldValue = Nothing
			' This field is read by hand because its value may arrive either as a String or as a
			' number. Both cases are handled below.
			If dfi.TryGetValue("EXCEPTIONLEVEL", dataFormFieldValue) Then
				If dataFormFieldValue IsNot Nothing Then
					setObj = dataFormFieldValue.Value
					' Nothing or DBNull leaves EXCEPTIONLEVEL at its previous value rather than
					' clearing it.
					If Not (setObj Is Nothing OrElse setObj Is DBNull.Value) Then
						If TypeOf setObj Is String Then
							' A String value is converted with DataListStringValueToInt.
							Me.EXCEPTIONLEVEL = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(setObj, String))
						Else
							' Any value that is not a String is cast straight to Integer?.
							Me.EXCEPTIONLEVEL = CType(setObj, Nullable(Of Int32))
						End If
					End If
				End If
			End If

			' *** EXCEPTIONBATCHNUMBERCODE ***
			valueAsByte = 0
			' A present field lands as a Byte, so the property only ever holds 0 to 255 or
			' Nothing.
			If dfi.TryGetValueForPropertyAssignment("EXCEPTIONBATCHNUMBERCODE", valueAsByte) Then
				Me.EXCEPTIONBATCHNUMBERCODE = valueAsByte
			End If

		End Sub

		''' <summary>
		''' Builds the item sent on save, and writes only ten fields. BATCHNUMBER,
		''' BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS, INCLUDEEXCEPTIONPREFIX, EXCEPTIONPREFIX,
		''' ORIGINALBATCHNUMBER, EXCEPTIONLEVEL and EXCEPTIONBATCHNUMBERCODE are loaded by SetValues
		''' but never appear in the returned item.
		''' </summary>
		Private Function BuildDataFormItemForSave() As DataFormItem
			Dim dfi As DataFormItem = New DataFormItem()
			Dim setObj As Object = Nothing
			' Boxing a Boolean? that has no value gives Nothing, so an unset property reaches
			' SetValueIfNotNull as Nothing. A set property arrives as a plain Boolean.
			setObj = Me.CREATEOUTPUTIDSET
			' Each field name written here must match the name SetValues reads, so that a saved
			' item loads back into the same property.
			dfi.SetValueIfNotNull("CREATEOUTPUTIDSET", setObj)
			setObj = Me.OUTPUTIDSETNAME
			dfi.SetValueIfNotNull("OUTPUTIDSETNAME", setObj)
			setObj = Me.OVERWRITEOUTPUTIDSET
			dfi.SetValueIfNotNull("OVERWRITEOUTPUTIDSET", setObj)
			setObj = Me.CREATEEXCEPTIONBATCH
			dfi.SetValueIfNotNull("CREATEEXCEPTIONBATCH", setObj)
			setObj = Me.EXCEPTIONBATCHNAME
			dfi.SetValueIfNotNull("EXCEPTIONBATCHNAME", setObj)
			setObj = Me.PURGEBATCH
			dfi.SetValueIfNotNull("PURGEBATCH", setObj)
			setObj = Me.CREATECONTROLREPORT
			dfi.SetValueIfNotNull("CREATECONTROLREPORT", setObj)
			setObj = Me.VALIDATEBATCH
			dfi.SetValueIfNotNull("VALIDATEBATCH", setObj)
			setObj = Me.CHECKFORDUPLICATERECORDS
			dfi.SetValueIfNotNull("CHECKFORDUPLICATERECORDS", setObj)
			setObj = Me.TOTALSMATCH
			dfi.SetValueIfNotNull("TOTALSMATCH", setObj)
			Return dfi
		End Function

		''' <summary />
		Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
			' Gives callers of the base overload the same field handling as the constructors.
			' dataFormItem is not checked for Nothing here.
			Me.SetValues(dataFormItem)
		End Sub

	End Class

End Namespace
