' Defines a static loader and a data class for one add form, tied together by a single form
' specification ID. BatchAddForm2 builds a load request for that ID and asks DataFormServices to
' return the reply as a BatchAddForm2Data. BatchAddForm2Data copies values out of a DataFormItem
' by field name in SetValues, and builds a new DataFormItem from its properties when saving. Every
' constructor sets the same defaults before reading any input, so fields missing from the input
' keep those defaults.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.CodeDom.Compiler

Namespace AddForms.Batch

	''' <summary>
	''' Static entry point only; it holds no state beyond the shared specification ID, which
	''' DataFormInstanceID in BatchAddForm2Data also returns, so loading and saving refer to the
	''' same form.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BatchAddForm2

		''' <summary>
		''' Private so the class cannot be instantiated; all of its members are Shared.
		''' </summary>
		Private Sub New()
		End Sub

		''' <summary>
		''' ID of the form specification that was used to generate this code.
		''' </summary>
		Private Shared ReadOnly _specId As Guid = New Guid("eeb90bf1-2a01-4355-a110-e8f1c14375ef")

		''' <summary>
		''' ID of the form specification that was used to generate this code.
		''' </summary>
		Public Shared ReadOnly Property SpecId() As Guid
			Get
				Return _specId
			End Get
		End Property


		''' <summary>
		''' Builds a load request bound to _specId. Callers can change the request before passing it
		''' to the two-argument LoadData, which is why request creation is exposed separately.
		''' </summary>
		Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
			Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
		End Function

		''' <summary>
		''' Convenience path: builds a default request and hands it to the overload below, so both
		''' overloads end in the same DataFormServices.GetFormData call.
		''' </summary>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider) As BatchAddForm2Data
			Dim request As ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
			Return LoadData(provider, request)
		End Function

		''' <summary>
		''' DataFormServices sends the request through the provider and returns the result typed as
		''' BatchAddForm2Data.
		''' </summary>
		Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As BatchAddForm2Data
			Return DataFormServices.GetFormData(Of BatchAddForm2Data)(provider, request)
		End Function

	End Class

	''' <summary>
	''' Holds the form's field values as properties. SetValues fills them from a DataFormItem, and
	''' BuildDataFormItemForSave writes them back. Field names are matched as exact strings in both
	''' directions, so renaming a property requires changing both string lists.
	''' </summary>
	<GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BatchAddForm2Data
		Inherits AddFormData

		''' <summary>
		''' Defaults: projected count 0, projected amount 0, both thresholds 0, and four flags
		''' False. All other nullable properties start as Nothing. The other three constructors
		''' repeat these assignments, so a change to one default must be made in all four.
		''' </summary>
		Public Sub New()
			_PROJECTEDNUMBEROFRECORDS = CType(0, System.Nullable(Of System.Int32))
			_PROJECTEDTOTALAMOUNT = CType(CDec("0"), System.Nullable(Of System.Decimal))
			_AUTOSAVEONROWCHANGE = CType(False, System.Nullable(Of System.Boolean))
			_OVERRIDEBATCHNUMBER = CType(False, System.Nullable(Of System.Boolean))
			_AUTOMATCHTHRESHOLD = CType(0, System.Decimal)
			_OVERALLMATCHTHRESHOLD = CType(0, System.Decimal)
			_DISABLEADDNEWROW = CType(False, System.Nullable(Of System.Boolean))
			_SKIPBATCHASSIGNMENTALERT = CType(False, System.Nullable(Of System.Boolean))
		End Sub
		''' <summary>
		''' Defaults are set first and then overwritten only by fields that SetValues finds, so a
		''' partial reply leaves the remaining fields at their defaults.
		''' </summary>
		Friend Sub New(ByVal reply As ServiceProxy.DataFormLoadReply, ByVal request As ServiceProxy.DataFormLoadRequest)
			_PROJECTEDNUMBEROFRECORDS = CType(0, System.Nullable(Of System.Int32))
			_PROJECTEDTOTALAMOUNT = CType(CDec("0"), System.Nullable(Of System.Decimal))
			_AUTOSAVEONROWCHANGE = CType(False, System.Nullable(Of System.Boolean))
			_OVERRIDEBATCHNUMBER = CType(False, System.Nullable(Of System.Boolean))
			_AUTOMATCHTHRESHOLD = CType(0, System.Decimal)
			_OVERALLMATCHTHRESHOLD = CType(0, System.Decimal)
			_DISABLEADDNEWROW = CType(False, System.Nullable(Of System.Boolean))
			_SKIPBATCHASSIGNMENTALERT = CType(False, System.Nullable(Of System.Boolean))
			' A missing reply or an empty DataFormItem is not an error; the instance simply keeps
			' its defaults.
			If (reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing) Then
				SetValues(reply.DataFormItem)
			End If
		End Sub
		Public Sub New(ByVal dfi As DataFormItem)
			_PROJECTEDNUMBEROFRECORDS = CType(0, System.Nullable(Of System.Int32))
			_PROJECTEDTOTALAMOUNT = CType(CDec("0"), System.Nullable(Of System.Decimal))
			_AUTOSAVEONROWCHANGE = CType(False, System.Nullable(Of System.Boolean))
			_OVERRIDEBATCHNUMBER = CType(False, System.Nullable(Of System.Boolean))
			_AUTOMATCHTHRESHOLD = CType(0, System.Decimal)
			_OVERALLMATCHTHRESHOLD = CType(0, System.Decimal)
			_DISABLEADDNEWROW = CType(False, System.Nullable(Of System.Boolean))
			_SKIPBATCHASSIGNMENTALERT = CType(False, System.Nullable(Of System.Boolean))
			' SetValues returns at once on Nothing, so New(Nothing) yields an instance holding
			' only the defaults.
			Me.SetValues(dfi)
		End Sub
		Public Sub New(ByVal dataFormItemXml As String)
			_PROJECTEDNUMBEROFRECORDS = CType(0, System.Nullable(Of System.Int32))
			_PROJECTEDTOTALAMOUNT = CType(CDec("0"), System.Nullable(Of System.Decimal))
			_AUTOSAVEONROWCHANGE = CType(False, System.Nullable(Of System.Boolean))
			_OVERRIDEBATCHNUMBER = CType(False, System.Nullable(Of System.Boolean))
			_AUTOMATCHTHRESHOLD = CType(0, System.Decimal)
			_OVERALLMATCHTHRESHOLD = CType(0, System.Decimal)
			_DISABLEADDNEWROW = CType(False, System.Nullable(Of System.Boolean))
			_SKIPBATCHASSIGNMENTALERT = CType(False, System.Nullable(Of System.Boolean))
			' Hands the raw XML text to the inherited string-taking SetValuesFromDataFormItem
			' after the defaults are in place.
			Me.SetValuesFromDataFormItem(dataFormItemXml)
		End Sub

		Private _BATCHNUMBER As System.String

		Public Property BATCHNUMBER() As System.String
			Get
				Return Me._BATCHNUMBER
			End Get
			Set(ByVal value As System.String)
				_BATCHNUMBER = value
			End Set
		End Property

		Private _DESCRIPTION As System.String

		Public Property DESCRIPTION() As System.String
			Get
				Return Me._DESCRIPTION
			End Get
			Set(ByVal value As System.String)
				_DESCRIPTION = value
			End Set
		End Property

		Private _OWNERID As System.Nullable(Of System.Guid)

		Public Property OWNERID() As System.Nullable(Of System.Guid)
			Get
				Return Me._OWNERID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				_OWNERID = value
			End Set
		End Property

		Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)

		Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
			Get
				Return Me._BATCHTEMPLATEID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				_BATCHTEMPLATEID = value
			End Set
		End Property

		Private _ORIGINATINGBATCHID As System.Nullable(Of System.Guid)

		Public Property ORIGINATINGBATCHID() As System.Nullable(Of System.Guid)
			Get
				Return Me._ORIGINATINGBATCHID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				_ORIGINATINGBATCHID = value
			End Set
		End Property

		Private _PROJECTEDNUMBEROFRECORDS As System.Nullable(Of System.Int32)

		Public Property PROJECTEDNUMBEROFRECORDS() As System.Nullable(Of System.Int32)
			Get
				Return Me._PROJECTEDNUMBEROFRECORDS
			End Get
			Set(ByVal value As System.Nullable(Of System.Int32))
				_PROJECTEDNUMBEROFRECORDS = value
			End Set
		End Property

		Private _PROJECTEDTOTALAMOUNT As System.Nullable(Of System.Decimal)

		Public Property PROJECTEDTOTALAMOUNT() As System.Nullable(Of System.Decimal)
			Get
				Return Me._PROJECTEDTOTALAMOUNT
			End Get
			Set(ByVal value As System.Nullable(Of System.Decimal))
				_PROJECTEDTOTALAMOUNT = value
			End Set
		End Property

		Private _DISPLAYTOTALAMOUNT As System.Nullable(Of System.Boolean)

		Public Property DISPLAYTOTALAMOUNT() As System.Nullable(Of System.Boolean)
			Get
				Return Me._DISPLAYTOTALAMOUNT
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_DISPLAYTOTALAMOUNT = value
			End Set
		End Property

		Private _CREATECUSTOMBATCH As System.Nullable(Of System.Boolean)

		Public Property CREATECUSTOMBATCH() As System.Nullable(Of System.Boolean)
			Get
				Return Me._CREATECUSTOMBATCH
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_CREATECUSTOMBATCH = value
			End Set
		End Property

		Private _FORMDEFINITIONXML As System.String

		Public Property FORMDEFINITIONXML() As System.String
			Get
				Return Me._FORMDEFINITIONXML
			End Get
			Set(ByVal value As System.String)
				_FORMDEFINITIONXML = value
			End Set
		End Property

		Private _CANCHANGEBATCHNUMBERS As System.Nullable(Of System.Boolean)

		Public Property CANCHANGEBATCHNUMBERS() As System.Nullable(Of System.Boolean)
			Get
				Return Me._CANCHANGEBATCHNUMBERS
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_CANCHANGEBATCHNUMBERS = value
			End Set
		End Property

		Private _AUTOSAVEONROWCHANGE As System.Nullable(Of System.Boolean)

		Public Property AUTOSAVEONROWCHANGE() As System.Nullable(Of System.Boolean)
			Get
				Return Me._AUTOSAVEONROWCHANGE
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_AUTOSAVEONROWCHANGE = value
			End Set
		End Property

		Private _OVERRIDEBATCHNUMBER As System.Nullable(Of System.Boolean)

		Public Property OVERRIDEBATCHNUMBER() As System.Nullable(Of System.Boolean)
			Get
				Return Me._OVERRIDEBATCHNUMBER
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_OVERRIDEBATCHNUMBER = value
			End Set
		End Property

		Private _CANEDITFIELDOPTIONS As System.Nullable(Of System.Boolean)

		Public Property CANEDITFIELDOPTIONS() As System.Nullable(Of System.Boolean)
			Get
				Return Me._CANEDITFIELDOPTIONS
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_CANEDITFIELDOPTIONS = value
			End Set
		End Property

		Private _SKIPTESTFORWEBSHELL As System.Nullable(Of System.Boolean)

		Public Property SKIPTESTFORWEBSHELL() As System.Nullable(Of System.Boolean)
			Get
				Return Me._SKIPTESTFORWEBSHELL
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_SKIPTESTFORWEBSHELL = value
			End Set
		End Property

		''' <summary>
		''' Unlike most fields, this is a plain Decimal, so it can never be Nothing. It is therefore
		''' always written on save, as 0 unless it was loaded or set.
		''' </summary>
		Private _AUTOMATCHTHRESHOLD As System.Decimal

		Public Property AUTOMATCHTHRESHOLD() As System.Decimal
			Get
				Return Me._AUTOMATCHTHRESHOLD
			End Get
			Set(ByVal value As System.Decimal)
				_AUTOMATCHTHRESHOLD = value
			End Set
		End Property

		Private _OVERALLMATCHTHRESHOLD As System.Decimal

		Public Property OVERALLMATCHTHRESHOLD() As System.Decimal
			Get
				Return Me._OVERALLMATCHTHRESHOLD
			End Get
			Set(ByVal value As System.Decimal)
				_OVERALLMATCHTHRESHOLD = value
			End Set
		End Property

		Private _PARAMETERSXML As System.String

		Public Property PARAMETERSXML() As System.String
			Get
				Return Me._PARAMETERSXML
			End Get
			Set(ByVal value As System.String)
				_PARAMETERSXML = value
			End Set
		End Property

		Private _SPECIFICBATCHTYPEID As System.Nullable(Of System.Guid)

		Public Property SPECIFICBATCHTYPEID() As System.Nullable(Of System.Guid)
			Get
				Return Me._SPECIFICBATCHTYPEID
			End Get
			Set(ByVal value As System.Nullable(Of System.Guid))
				_SPECIFICBATCHTYPEID = value
			End Set
		End Property

		Private _CHECKFORDUPLICATES As System.Nullable(Of System.Boolean)

		Public Property CHECKFORDUPLICATES() As System.Nullable(Of System.Boolean)
			Get
				Return Me._CHECKFORDUPLICATES
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_CHECKFORDUPLICATES = value
			End Set
		End Property

		Private _DISABLEADDNEWROW As System.Nullable(Of System.Boolean)

		Public Property DISABLEADDNEWROW() As System.Nullable(Of System.Boolean)
			Get
				Return Me._DISABLEADDNEWROW
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_DISABLEADDNEWROW = value
			End Set
		End Property

		Private _SKIPBATCHASSIGNMENTALERT As System.Nullable(Of System.Boolean)

		Public Property SKIPBATCHASSIGNMENTALERT() As System.Nullable(Of System.Boolean)
			Get
				Return Me._SKIPBATCHASSIGNMENTALERT
			End Get
			Set(ByVal value As System.Nullable(Of System.Boolean))
				_SKIPBATCHASSIGNMENTALERT = value
			End Set
		End Property

		''' <summary>
		''' Returns the same ID as BatchAddForm2.SpecId, so a saved item identifies the form it was
		''' loaded from.
		''' </summary>
		Public Overrides ReadOnly Property DataFormInstanceID() As Guid
			Get
				Return BatchAddForm2.SpecId
			End Get
		End Property

		''' <summary>
		''' The base-class hook for saving; all the work is in BuildDataFormItemForSave.
		''' </summary>
		Public Overrides Function ToDataFormItem() As DataFormItem
			Return Me.BuildDataFormItemForSave
		End Function

		''' <summary>
		''' Reads each known field by name and assigns a property only when the lookup succeeds. A
		''' property whose field is absent keeps its current value, which makes this safe to call on
		''' an instance that already holds data.
		''' </summary>
		Friend Sub SetValues(ByVal dfi As DataFormItem)
			If (dfi Is Nothing) Then
				Return
			End If
			Dim matchFound As Boolean
			Dim fieldValue As DataFormFieldValue
			Dim v_guid As Guid
			Dim v_string As String
			Dim v_object As Object
			Dim v_nbDate As Nullable(Of DateTime)
			Dim v_guidNull As Nullable(Of Guid)
			Dim v_nbInt As Nullable(Of System.Int32)
			Dim v_nbDec As Nullable(Of System.Decimal)
			Dim v_nbBool As Nullable(Of Boolean)
			' Each temporary is cleared before its lookup, so a value from one field never carries
			' into the next property.
			v_object = Nothing
			fieldValue = Nothing
			v_string = Nothing
			v_string = Nothing
			If dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", v_string) Then
				Me.BATCHNUMBER = v_string
			End If
			v_string = Nothing
			If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", v_string) Then
				Me.DESCRIPTION = v_string
			End If
			' v_guid is a plain Guid, so a successful lookup assigns a Nullable(Of Guid) that has
			' a value. The property stays Nothing only when the lookup fails.
			v_guid = Nothing
			If dfi.TryGetValueForPropertyAssignment("OWNERID", v_guid) Then
				Me.OWNERID = v_guid
			End If
			v_guid = Nothing
			If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", v_guid) Then
				Me.BATCHTEMPLATEID = v_guid
			End If
			v_guid = Nothing
			If dfi.TryGetValueForPropertyAssignment("ORIGINATINGBATCHID", v_guid) Then
				Me.ORIGINATINGBATCHID = v_guid
			End If
			v_object = Nothing
			fieldValue = Nothing
			' Numeric fields are read as raw DataFormFieldValue objects instead of through
			' TryGetValueForPropertyAssignment, so strings and database nulls can be handled
			' explicitly.
			If dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", fieldValue) Then
				If fieldValue IsNot Nothing Then
					v_object = fieldValue.Value
					' A field that is present but holds Nothing or DBNull is skipped. For example,
					' a DBNull projected count leaves the constructor default of 0 in place rather
					' than clearing it.
					If v_object IsNot Nothing AndAlso v_object IsNot DBNull.Value Then
						' String values, such as "25", go through DataListUtility for conversion.
						' Any other value is cast directly, so a boxed Int32 25 becomes a
						' Nullable(Of Int32) holding 25.
						If TypeOf v_object Is String Then
							Me.PROJECTEDNUMBEROFRECORDS = DataListUtility.DataListStringValueToInt(v_object)
						Else
							Me.PROJECTEDNUMBEROFRECORDS = CType(v_object, Nullable(Of System.Int32))
						End If
					End If
				End If
			End If
			v_object = Nothing
			fieldValue = Nothing
			If dfi.TryGetValue("PROJECTEDTOTALAMOUNT", fieldValue) Then
				If fieldValue IsNot Nothing Then
					v_object = fieldValue.Value
					If v_object IsNot Nothing AndAlso v_object IsNot DBNull.Value Then
						If TypeOf v_object Is String Then
							Me.PROJECTEDTOTALAMOUNT = DataListUtility.DataListStringValueToDec(v_object)
						Else
							Me.PROJECTEDTOTALAMOUNT = CType(v_object, Nullable(Of System.Decimal))
						End If
					End If
				End If
			End If
			' matchFound is used as the Boolean target for each flag field. After a successful
			' lookup it holds the field's value, not whether a match was found.
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", matchFound) Then
				Me.DISPLAYTOTALAMOUNT = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("CREATECUSTOMBATCH", matchFound) Then
				Me.CREATECUSTOMBATCH = matchFound
			End If
			v_string = Nothing
			If dfi.TryGetValueForPropertyAssignment("FORMDEFINITIONXML", v_string) Then
				Me.FORMDEFINITIONXML = v_string
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("CANCHANGEBATCHNUMBERS", matchFound) Then
				Me.CANCHANGEBATCHNUMBERS = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", matchFound) Then
				Me.AUTOSAVEONROWCHANGE = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("OVERRIDEBATCHNUMBER", matchFound) Then
				Me.OVERRIDEBATCHNUMBER = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("CANEDITFIELDOPTIONS", matchFound) Then
				Me.CANEDITFIELDOPTIONS = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("SKIPTESTFORWEBSHELL", matchFound) Then
				Me.SKIPTESTFORWEBSHELL = matchFound
			End If
			v_object = Nothing
			fieldValue = Nothing
			' The two threshold fields follow the same string-or-cast path as the projected
			' amount, but cast to a plain Decimal because the properties are not nullable.
			If dfi.TryGetValue("AUTOMATCHTHRESHOLD", fieldValue) Then
				If fieldValue IsNot Nothing Then
					v_object = fieldValue.Value
					If v_object IsNot Nothing AndAlso v_object IsNot DBNull.Value Then
						If TypeOf v_object Is String Then
							Me.AUTOMATCHTHRESHOLD = DataListUtility.DataListStringValueToDec(v_object)
						Else
							Me.AUTOMATCHTHRESHOLD = CType(v_object, System.Decimal)
						End If
					End If
				End If
			End If
			v_object = Nothing
			fieldValue = Nothing
			If dfi.TryGetValue("OVERALLMATCHTHRESHOLD", fieldValue) Then
				If fieldValue IsNot Nothing Then
					v_object = fieldValue.Value
					If v_object IsNot Nothing AndAlso v_object IsNot DBNull.Value Then
						If TypeOf v_object Is String Then
							Me.OVERALLMATCHTHRESHOLD = DataListUtility.DataListStringValueToDec(v_object)
						Else
							Me.OVERALLMATCHTHRESHOLD = CType(v_object, System.Decimal)
						End If
					End If
				End If
			End If
			v_string = Nothing
			If dfi.TryGetValueForPropertyAssignment("PARAMETERSXML", v_string) Then
				Me.PARAMETERSXML = v_string
			End If
			v_guid = Nothing
			If dfi.TryGetValueForPropertyAssignment("SPECIFICBATCHTYPEID", v_guid) Then
				Me.SPECIFICBATCHTYPEID = v_guid
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATES", matchFound) Then
				Me.CHECKFORDUPLICATES = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("DISABLEADDNEWROW", matchFound) Then
				Me.DISABLEADDNEWROW = matchFound
			End If
			matchFound = False
			If dfi.TryGetValueForPropertyAssignment("SKIPBATCHASSIGNMENTALERT", matchFound) Then
				Me.SKIPBATCHASSIGNMENTALERT = matchFound
			End If
		End Sub

		''' <summary>
		''' Builds a fresh DataFormItem from the current properties. DISPLAYTOTALAMOUNT,
		''' CANCHANGEBATCHNUMBERS, CANEDITFIELDOPTIONS, SKIPTESTFORWEBSHELL and SPECIFICBATCHTYPEID
		''' are read by SetValues but are not written here. Changes to those five therefore do not
		''' appear in the returned item.
		''' </summary>
		Private Function BuildDataFormItemForSave() As DataFormItem
			Dim dfi As New DataFormItem
			Dim v As Object = Nothing
			' Each value passes through an Object variable. A Nullable without a value boxes to
			' Nothing, so an unset OWNERID reaches SetValueIfNotNull as Nothing, while a
			' default-constructed instance passes 0 or False for the fields its constructor set.
			v = Me.BATCHNUMBER
			dfi.SetValueIfNotNull("BATCHNUMBER", v)
			v = Me.DESCRIPTION
			dfi.SetValueIfNotNull("DESCRIPTION", v)
			v = Me.OWNERID
			dfi.SetValueIfNotNull("OWNERID", v)
			v = Me.BATCHTEMPLATEID
			dfi.SetValueIfNotNull("BATCHTEMPLATEID", v)
			v = Me.ORIGINATINGBATCHID
			dfi.SetValueIfNotNull("ORIGINATINGBATCHID", v)
			v = Me.PROJECTEDNUMBEROFRECORDS
			dfi.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", v)
			v = Me.PROJECTEDTOTALAMOUNT
			dfi.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", v)
			v = Me.CREATECUSTOMBATCH
			dfi.SetValueIfNotNull("CREATECUSTOMBATCH", v)
			v = Me.FORMDEFINITIONXML
			dfi.SetValueIfNotNull("FORMDEFINITIONXML", v)
			v = Me.AUTOSAVEONROWCHANGE
			dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", v)
			v = Me.OVERRIDEBATCHNUMBER
			dfi.SetValueIfNotNull("OVERRIDEBATCHNUMBER", v)
			' The thresholds box to a Decimal even when 0, so they are never Nothing here.
			v = Me.AUTOMATCHTHRESHOLD
			dfi.SetValueIfNotNull("AUTOMATCHTHRESHOLD", v)
			v = Me.OVERALLMATCHTHRESHOLD
			dfi.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", v)
			v = Me.PARAMETERSXML
			dfi.SetValueIfNotNull("PARAMETERSXML", v)
			v = Me.CHECKFORDUPLICATES
			dfi.SetValueIfNotNull("CHECKFORDUPLICATES", v)
			v = Me.DISABLEADDNEWROW
			dfi.SetValueIfNotNull("DISABLEADDNEWROW", v)
			v = Me.SKIPBATCHASSIGNMENTALERT
			dfi.SetValueIfNotNull("SKIPBATCHASSIGNMENTALERT", v)
			Return dfi
		End Function

		''' <summary>
		''' Routes the base class's DataFormItem entry point into SetValues, so it follows the same
		''' field-by-field rules, including returning early on Nothing.
		''' </summary>
		Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
			Me.SetValues(dataFormItem)
		End Sub

	End Class

End Namespace
