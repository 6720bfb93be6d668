' Moves an add form's field values back and forth between typed properties and the untyped
' DataFormItem used by the AppFx web API. SetValues reads each named field out of a DataFormItem
' into a property, and BuildDataFormItemForSave writes the properties back out in a fixed order.
' The COLUMNMAP field holds rows that hold their own rows, two levels deep. Each row class has its
' own SetValues and BuildDataFormItemForSave, which its parent calls once per row, so the whole
' tree is converted recursively. A separate shared-only class holds the form's spec GUID and loads
' the data through DataFormServices into an instance of the data class.
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace AddForms.ImportProcess
''' <summary>
''' Holds one instance of the form's values; instances are filled from a load reply, a DataFormItem
''' or its XML, and ToDataFormItem turns them back into a DataFormItem for saving.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")>  _
Public NotInheritable Class RE7IntegrationGivingSummaryImportProcessAddFormData
	Inherits Blackbaud.AppFx.WebAPI.AddFormData
		#Region " Construction "
		''' <summary>
		''' Leaves every field at Nothing, so an item built from a fresh instance carries only what
		''' the caller has set.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' The request argument is not used; when the reply or its item is Nothing the object is
		''' returned empty rather than throwing.
		''' </summary>
		friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
			MyBase.New()
			If (reply Is Nothing OrElse reply.DataFormItem Is Nothing) Then Return
			SetValues(reply.DataFormItem)
		End Sub

		''' <summary>
		''' The base parameterless constructor still runs implicitly; a Nothing item leaves all
		''' properties unset because SetValues returns at once.
		''' </summary>
		Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
			SetValues(dfi)
		End Sub

		''' <summary>
		''' Parsing the XML text is left to the base class method rather than to SetValues here.
		''' </summary>
		Public Sub New(ByVal dataFormItemXml As String)
			MyBase.SetValuesFromDataFormItem(dataFormItemXml)
		End Sub

		#End Region

		#Region " Private Fields "
		Private _NAME As String
		Private _DESCRIPTION As String
		Private _IMPORTFILECLIENT As String
		Private _IMPORTFILESERVER As String
		Private _ORIGINALFILENAME As String
		Private _BATCHTEMPLATEID As Global.System.Nullable(Of Global.System.Guid)
		''' <summary>
		''' A public array field rather than a property; it stays Nothing until a COLUMNMAP field
		''' with items is read or a caller assigns it, and each element becomes one nested item on
		''' save.
		''' </summary>
		Public COLUMNMAP() As COLUMNMAP_DATAITEM
		Private _DATEFORMAT As String
		Private _FUZZYDATEFORMAT As String
		Private _MONTHDAYFORMAT As String
		Private _CODETABLEUSEID As Global.System.Nullable(Of Boolean)
		Private _SIMPLEDATALISTUSEID As Global.System.Nullable(Of Boolean)
		Private _USEDEFAULTVALUEWHENBLANK As Global.System.Nullable(Of Boolean)
		Private _BATCHOWNERID As String
		#End Region

		#Region " Public Properties "
		Public Property NAME() As String
			Get
				Return _NAME
			End Get
			Set(ByVal value As String)
				_NAME = value
			End Set
		End Property

		Public Property DESCRIPTION() As String
			Get
				Return _DESCRIPTION
			End Get
			Set(ByVal value As String)
				_DESCRIPTION = value
			End Set
		End Property

		Public Property IMPORTFILECLIENT() As String
			Get
				Return _IMPORTFILECLIENT
			End Get
			Set(ByVal value As String)
				_IMPORTFILECLIENT = value
			End Set
		End Property

		Public Property IMPORTFILESERVER() As String
			Get
				Return _IMPORTFILESERVER
			End Get
			Set(ByVal value As String)
				_IMPORTFILESERVER = value
			End Set
		End Property

		Public Property ORIGINALFILENAME() As String
			Get
				Return _ORIGINALFILENAME
			End Get
			Set(ByVal value As String)
				_ORIGINALFILENAME = value
			End Set
		End Property

		Public Property BATCHTEMPLATEID() As Global.System.Nullable(Of Global.System.Guid)
			Get
				Return _BATCHTEMPLATEID
			End Get
			Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
				_BATCHTEMPLATEID = value
			End Set
		End Property

		Public Property DATEFORMAT() As String
			Get
				Return _DATEFORMAT
			End Get
			Set(ByVal value As String)
				_DATEFORMAT = value
			End Set
		End Property

		Public Property FUZZYDATEFORMAT() As String
			Get
				Return _FUZZYDATEFORMAT
			End Get
			Set(ByVal value As String)
				_FUZZYDATEFORMAT = value
			End Set
		End Property

		Public Property MONTHDAYFORMAT() As String
			Get
				Return _MONTHDAYFORMAT
			End Get
			Set(ByVal value As String)
				_MONTHDAYFORMAT = value
			End Set
		End Property

		Public Property CODETABLEUSEID() As Global.System.Nullable(Of Boolean)
			Get
				Return _CODETABLEUSEID
			End Get
			Set(ByVal value As Global.System.Nullable(Of Boolean))
				_CODETABLEUSEID = value
			End Set
		End Property

		Public Property SIMPLEDATALISTUSEID() As Global.System.Nullable(Of Boolean)
			Get
				Return _SIMPLEDATALISTUSEID
			End Get
			Set(ByVal value As Global.System.Nullable(Of Boolean))
				_SIMPLEDATALISTUSEID = value
			End Set
		End Property

		Public Property USEDEFAULTVALUEWHENBLANK() As Global.System.Nullable(Of Boolean)
			Get
				Return _USEDEFAULTVALUEWHENBLANK
			End Get
			Set(ByVal value As Global.System.Nullable(Of Boolean))
				_USEDEFAULTVALUEWHENBLANK = value
			End Set
		End Property

		Public Property BATCHOWNERID() As String
			Get
				Return _BATCHOWNERID
			End Get
			Set(ByVal value As String)
				_BATCHOWNERID = value
			End Set
		End Property

		''' <summary>
		''' Ties this data class to the same GUID the companion class uses when it builds load
		''' requests.
		''' </summary>
		Public Overrides ReadOnly Property DataFormInstanceID() As Global.System.Guid
			Get
				Return RE7IntegrationGivingSummaryImportProcessAddForm.SpecId
			End Get
		End Property
		#End Region

		#Region " Methods "
		''' <summary>
		''' Builds a new DataFormItem on every call, so later property changes show up in the next
		''' call's result.
		''' </summary>
		Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
			Return BuildDataFormItemForSave()
		End Function

		''' <summary>
		''' Overwrites only properties whose field is found with a usable value, so calling it on an
		''' already-filled instance merges the new values over the old ones instead of clearing
		''' them.
		''' </summary>
		Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
			If (dfi Is Nothing) Then Return
			Dim oValue As Object = Nothing
			Dim oField As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
			Dim sValue As String = Nothing
			Dim bValue As Boolean = Nothing


			''' <summary>
			''' Assign Non-Guid Primitive type
			''' </summary>  
			sValue = Nothing
			' When the lookup returns False, the property keeps its current value.
			If (dfi.TryGetValueForPropertyAssignment("NAME", sValue)) Then
				Me.NAME = sValue
			End If
			sValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("DESCRIPTION", sValue)) Then
				Me.DESCRIPTION = sValue
			End If
			oValue = Nothing
			oField = Nothing
			' Read through the raw field value so that Nothing and DBNull are both skipped. Both
			' branches use CType to String, so a non-string value goes through VB string
			' conversion; a boxed Integer 5 would become "5".
			If (dfi.TryGetValue("IMPORTFILECLIENT", oField)) Then
				If (oField IsNot Nothing) Then
					oValue = oField.Value
					If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
						If (TypeOf oValue Is String) Then
							Me.IMPORTFILECLIENT = CType(oValue, String)
						Else
							Me.IMPORTFILECLIENT = CType(oValue, String)
						End If
					End If
				End If
			End If
			oValue = Nothing
			oField = Nothing
			' Follows the same raw-field pattern as IMPORTFILECLIENT, with the same handling of
			' Nothing, DBNull and non-string values.
			If (dfi.TryGetValue("IMPORTFILESERVER", oField)) Then
				If (oField IsNot Nothing) Then
					oValue = oField.Value
					If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
						If (TypeOf oValue Is String) Then
							Me.IMPORTFILESERVER = CType(oValue, String)
						Else
							Me.IMPORTFILESERVER = CType(oValue, String)
						End If
					End If
				End If
			End If
			sValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", sValue)) Then
				Me.ORIGINALFILENAME = sValue
			End If
			''' <summary>
			''' Assign Guid?
			''' </summary>
			Dim gValue As Global.System.Guid = Guid.Empty
			' The plain Guid widens into the nullable property only when the lookup succeeds, so a
			' missing field leaves BATCHTEMPLATEID as it was, which is Nothing on a new instance.
			If (dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", gValue)) Then
				Me.BATCHTEMPLATEID = gValue
			End If
			oValue = Nothing
			oField = Nothing
			'If this value came from a multi TypedValue field, set the value using the extractFromTv that takes a TypedField
			If (dfi.TryGetValue("COLUMNMAP", oField)) Then
				If (oField IsNot Nothing) Then
					oValue = oField.Value
					If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
						' Items is resolved late-bound on an Object, which needs Option Strict
						' Off; a field value without an Items member throws at run time.
						oValue = oValue.Items
						If (oValue IsNot Nothing) Then
							''' <summary>
							''' Use plain object here because the table is still being cached.  If it was cached, it would be using a generated
							''' class that was already compiled.
							''' </summary>
							Dim theList As New List(Of COLUMNMAP_DATAITEM)
							' Each element is cast to DataFormItem by the typed loop variable, so
							' any other element type throws InvalidCastException; rows keep their
							' incoming order.
							For Each data_i As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In oValue
								Dim dataItem As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM
								dataItem.SetValues(data_i)
								theList.Add(dataItem)
							Next

							' An Items collection with zero entries gives a zero-length array, not
							' Nothing. That keeps a present but empty map distinct from an absent
							' one, which leaves COLUMNMAP unchanged.
							oValue = theList.ToArray()
							Me.COLUMNMAP = CType(oValue, COLUMNMAP_DATAITEM())
						End If
					End If
				End If
				End If
			sValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("DATEFORMAT", sValue)) Then
				Me.DATEFORMAT = sValue
			End If
			sValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", sValue)) Then
				Me.FUZZYDATEFORMAT = sValue
			End If
			sValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", sValue)) Then
				Me.MONTHDAYFORMAT = sValue
			End If
			''' <summary>
			''' Assign Non-Guid Primitive type
			''' </summary>  
			bValue = Nothing
			' The Boolean is written into the nullable property as a definite True or False only
			' when the lookup succeeds; otherwise the property keeps its prior value.
			If (dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", bValue)) Then
				Me.CODETABLEUSEID = bValue
			End If
			bValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", bValue)) Then
				Me.SIMPLEDATALISTUSEID = bValue
			End If
			bValue = Nothing
			If (dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", bValue)) Then
				Me.USEDEFAULTVALUEWHENBLANK = bValue
			End If
			oValue = Nothing
			oField = Nothing
			' Uses the raw-field pattern again, so a Nothing or DBNull owner value leaves
			' BATCHOWNERID unchanged.
			If (dfi.TryGetValue("BATCHOWNERID", oField)) Then
				If (oField IsNot Nothing) Then
					oValue = oField.Value
					If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
						If (TypeOf oValue Is String) Then
							Me.BATCHOWNERID = CType(oValue, String)
						Else
							Me.BATCHOWNERID = CType(oValue, String)
						End If
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' Every property goes through SetValueIfNotNull under the same field name that SetValues
		''' reads it from, so an item built here can be fed back into SetValues.
		''' </summary>
		Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
			Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New DataFormItem
			Dim oValue As Object = Nothing

			oValue = Me.NAME
			dfi.SetValueIfNotNull("NAME", oValue)
			oValue = Me.DESCRIPTION
			dfi.SetValueIfNotNull("DESCRIPTION", oValue)
			oValue = Me.IMPORTFILECLIENT
			dfi.SetValueIfNotNull("IMPORTFILECLIENT", oValue)
			oValue = Me.IMPORTFILESERVER
			dfi.SetValueIfNotNull("IMPORTFILESERVER", oValue)
			oValue = Me.ORIGINALFILENAME
			dfi.SetValueIfNotNull("ORIGINALFILENAME", oValue)
			oValue = Me.BATCHTEMPLATEID
			dfi.SetValueIfNotNull("BATCHTEMPLATEID", oValue)
			' COLUMNMAP must be turned into DataFormItem rows before it is stored; when it is
			' Nothing, oValue stays Nothing and that is what gets passed on.
			oValue = Me.COLUMNMAP
			''' <summary>
			'''Serialize a TypedValue field
			''' </summary>
			If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
				Dim tvList As New List(Of DataFormItem)
				For Each td_i As COLUMNMAP_DATAITEM In oValue
					tvList.Add(td_i.BuildDataFormItemForSave())
				Next
				' A two-row COLUMNMAP becomes a two-element DataFormItem array in the same order,
				' each element built by the row's own method, including its nested rows.
				oValue = tvList.ToArray()
			End If
			dfi.SetValueIfNotNull("COLUMNMAP", oValue)
			oValue = Me.DATEFORMAT
			dfi.SetValueIfNotNull("DATEFORMAT", oValue)
			oValue = Me.FUZZYDATEFORMAT
			dfi.SetValueIfNotNull("FUZZYDATEFORMAT", oValue)
			oValue = Me.MONTHDAYFORMAT
			dfi.SetValueIfNotNull("MONTHDAYFORMAT", oValue)
			oValue = Me.CODETABLEUSEID
			dfi.SetValueIfNotNull("CODETABLEUSEID", oValue)
			oValue = Me.SIMPLEDATALISTUSEID
			dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", oValue)
			oValue = Me.USEDEFAULTVALUEWHENBLANK
			dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", oValue)
			oValue = Me.BATCHOWNERID
			dfi.SetValueIfNotNull("BATCHOWNERID", oValue)
			Return dfi

		End Function

		''' <summary>
		''' Routes the base class's item-based setter into SetValues, so base-class loading and the
		''' constructors fill the properties the same way.
		''' </summary>
		Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
			SetValues(dataFormItem)
		End Sub

		#End Region

		#Region " Embedded DataItem Classes "

		''' <summary>
		''' One row of the column map, pairing an import-file column with a batch template column;
		''' it is created empty and then filled by SetValues.
		''' </summary>
		<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
		Public NotInheritable Class COLUMNMAP_DATAITEM

			#Region " Private Fields "
			Private _IMPORTFILECOLUMN As String
			Private _BATCHTEMPLATECOLUMN As String
			Public COLLECTIONFIELDCOLUMNMAP() As COLLECTIONFIELDCOLUMNMAP_DATAITEM
			#End Region

			#Region " Public Properties "
			Public Property IMPORTFILECOLUMN() As String
				Get
					Return _IMPORTFILECOLUMN
				End Get
				Set(ByVal value As String)
					_IMPORTFILECOLUMN = value
				End Set
			End Property

			Public Property BATCHTEMPLATECOLUMN() As String
				Get
					Return _BATCHTEMPLATECOLUMN
				End Get
				Set(ByVal value As String)
					_BATCHTEMPLATECOLUMN = value
				End Set
			End Property
			#End Region

			#Region " Methods "

			''' <summary>
			''' Unlike the outer SetValues, this one has no Nothing check, so callers must pass a
			''' real item or the first lookup throws NullReferenceException.
			''' </summary>
			Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
				Dim oValue As Object = Nothing
				Dim oField As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
				Dim sValue As String = Nothing


				''' <summary>
				''' Assign Non-Guid Primitive type
				''' </summary>  
				sValue = Nothing
				' A row whose item lacks this field keeps IMPORTFILECOLUMN at Nothing, since rows
				' start empty.
				If (dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", sValue)) Then
					Me.IMPORTFILECOLUMN = sValue
				End If
				sValue = Nothing
				If (dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", sValue)) Then
					Me.BATCHTEMPLATECOLUMN = sValue
				End If
				oValue = Nothing
				oField = Nothing
				'If this value came from a multi TypedValue field, set the value using the extractFromTv that takes a TypedField
				If (dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", oField)) Then
					If (oField IsNot Nothing) Then
						oValue = oField.Value
						If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
							' Uses the same late-bound Items access as COLUMNMAP, so the same
							' run-time requirement on the field value applies here.
							oValue = oValue.Items
							If (oValue IsNot Nothing) Then
								''' <summary>
								''' Use plain object here because the table is still being cached.  If it was cached, it would be using a generated
								''' class that was already compiled.
								''' </summary>
								Dim theList As New List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
								' Each nested row is built and filled in incoming order; a
								' zero-count collection still assigns an empty array.
								For Each data_i As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In oValue
									Dim dataItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM
									dataItem.SetValues(data_i)
									theList.Add(dataItem)
								Next

								oValue = theList.ToArray()
								Me.COLLECTIONFIELDCOLUMNMAP = CType(oValue, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
							End If
						End If
					End If
				End If

			End Sub

			''' <summary>
			''' Friend so that the outer class can call it once for each row when it serializes
			''' COLUMNMAP.
			''' </summary>
			Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
				Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New DataFormItem
				Dim oValue As Object = Nothing

				oValue = Me.IMPORTFILECOLUMN
				dfi.SetValueIfNotNull("IMPORTFILECOLUMN", oValue)
				oValue = Me.BATCHTEMPLATECOLUMN
				dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", oValue)
				oValue = Me.COLLECTIONFIELDCOLUMNMAP
				''' <summary>
				'''Serialize a TypedValue field
				''' </summary>
				If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
					Dim tvList As New List(Of DataFormItem)
					For Each td_i As COLLECTIONFIELDCOLUMNMAP_DATAITEM In oValue
						tvList.Add(td_i.BuildDataFormItemForSave())
					Next
					oValue = tvList.ToArray()
				End If
				dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", oValue)
				Return dfi

			End Function

			#End Region

			#Region " Embedded DataItem Classes "

			''' <summary>
			''' The innermost row, which adds a nullable INDEX to the column pair and has no further
			''' nesting, so the recursion stops here.
			''' </summary>
			<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
			Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM

				#Region " Private Fields "
				Private _IMPORTFILECOLUMN As String
				Private _BATCHTEMPLATECOLUMN As String
				Private _INDEX As Global.System.Nullable(Of Integer)
				#End Region

				#Region " Public Properties "
				Public Property IMPORTFILECOLUMN() As String
					Get
						Return _IMPORTFILECOLUMN
					End Get
					Set(ByVal value As String)
						_IMPORTFILECOLUMN = value
					End Set
				End Property

				Public Property BATCHTEMPLATECOLUMN() As String
					Get
						Return _BATCHTEMPLATECOLUMN
					End Get
					Set(ByVal value As String)
						_BATCHTEMPLATECOLUMN = value
					End Set
				End Property

				Public Property INDEX() As Global.System.Nullable(Of Integer)
					Get
						Return _INDEX
					End Get
					Set(ByVal value As Global.System.Nullable(Of Integer))
						_INDEX = value
					End Set
				End Property
				#End Region

				#Region " Methods "

				''' <summary>
				''' Like the middle row's SetValues, it expects a non-Nothing item and leaves any
				''' field that is not found at its current value.
				''' </summary>
				Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
					Dim oValue As Object = Nothing
					Dim oField As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
					Dim sValue As String = Nothing


					''' <summary>
					''' Assign Non-Guid Primitive type
					''' </summary>  
					sValue = Nothing
					If (dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", sValue)) Then
						Me.IMPORTFILECOLUMN = sValue
					End If
					sValue = Nothing
					If (dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", sValue)) Then
						Me.BATCHTEMPLATECOLUMN = sValue
					End If
					oValue = Nothing
					oField = Nothing
					' INDEX may arrive as a string or as a number. Strings are converted by
					' DataListStringValueToInt, and anything else is cast to Nullable(Of Integer);
					' a boxed Integer 3 gives INDEX 3. Nothing and DBNull leave it unset.
					If (dfi.TryGetValue("INDEX", oField)) Then
						If (oField IsNot Nothing) Then
							oValue = oField.Value
							If Not (oValue Is Nothing OrElse oValue Is DBNull.Value) Then
								If (TypeOf oValue Is String) Then
									Me.INDEX = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(oValue))
								Else
									Me.INDEX = CType(oValue, Global.System.Nullable(Of Integer))
								End If
							End If
						End If
					End If

				End Sub

				''' <summary>
				''' Writes the three leaf fields under the names this row's SetValues reads, so a
				''' round trip keeps INDEX alongside its column pair.
				''' </summary>
				Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
					Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New DataFormItem
					Dim oValue As Object = Nothing

					oValue = Me.IMPORTFILECOLUMN
					dfi.SetValueIfNotNull("IMPORTFILECOLUMN", oValue)
					oValue = Me.BATCHTEMPLATECOLUMN
					dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", oValue)
					oValue = Me.INDEX
					dfi.SetValueIfNotNull("INDEX", oValue)
					Return dfi

				End Function

				#End Region

			End Class
			#End Region

		End Class
		#End Region

	End Class

''' <summary>
''' Shared-only access point for the form: the private constructor stops it from being instantiated,
''' and all members work from the one spec GUID.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class RE7IntegrationGivingSummaryImportProcessAddForm
		''' <summary>
		''' Identifies the form to the service; DataFormInstanceID and CreateLoadRequest both read
		''' this value, so it must match the form that is deployed.
		''' </summary>
		Private Shared ReadOnly _specId As System.Guid = New System.Guid("4d689d95-d78b-4bd2-8858-a19a84b732a3")

		#Region " Construction "
		Private Sub New()
		End Sub

		#End Region

		#Region " Public Properties "
		Public Shared ReadOnly Property SpecId() As Guid
			Get
				Return _specId
			End Get
		End Property

		#End Region

		#Region " Methods "
		''' <summary>
		''' Returned separately so callers can adjust the request before passing it to the
		''' two-argument LoadData.
		''' </summary>
		Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
			Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
		End Function

		''' <summary>
		''' A shortcut that builds the default request and then delegates to the overload taking an
		''' explicit request.
		''' </summary>
		Public Shared Function LoadData(
			ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As AddForms.ImportProcess.RE7IntegrationGivingSummaryImportProcessAddFormData
			Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
			Return LoadData(provider, request)
		End Function

		Public Shared Function LoadData(
			ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As AddForms.ImportProcess.RE7IntegrationGivingSummaryImportProcessAddFormData
			' The generic argument fixes the return type, so the loaded values come back as this
			' namespace's data class and not as a raw DataFormItem.
			Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of AddForms.ImportProcess.RE7IntegrationGivingSummaryImportProcessAddFormData)(provider, request)
		End Function

		#End Region

	End Class

End Namespace
