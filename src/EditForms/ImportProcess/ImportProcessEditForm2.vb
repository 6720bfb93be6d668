' Holds the values of one edit data form for an import process (name, description, client and
' server file paths, batch template, a column map, date formats and lookup options) and converts
' them to and from the platform's DataFormItem. ImportProcessEditForm2.LoadData builds a load
' request for the fixed spec ID and asks DataFormServices.GetFormData for an
' ImportProcessEditForm2Data. Incoming values reach the properties through SetValues, which
' recurses into the nested column-map classes. ToDataFormItem walks the same tree back out through
' BuildDataFormItemForSave. The only shared state is the spec ID, which both the data object and
' the loader report.
Option Explicit On

Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms

#If Not CONFIG = "Release" Then
Imports System.Runtime.CompilerServices
#End If

Namespace EditForms.ImportProcess

''' <summary>
''' Data object for the import process form; each constructor sets SEARCHLISTUSEQUICKFIND to False
''' before loading anything, so that flag is never Nothing unless a caller sets it so.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class ImportProcessEditForm2Data
	Inherits EditFormData
	
	''' <summary>
	''' Starts with a Nothing record ID and every property Nothing except SEARCHLISTUSEQUICKFIND;
	''' callers fill it through the properties or SetValuesFromDataFormItem.
	''' </summary>
	Public Sub New()
	    MyBase.New(CType(Nothing, String))
		Me._SEARCHLISTUSEQUICKFIND = CType(false,Boolean)
	End Sub
	
	''' <summary>
	''' Takes the record ID from the request; if the reply or its DataFormItem is Nothing, the
	''' object keeps its defaults instead of failing.
	''' </summary>
	Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
		MyBase.New(request.RecordID)
		Me._SEARCHLISTUSEQUICKFIND = CType(false,Boolean)
		If (Not(reply) Is Nothing) AndAlso (Not(reply.DataFormItem) Is Nothing) Then
			Me.SetValues(reply.DataFormItem)
		End If
	End Sub
	
	''' <summary>
	''' A Nothing item is allowed and leaves the defaults in place.
	''' </summary>
	Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
		MyBase.New
		Me._SEARCHLISTUSEQUICKFIND = CType(false,Boolean)
		If (Not (dfi) Is Nothing) Then
			Me.SetValues(dfi)
		End If
	End Sub
	
	''' <summary>
	''' Hands the XML text to the inherited SetValuesFromDataFormItem overload that takes a string,
	''' which in turn reaches the override below.
	''' </summary>
	Public Sub New(ByVal dataFormItemXml As String)
		MyBase.New
		Me._SEARCHLISTUSEQUICKFIND = CType(false,Boolean)
		Me.SetValuesFromDataFormItem(dataFormItemXml)
	End Sub
	
	Private _NAME As String
	
	Public Property NAME() As String
		Get
			Return _NAME
		End Get
		Set
			_NAME = value
		End Set
	End Property
	
	Private _DESCRIPTION As String
	
	Public Property DESCRIPTION() As String
		Get
			Return _DESCRIPTION
		End Get
		Set
			_DESCRIPTION = value
		End Set
	End Property
	
	Private _IMPORTFILECLIENT As String
	
	Public Property IMPORTFILECLIENT() As String
		Get
			Return _IMPORTFILECLIENT
		End Get
		Set
			_IMPORTFILECLIENT = value
		End Set
	End Property
	
	Private _IMPORTFILESERVER As String
	
	Public Property IMPORTFILESERVER() As String
		Get
			Return _IMPORTFILESERVER
		End Get
		Set
			_IMPORTFILESERVER = value
		End Set
	End Property
	
	Private _ORIGINALFILENAME As String
	
	Public Property ORIGINALFILENAME() As String
		Get
			Return _ORIGINALFILENAME
		End Get
		Set
			_ORIGINALFILENAME = value
		End Set
	End Property
	
	Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)
	
	Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
		Get
			Return _BATCHTEMPLATEID
		End Get
		Set
			_BATCHTEMPLATEID = value
		End Set
	End Property
	
	''' <summary>
	''' Public array field rather than a property; Nothing means no map was loaded or set, which
	''' BuildDataFormItemForSave keeps distinct from an empty array.
	''' </summary>
	Public COLUMNMAP As COLUMNMAP_DATAITEM()
	
	Private _DATEFORMAT As String
	
	Public Property DATEFORMAT() As String
		Get
			Return _DATEFORMAT
		End Get
		Set
			_DATEFORMAT = value
		End Set
	End Property
	
	Private _FUZZYDATEFORMAT As String
	
	Public Property FUZZYDATEFORMAT() As String
		Get
			Return _FUZZYDATEFORMAT
		End Get
		Set
			_FUZZYDATEFORMAT = value
		End Set
	End Property
	
	Private _MONTHDAYFORMAT As String
	
	Public Property MONTHDAYFORMAT() As String
		Get
			Return _MONTHDAYFORMAT
		End Get
		Set
			_MONTHDAYFORMAT = value
		End Set
	End Property
	
	Private _CODETABLEUSEID As System.Nullable(Of Boolean)
	
	Public Property CODETABLEUSEID() As System.Nullable(Of Boolean)
		Get
			Return _CODETABLEUSEID
		End Get
		Set
			_CODETABLEUSEID = value
		End Set
	End Property
	
	Private _SIMPLEDATALISTUSEID As System.Nullable(Of Boolean)
	
	Public Property SIMPLEDATALISTUSEID() As System.Nullable(Of Boolean)
		Get
			Return _SIMPLEDATALISTUSEID
		End Get
		Set
			_SIMPLEDATALISTUSEID = value
		End Set
	End Property
	
	Private _USEDEFAULTVALUEWHENBLANK As System.Nullable(Of Boolean)
	
	Public Property USEDEFAULTVALUEWHENBLANK() As System.Nullable(Of Boolean)
		Get
			Return _USEDEFAULTVALUEWHENBLANK
		End Get
		Set
			_USEDEFAULTVALUEWHENBLANK = value
		End Set
	End Property
	
	Private _BATCHOWNERID As String
	
	Public Property BATCHOWNERID() As String
		Get
			Return _BATCHOWNERID
		End Get
		Set
			_BATCHOWNERID = value
		End Set
	End Property
	
	''' <summary>
	''' Defaults to False in every constructor, unlike the other nullable flags, which default to
	''' Nothing.
	''' </summary>
	Private _SEARCHLISTUSEQUICKFIND As System.Nullable(Of Boolean)
	
	Public Property SEARCHLISTUSEQUICKFIND() As System.Nullable(Of Boolean)
		Get
			Return _SEARCHLISTUSEQUICKFIND
		End Get
		Set
			_SEARCHLISTUSEQUICKFIND = value
		End Set
	End Property
	
	''' <summary>
	''' Returns the same shared ID the loader uses, tying this data object to its form.
	''' </summary>
	Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
		Get
			Return ImportProcessEditForm2.SpecId
		End Get
	End Property
	
	Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
		Return Me.BuildDataFormItemForSave
	End Function
	
	''' <summary>
	''' Copies each field that the item supplies into the matching property. A field the item lacks
	''' is never assigned, so calling this on an object that already holds values merges rather than
	''' replaces: an item holding only NAME changes NAME and keeps everything else.
	''' </summary>
	Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
		Dim value As Object = Nothing
		Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
		Dim temp_NAME As String = Nothing
		temp_NAME = Nothing
		If dfi.TryGetValueForPropertyAssignment("NAME", temp_NAME) Then
			Me.NAME = temp_NAME
		End If
		Dim temp_DESCRIPTION As String = Nothing
		temp_DESCRIPTION = Nothing
		If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", temp_DESCRIPTION) Then
			Me.DESCRIPTION = temp_DESCRIPTION
		End If
		value = Nothing
		dff = Nothing
		' Read with TryGetValue instead of the property helper; a missing field, a Nothing entry,
		' a Nothing value or DBNull all leave the property unchanged.
		If dfi.TryGetValue("IMPORTFILECLIENT", dff) Then
			If (Not (dff) Is Nothing) Then
				value = dff.Value
				If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
					If (TypeOf value Is String) Then
						Me.IMPORTFILECLIENT = CType(value,String)
					Else
						' A non-string value goes through VB's CType conversion, so a boxed number
						' such as 5 is stored as "5".
						Me.IMPORTFILECLIENT = CType(value,String)
					End If
				End If
			End If
		End If
		value = Nothing
		dff = Nothing
		If dfi.TryGetValue("IMPORTFILESERVER", dff) Then
			If (Not (dff) Is Nothing) Then
				value = dff.Value
				If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
					If (TypeOf value Is String) Then
						Me.IMPORTFILESERVER = CType(value,String)
					Else
						Me.IMPORTFILESERVER = CType(value,String)
					End If
				End If
			End If
		End If
		Dim temp_ORIGINALFILENAME As String = Nothing
		temp_ORIGINALFILENAME = Nothing
		If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", temp_ORIGINALFILENAME) Then
			Me.ORIGINALFILENAME = temp_ORIGINALFILENAME
		End If
		' The Guid temp is only copied when the lookup succeeds, so a missing field leaves
		' BATCHTEMPLATEID as it was rather than setting Guid.Empty; a found value becomes a
		' Nullable with HasValue True.
		Dim temp_BATCHTEMPLATEID As System.Guid = System.Guid.Empty
		If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", temp_BATCHTEMPLATEID) Then
			Me.BATCHTEMPLATEID = temp_BATCHTEMPLATEID
		End If
		value = Nothing
		dff = Nothing
		' The column map arrives as a nested collection of DataFormItems; each child becomes a new
		' COLUMNMAP_DATAITEM in the same order, and the resulting array replaces any earlier map
		' as a whole.
		If dfi.TryGetValue("COLUMNMAP", dff) Then
			If (Not (dff) Is Nothing) Then
				value = dff.Value
				If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
					' Items is resolved at run time through late binding, since value is typed
					' Object.
					value = value.Items
					If (Not (value) Is Nothing) Then
						Dim list As New System.Collections.Generic.List(Of COLUMNMAP_DATAITEM)
						Dim child As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
						For Each child In CType(value,System.Collections.IEnumerable)
							Dim c As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM
							c.SetValues(child)
							list.Add(c)
						Next
						value = list.ToArray
						Me.COLUMNMAP = DirectCast(value,COLUMNMAP_DATAITEM())
					End If
				End If
			End If
		End If
		Dim temp_DATEFORMAT As String = Nothing
		temp_DATEFORMAT = Nothing
		If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", temp_DATEFORMAT) Then
			Me.DATEFORMAT = temp_DATEFORMAT
		End If
		Dim temp_FUZZYDATEFORMAT As String = Nothing
		temp_FUZZYDATEFORMAT = Nothing
		If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", temp_FUZZYDATEFORMAT) Then
			Me.FUZZYDATEFORMAT = temp_FUZZYDATEFORMAT
		End If
		Dim temp_MONTHDAYFORMAT As String = Nothing
		temp_MONTHDAYFORMAT = Nothing
		If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", temp_MONTHDAYFORMAT) Then
			Me.MONTHDAYFORMAT = temp_MONTHDAYFORMAT
		End If
		' The Boolean temps start at False but are only copied on a successful lookup, so an
		' absent flag stays Nothing rather than turning False.
		Dim temp_CODETABLEUSEID As Boolean = False
		If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", temp_CODETABLEUSEID) Then
			Me.CODETABLEUSEID = temp_CODETABLEUSEID
		End If
		Dim temp_SIMPLEDATALISTUSEID As Boolean = False
		If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", temp_SIMPLEDATALISTUSEID) Then
			Me.SIMPLEDATALISTUSEID = temp_SIMPLEDATALISTUSEID
		End If
		Dim temp_USEDEFAULTVALUEWHENBLANK As Boolean = False
		If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", temp_USEDEFAULTVALUEWHENBLANK) Then
			Me.USEDEFAULTVALUEWHENBLANK = temp_USEDEFAULTVALUEWHENBLANK
		End If
		value = Nothing
		dff = Nothing
		If dfi.TryGetValue("BATCHOWNERID", dff) Then
			If (Not (dff) Is Nothing) Then
				value = dff.Value
				If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
					If (TypeOf value Is String) Then
						Me.BATCHOWNERID = CType(value,String)
					Else
						Me.BATCHOWNERID = CType(value,String)
					End If
				End If
			End If
		End If
		' Unlike the other flags, this one is False rather than Nothing when the item lacks it,
		' because every constructor set it first.
		Dim temp_SEARCHLISTUSEQUICKFIND As Boolean = False
		If dfi.TryGetValueForPropertyAssignment("SEARCHLISTUSEQUICKFIND", temp_SEARCHLISTUSEQUICKFIND) Then
			Me.SEARCHLISTUSEQUICKFIND = temp_SEARCHLISTUSEQUICKFIND
		End If
	End Sub
	
	''' <summary>
	''' Builds a fresh DataFormItem from the current properties in a fixed field order. Assigning an
	''' empty Nullable to the Object variable boxes it as Nothing, so an unset BATCHTEMPLATEID or
	''' flag reaches SetValueIfNotNull as Nothing.
	''' </summary>
	Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
		Dim item As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
		Dim value As Object = Nothing
		value = Me.NAME
		item.SetValueIfNotNull("NAME", value)
		value = Me.DESCRIPTION
		item.SetValueIfNotNull("DESCRIPTION", value)
		value = Me.IMPORTFILECLIENT
		item.SetValueIfNotNull("IMPORTFILECLIENT", value)
		value = Me.IMPORTFILESERVER
		item.SetValueIfNotNull("IMPORTFILESERVER", value)
		value = Me.ORIGINALFILENAME
		item.SetValueIfNotNull("ORIGINALFILENAME", value)
		value = Me.BATCHTEMPLATEID
		item.SetValueIfNotNull("BATCHTEMPLATEID", value)
		' A Nothing map is passed on as Nothing; otherwise each entry is turned into a child
		' DataFormItem, recursing into its own collection, and an empty array becomes an empty
		' DataFormItem array, not Nothing.
		value = Me.COLUMNMAP
		If Not((value Is Nothing) OrElse (value Is System.DBNull.Value)) Then
			Dim list As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
			Dim obj_COLUMNMAP As COLUMNMAP_DATAITEM
			Dim child As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
			For Each obj_COLUMNMAP In CType(value, System.Collections.IEnumerable) 
				child = obj_COLUMNMAP.BuildDataFormItemForSave()
				list.Add(child)
			Next
			value = list.ToArray
		End If
		item.SetValueIfNotNull("COLUMNMAP", value)
		value = Me.DATEFORMAT
		item.SetValueIfNotNull("DATEFORMAT", value)
		value = Me.FUZZYDATEFORMAT
		item.SetValueIfNotNull("FUZZYDATEFORMAT", value)
		value = Me.MONTHDAYFORMAT
		item.SetValueIfNotNull("MONTHDAYFORMAT", value)
		value = Me.CODETABLEUSEID
		item.SetValueIfNotNull("CODETABLEUSEID", value)
		value = Me.SIMPLEDATALISTUSEID
		item.SetValueIfNotNull("SIMPLEDATALISTUSEID", value)
		value = Me.USEDEFAULTVALUEWHENBLANK
		item.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", value)
		value = Me.BATCHOWNERID
		item.SetValueIfNotNull("BATCHOWNERID", value)
		value = Me.SEARCHLISTUSEQUICKFIND
		item.SetValueIfNotNull("SEARCHLISTUSEQUICKFIND", value)
		Return item
	End Function
	
	''' <summary>
	''' Delegates to SetValues, so the merge rule applies: fields absent from the new item keep
	''' their previous values.
	''' </summary>
	Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
		Me.SetValues(dataFormItem)
	End Sub
	
	''' <summary>
	''' One entry of the column map, pairing an import file column with a batch template column and
	''' carrying its own nested list of collection-field mappings.
	''' </summary>
	Public NotInheritable Class COLUMNMAP_DATAITEM
		
		Private _IMPORTFILECOLUMN As String
		
		Public Property IMPORTFILECOLUMN() As String
			Get
				Return _IMPORTFILECOLUMN
			End Get
			Set
				_IMPORTFILECOLUMN = value
			End Set
		End Property
		
		Private _BATCHTEMPLATECOLUMN As String
		
		Public Property BATCHTEMPLATECOLUMN() As String
			Get
				Return _BATCHTEMPLATECOLUMN
			End Get
			Set
				_BATCHTEMPLATECOLUMN = value
			End Set
		End Property
		
		''' <summary>
		''' Nothing unless the source item held a COLLECTIONFIELDCOLUMNMAP collection; it is
		''' replaced whole on each load.
		''' </summary>
		Public COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM()
		
		''' <summary>
		''' Same rules as the outer SetValues: missing fields are left alone, and the nested
		''' collection is rebuilt child by child in source order.
		''' </summary>
		Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
			Dim value As Object = Nothing
			Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
			Dim temp_IMPORTFILECOLUMN As String = Nothing
			temp_IMPORTFILECOLUMN = Nothing
			If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", temp_IMPORTFILECOLUMN) Then
				Me.IMPORTFILECOLUMN = temp_IMPORTFILECOLUMN
			End If
			Dim temp_BATCHTEMPLATECOLUMN As String = Nothing
			temp_BATCHTEMPLATECOLUMN = Nothing
			If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", temp_BATCHTEMPLATECOLUMN) Then
				Me.BATCHTEMPLATECOLUMN = temp_BATCHTEMPLATECOLUMN
			End If
			value = Nothing
			dff = Nothing
			If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dff) Then
				If (Not (dff) Is Nothing) Then
					value = dff.Value
					If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
						' Late-bound Items access, as at the outer level.
						value = value.Items
						If (Not (value) Is Nothing) Then
							Dim list As New System.Collections.Generic.List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
							Dim child As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
							For Each child In CType(value,System.Collections.IEnumerable)
								Dim c As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM
								c.SetValues(child)
								list.Add(c)
							Next
							value = list.ToArray
							Me.COLLECTIONFIELDCOLUMNMAP = DirectCast(value,COLLECTIONFIELDCOLUMNMAP_DATAITEM())
						End If
					End If
				End If
			End If
		End Sub
		
		''' <summary>
		''' Called by the outer BuildDataFormItemForSave for each map entry; returns a new item
		''' holding the two column names and, when present, the nested collection as an array of
		''' child items.
		''' </summary>
		Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
			Dim item As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
			Dim value As Object = Nothing
			value = Me.IMPORTFILECOLUMN
			item.SetValueIfNotNull("IMPORTFILECOLUMN", value)
			value = Me.BATCHTEMPLATECOLUMN
			item.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)
			value = Me.COLLECTIONFIELDCOLUMNMAP
			If Not((value Is Nothing) OrElse (value Is System.DBNull.Value)) Then
				Dim list As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
				Dim obj_COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM
				Dim child As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
				For Each obj_COLLECTIONFIELDCOLUMNMAP In CType(value, System.Collections.IEnumerable) 
					child = obj_COLLECTIONFIELDCOLUMNMAP.BuildDataFormItemForSave()
					list.Add(child)
				Next
				value = list.ToArray
			End If
			item.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", value)
			Return item
		End Function
		
		''' <summary>
		''' Innermost mapping row: an import file column, a batch template column and an optional
		''' integer INDEX.
		''' </summary>
		Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
			
			Private _IMPORTFILECOLUMN As String
			
			Public Property IMPORTFILECOLUMN() As String
				Get
					Return _IMPORTFILECOLUMN
				End Get
				Set
					_IMPORTFILECOLUMN = value
				End Set
			End Property
			
			Private _BATCHTEMPLATECOLUMN As String
			
			Public Property BATCHTEMPLATECOLUMN() As String
				Get
					Return _BATCHTEMPLATECOLUMN
				End Get
				Set
					_BATCHTEMPLATECOLUMN = value
				End Set
			End Property
			
			''' <summary>
			''' Stays Nothing when the source has no INDEX, a Nothing value or DBNull.
			''' </summary>
			Private _INDEX As System.Nullable(Of Integer)
			
			Public Property INDEX() As System.Nullable(Of Integer)
				Get
					Return _INDEX
				End Get
				Set
					_INDEX = value
				End Set
			End Property
			
			Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
				Dim value As Object = Nothing
				Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
				Dim temp_IMPORTFILECOLUMN As String = Nothing
				temp_IMPORTFILECOLUMN = Nothing
				If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", temp_IMPORTFILECOLUMN) Then
					Me.IMPORTFILECOLUMN = temp_IMPORTFILECOLUMN
				End If
				Dim temp_BATCHTEMPLATECOLUMN As String = Nothing
				temp_BATCHTEMPLATECOLUMN = Nothing
				If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", temp_BATCHTEMPLATECOLUMN) Then
					Me.BATCHTEMPLATECOLUMN = temp_BATCHTEMPLATECOLUMN
				End If
				value = Nothing
				dff = Nothing
				If dfi.TryGetValue("INDEX", dff) Then
					If (Not (dff) Is Nothing) Then
						value = dff.Value
						If (Not (value) Is Nothing) AndAlso (Not (value Is System.DBNull.Value)) Then
							' A string value is converted by
							' DataListUtility.DataListStringValueToInt and then to Integer.
							If (TypeOf value Is String) Then
								Me.INDEX = CType(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(value,String)),Integer)
							Else
								' Any other value must be a boxed Integer (or Nullable of
								' Integer); DirectCast throws InvalidCastException for other boxed
								' types such as Long.
								Me.INDEX = DirectCast(value,System.Nullable(Of Integer))
							End If
						End If
					End If
				End If
			End Sub
			
			''' <summary>
			''' An INDEX without a value boxes to Nothing here, matching how the outer builder
			''' treats empty nullables.
			''' </summary>
			Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
				Dim item As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
				Dim value As Object = Nothing
				value = Me.IMPORTFILECOLUMN
				item.SetValueIfNotNull("IMPORTFILECOLUMN", value)
				value = Me.BATCHTEMPLATECOLUMN
				item.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)
				value = Me.INDEX
				item.SetValueIfNotNull("INDEX", value)
				Return item
			End Function
			
		End Class
		
	End Class
	
End Class

''' <summary>
''' Static entry point for the form; the Private constructor means it is used only through its
''' shared members.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class ImportProcessEditForm2
	
	''' <summary>
	''' Fixed ID of the form's spec, returned both by SpecId and by the data object's
	''' DataFormInstanceID.
	''' </summary>
	Private Shared ReadOnly _specId As System.Guid = New System.Guid("dabcd991-4b1e-493c-ad54-81bd7e9c6e40")
	
	Private Sub New()
		MyBase.New
	End Sub
	
	Public Shared ReadOnly Property SpecId() As System.Guid
		Get
			Return _specId
		End Get
	End Property
	
	''' <summary>
	''' Request prepared for this spec with no record ID; callers set RecordID before loading.
	''' </summary>
	Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
		Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
	End Function
	
	''' <summary>
	''' Builds the request, sets the record ID and hands off to the request-based overload.
	''' </summary>
	Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal recordID As String) As ImportProcessEditForm2Data
		Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
		request.RecordID = recordID
		Return LoadData(provider, request)
	End Function
	
	''' <summary>
	''' The service call fills and returns an ImportProcessEditForm2Data for the given request.
	''' </summary>
	Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As ImportProcessEditForm2Data
		Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of ImportProcessEditForm2Data)(provider, request)
	End Function
	
End Class
End Namespace
