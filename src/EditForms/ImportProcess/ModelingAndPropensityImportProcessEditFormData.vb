' Holds the values of one import-process edit form and converts them to and from the AppFx
' DataFormItem field bag used by the web API. Loading goes through SetValues, which copies each
' named field onto a property, and saving goes through BuildDataFormItemForSave, which writes
' every property back under the same field name. The column map is a two-level tree: each nested
' item class has its own SetValues and BuildDataFormItemForSave pair, and the parent calls these
' once per entry, so the whole tree round-trips in both directions. The companion form class keeps
' the fixed spec ID that the data class reports as its DataFormInstanceID. It also builds load
' requests, with LoadData(recordID) filling RecordID on a fresh request before delegating to the
' request overload.
Imports System.CodeDom.Compiler

Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace EditForms.ImportProcess

    ''' <summary>
    ''' Sealed data object whose property names match the form's field names exactly, because
    ''' SetValues and BuildDataFormItemForSave look fields up by those literal strings.
    ''' </summary>
    <GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ModelingAndPropensityImportProcessEditFormData

        Inherits EditFormData

        Public Sub New()
            ' A new, unsaved form has no record, so Nothing is passed as the record ID.
            MyBase.New(Nothing)
        End Sub

        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            ' request is dereferenced here without a check, so callers must always pass a
            ' non-Nothing request even when reply may be Nothing.
            MyBase.New(request.RecordID)
            ' A missing reply or an empty DataFormItem leaves every property at its default, so
            ' the object still carries the record ID but no field values.
            If (Not (reply) Is Nothing AndAlso Not (reply.DataFormItem) Is Nothing) Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' A Nothing item is skipped, leaving all properties unset.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            If dfi IsNot Nothing Then
                SetValues(dfi)
            End If
        End Sub

        Public Sub New(ByVal dataFormItemXml As String)
            ' The raw XML goes to the String overload of SetValuesFromDataFormItem, inherited from
            ' EditFormData, rather than to the DataFormItem override below.
            SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        Public Property NAME() As String

        Public Property DESCRIPTION() As String

        Public Property IMPORTFILECLIENT() As String

        Public Property IMPORTFILESERVER() As String

        Public Property ORIGINALFILENAME() As String

        ''' <summary>
        ''' Nullable so that "never loaded" (Nothing) stays distinct from a loaded Guid, including
        ''' Guid.Empty.
        ''' </summary>
        Public Property BATCHTEMPLATEID() As System.Nullable(Of Guid)

        ''' <summary>
        ''' Declared as a field rather than a property; it is replaced as a whole array when loaded,
        ''' never appended to.
        ''' </summary>
        Public COLUMNMAP As COLUMNMAP_DATAITEM()

        Public Property DATEFORMAT() As String

        Public Property FUZZYDATEFORMAT() As String

        Public Property MONTHDAYFORMAT() As String

        Public Property CODETABLEUSEID() As System.Nullable(Of Boolean)

        Public Property SIMPLEDATALISTUSEID() As System.Nullable(Of Boolean)

        Public Property USEDEFAULTVALUEWHENBLANK() As System.Nullable(Of Boolean)

        Public Property BATCHOWNERID() As String

        ''' <summary>
        ''' Ties this data object to the form spec held by
        ''' ModelingAndPropensityImportProcessEditForm, so the base class can address the right
        ''' form.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As Guid
            Get
                Return ModelingAndPropensityImportProcessEditForm.SpecId
            End Get
        End Property

        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            ' Builds a fresh DataFormItem on each call, so changes made to the returned item do
            ' not flow back into these properties.
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Each property is assigned only when its field lookup succeeds, so calling this on an
        ''' already filled object overwrites the fields present in dfi and keeps the rest.
        ''' </summary>
        Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            Dim value As Object = Nothing
            Dim dataFormFieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim strValue As String = Nothing
            ' Shared by the three Boolean fields; it is reset to False before each lookup so one
            ' field's result cannot leak into the next.
            Dim boolValue As Boolean

            ' The string scratch variable is cleared before every lookup for the same reason, so a
            ' failed lookup never reuses the previous field's text.
            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("NAME", strValue) Then
                NAME = (strValue)
            End If

            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", strValue) Then
                DESCRIPTION = (strValue)
            End If

            value = Nothing
            dataFormFieldValue = Nothing
            ' Read through the raw field value instead of the typed helper, so Nothing and DBNull
            ' values are filtered out explicitly before assignment.
            If dfi.TryGetValue("IMPORTFILECLIENT", dataFormFieldValue) Then
                If (dataFormFieldValue) IsNot Nothing Then
                    value = dataFormFieldValue.Value
                    ' A field that is present but null or DBNull leaves IMPORTFILECLIENT unchanged
                    ' rather than setting it to Nothing.
                    If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                        If TypeOf (value) Is String Then
                            IMPORTFILECLIENT = CType((value), String)
                        Else
                            IMPORTFILECLIENT = CType((value), String)
                        End If
                    End If
                End If
            End If

            value = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("IMPORTFILESERVER", dataFormFieldValue) Then
                If (dataFormFieldValue) IsNot Nothing Then
                    value = dataFormFieldValue.Value
                    If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                        If TypeOf (value) Is String Then
                            IMPORTFILESERVER = CType((value), String)
                        Else
                            IMPORTFILESERVER = CType((value), String)
                        End If
                    End If
                End If
            End If

            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", strValue) Then
                ORIGINALFILENAME = (strValue)
            End If

            ' Starts at Guid.Empty, but that value is only copied into BATCHTEMPLATEID when the
            ' lookup returns True.
            Dim guidBATCHTEMPLATEIDValue As Guid = Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidBATCHTEMPLATEIDValue) Then
                BATCHTEMPLATEID = (guidBATCHTEMPLATEIDValue)
            End If

            value = Nothing
            dataFormFieldValue = Nothing
            ' The collection field holds nested DataFormItems, one per column mapping row, which
            ' are converted below into COLUMNMAP_DATAITEM objects.
            If dfi.TryGetValue("COLUMNMAP", dataFormFieldValue) Then
                If (dataFormFieldValue) IsNot Nothing Then
                    value = dataFormFieldValue.Value
                    If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                        ' value is typed Object, so Items is resolved at run time against whatever
                        ' collection object the field holds.
                        value = value.Items
                        If (value) IsNot Nothing Then
                            Dim itemCollection As List(Of COLUMNMAP_DATAITEM) = New List(Of COLUMNMAP_DATAITEM)()
                            Dim dfi2 As DataFormItem
                            Dim item As COLUMNMAP_DATAITEM
                            ' Each child item fills itself from its own DataFormItem, and that in
                            ' turn fills its COLLECTIONFIELDCOLUMNMAP, so the whole tree is
                            ' rebuilt in one pass.
                            For Each dfi2 In (CType(value, IEnumerable))
                                item = New COLUMNMAP_DATAITEM()
                                item.SetValues(dfi2)
                                itemCollection.Add(item)
                            Next
                            ' Order is kept: a field with three rows yields a three-element array
                            ' with the rows in the same order; an empty collection yields an empty
                            ' array, not Nothing.
                            value = itemCollection.ToArray()
                            COLUMNMAP = (CType(value, COLUMNMAP_DATAITEM()))
                        End If
                    End If
                End If
            End If

            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", strValue) Then
                DATEFORMAT = (strValue)
            End If

            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", strValue) Then
                FUZZYDATEFORMAT = (strValue)
            End If

            strValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", strValue) Then
                MONTHDAYFORMAT = (strValue)
            End If

            ' Bools land in Nullable(Of Boolean) so that an absent field stays Nothing instead of
            ' reading as False.
            boolValue = False
            If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", boolValue) Then
                CODETABLEUSEID = (boolValue)
            End If

            boolValue = False
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", boolValue) Then
                SIMPLEDATALISTUSEID = (boolValue)
            End If

            boolValue = False
            If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", boolValue) Then
                USEDEFAULTVALUEWHENBLANK = (boolValue)
            End If

            value = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("BATCHOWNERID", dataFormFieldValue) Then
                If (dataFormFieldValue) IsNot Nothing Then
                    value = dataFormFieldValue.Value
                    If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                        If TypeOf (value) Is String Then
                            BATCHOWNERID = CType((value), String)
                        Else
                            BATCHOWNERID = CType((value), String)
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Mirrors SetValues field by field; every property is written under the same name it was
        ''' read from, so a load followed by a save keeps the same field set.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim dfi As DataFormItem = New DataFormItem()
            Dim value As Object = Nothing

            value = NAME
            dfi.SetValueIfNotNull("NAME", (value))

            value = DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", (value))

            value = IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", (value))

            value = IMPORTFILESERVER
            dfi.SetValueIfNotNull("IMPORTFILESERVER", (value))

            value = ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", (value))

            value = BATCHTEMPLATEID
            dfi.SetValueIfNotNull("BATCHTEMPLATEID", (value))

            ' The array of COLUMNMAP_DATAITEM objects must become an array of DataFormItem before
            ' being stored, since the field bag holds nested items, not the typed objects.
            value = COLUMNMAP
            If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                Dim itemCollection As List(Of DataFormItem) = New List(Of DataFormItem)()
                Dim dfi2 As DataFormItem
                Dim item As COLUMNMAP_DATAITEM

                ' Each entry serializes itself, including its own nested collection, through its
                ' BuildDataFormItemForSave.
                For Each item In (CType(value, IEnumerable))
                    dfi2 = item.BuildDataFormItemForSave()
                    itemCollection.Add(dfi2)
                Next
                value = itemCollection.ToArray()
            End If
            ' When COLUMNMAP is Nothing, value is still Nothing here and is passed on unchanged;
            ' otherwise it is the converted DataFormItem array in the original order.
            dfi.SetValueIfNotNull("COLUMNMAP", (value))

            value = DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", (value))

            value = FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", (value))

            value = MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", (value))

            value = CODETABLEUSEID
            dfi.SetValueIfNotNull("CODETABLEUSEID", (value))

            value = SIMPLEDATALISTUSEID
            dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", (value))

            value = USEDEFAULTVALUEWHENBLANK
            dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", (value))

            value = BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", (value))

            Return dfi
        End Function

        ''' <summary>
        ''' The base-class entry point for filling from a DataFormItem simply routes into SetValues,
        ''' so both paths share one mapping.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub

        ''' <summary>
        ''' One row of the column map, pairing an import file column with a batch template column,
        ''' plus its own list of collection-field mappings.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM

            Public Property IMPORTFILECOLUMN() As String

            Public Property BATCHTEMPLATECOLUMN() As String

            ''' <summary>
            ''' Nested collection handled the same way as COLUMNMAP one level up: replaced as a
            ''' whole array on load, converted to DataFormItems on save.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM()

            ''' <summary>
            ''' Called by the parent once per row, with dfi being that row's nested DataFormItem.
            ''' </summary>
            Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim value As Object = Nothing
                Dim dataFormFieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim strValue As String = Nothing

                strValue = Nothing
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strValue) Then
                    IMPORTFILECOLUMN = (strValue)
                End If

                strValue = Nothing
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strValue) Then
                    BATCHTEMPLATECOLUMN = (strValue)
                End If

                value = Nothing
                dataFormFieldValue = Nothing
                ' Same conversion as the parent's COLUMNMAP block, one level deeper, producing
                ' COLLECTIONFIELDCOLUMNMAP_DATAITEM objects in field order.
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dataFormFieldValue) Then
                    If (dataFormFieldValue) IsNot Nothing Then
                        value = dataFormFieldValue.Value
                        If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                            value = value.Items
                            If (value) IsNot Nothing Then
                                Dim itemCollection As List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM) = New List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)()
                                Dim dfi2 As DataFormItem
                                Dim item As COLLECTIONFIELDCOLUMNMAP_DATAITEM
                                For Each dfi2 In (CType(value, IEnumerable))
                                    item = New COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                                    item.SetValues(dfi2)
                                    itemCollection.Add(item)
                                Next
                                value = itemCollection.ToArray()
                                COLLECTIONFIELDCOLUMNMAP = (CType(value, COLLECTIONFIELDCOLUMNMAP_DATAITEM()))
                            End If
                        End If
                    End If
                End If

            End Sub

            ''' <summary>
            ''' Friend so the parent's BuildDataFormItemForSave can call it for each row while
            ''' outside callers go through ToDataFormItem.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfi As DataFormItem = New DataFormItem()
                Dim value As Object = Nothing

                value = IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", (value))

                value = BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", (value))

                ' A row with no collection-field mappings passes Nothing on; otherwise each
                ' mapping is turned into its own DataFormItem.
                value = COLLECTIONFIELDCOLUMNMAP
                If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                    Dim itemCollection As List(Of DataFormItem) = New List(Of DataFormItem)()
                    Dim dfi2 As DataFormItem
                    Dim item As COLLECTIONFIELDCOLUMNMAP_DATAITEM

                    For Each item In (CType(value, IEnumerable))
                        dfi2 = item.BuildDataFormItemForSave()
                        itemCollection.Add(dfi2)
                    Next
                    value = itemCollection.ToArray()
                End If
                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", (value))

                Return dfi
            End Function

            ''' <summary>
            ''' Leaf of the column map tree: it has no nested collection, so its SetValues and
            ''' BuildDataFormItemForSave only handle scalar fields.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM

                Public Property IMPORTFILECOLUMN() As String

                Public Property BATCHTEMPLATECOLUMN() As String

                ''' <summary>
                ''' Bracketed because INDEX is a reserved word in the language; Nullable so an
                ''' absent index stays Nothing.
                ''' </summary>
                Public Property [INDEX]() As System.Nullable(Of Integer)

                Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    Dim value As Object = Nothing
                    Dim dataFormFieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                    Dim strValue As String = Nothing

                    strValue = Nothing
                    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strValue) Then
                        IMPORTFILECOLUMN = (strValue)
                    End If

                    strValue = Nothing
                    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strValue) Then
                        BATCHTEMPLATECOLUMN = (strValue)
                    End If

                    value = Nothing
                    dataFormFieldValue = Nothing
                    ' INDEX may arrive either as text or as a boxed number, so the raw value is
                    ' inspected rather than read through the typed helper.
                    If dfi.TryGetValue("INDEX", dataFormFieldValue) Then
                        If (dataFormFieldValue) IsNot Nothing Then
                            value = dataFormFieldValue.Value
                            If (value) IsNot Nothing AndAlso value IsNot System.DBNull.Value Then
                                If TypeOf (value) Is String Then
                                    ' Text values, for example "3", are converted by
                                    ' DataListUtility.DataListStringValueToInt before assignment.
                                    [INDEX] = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType((value), String))
                                Else
                                    ' Non-text values, for example a boxed Integer 3, are cast
                                    ' straight to Nullable(Of Integer), giving 3.
                                    [INDEX] = CType((value), System.Nullable(Of Integer))
                                End If
                            End If
                        End If
                    End If

                End Sub

                Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                    Dim dfi As DataFormItem = New DataFormItem()
                    Dim value As Object = Nothing

                    value = IMPORTFILECOLUMN
                    dfi.SetValueIfNotNull("IMPORTFILECOLUMN", (value))

                    value = BATCHTEMPLATECOLUMN
                    dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", (value))

                    value = [INDEX]
                    ' The nullable index is boxed into value, so an unset index is passed on as
                    ' Nothing.
                    dfi.SetValueIfNotNull("INDEX", (value))

                    Return dfi
                End Function

            End Class

        End Class

    End Class

    ''' <summary>
    ''' Static access point for the form: holds its spec ID and builds load requests; the private
    ''' constructor keeps it from being instantiated.
    ''' </summary>
    <GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ModelingAndPropensityImportProcessEditForm

        ''' <summary>
        ''' Fixed identifier of the form spec, returned by SpecId and passed into every load request
        ''' built here.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("49f40b8e-ef5f-41ef-b468-31eacf45074c")

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property SpecId() As Guid
            Get
                Return _specId
            End Get
        End Property

        ''' <summary>
        ''' Returns a request already bound to this form's spec; the caller still has to fill
        ''' RecordID before loading.
        ''' </summary>
        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
            Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
        End Function

        Public Shared Overloads Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As ModelingAndPropensityImportProcessEditFormData
            Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = ModelingAndPropensityImportProcessEditForm.CreateLoadRequest(provider)
            ' The record to load is chosen here, after the request has been bound to the spec.
            request.RecordID = recordID
            Return ModelingAndPropensityImportProcessEditForm.LoadData(provider, request)
        End Function

        Public Shared Overloads Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As ModelingAndPropensityImportProcessEditFormData
            ' The service call returns the result typed as the data class, so callers get the
            ' filled ModelingAndPropensityImportProcessEditFormData back directly.
            Return DataFormServices.GetFormData(Of ModelingAndPropensityImportProcessEditFormData)(provider, request)
        End Function

    End Class

End Namespace
