Namespace EditForms.ImportProcess

    ''' <summary>
    ''' Holds the fields of one import process form record and converts them to and from a
    ''' DataFormItem. SetValues reads a loaded item into the properties, and
    ''' BuildDataFormItemForSave writes them back; both recurse into the column map rows and their
    ''' nested rows. Saves are addressed by DataFormInstanceID, which is taken from
    ''' RE7IntegrationGivingSummaryImportProcessEditForm.SpecId.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class RE7IntegrationGivingSummaryImportProcessEditFormData
        Inherits Blackbaud.AppFx.WebAPI.EditFormData
        
        #Region  "Constructors "
        
        ''' <summary>
        ''' Creates an empty instance with no record ID. Every field starts as Nothing until it is
        ''' set or loaded.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing)
        End Sub
        
        ''' <summary>
        ''' The record ID always comes from request, so request must not be Nothing, or the
        ''' dereference throws NullReferenceException. A null reply, or a reply without a
        ''' DataFormItem, still gives an instance that carries that ID, with every field left
        ''' Nothing.
        ''' </summary>
        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            MyBase.New(request.RecordID)
            If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
                Me.SetValues(reply.DataFormItem)
            End If
        End Sub
        
        ''' <summary>
        ''' No base constructor is named, so the parameterless one runs implicitly and no record ID
        ''' is set. A null dfi leaves every field Nothing instead of throwing.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            If dfi IsNot Nothing Then
                Me.SetValues(dfi)
            End If
        End Sub
        
        ''' <summary>
        ''' Hands the XML string to the inherited string overload of SetValuesFromDataFormItem.
        ''' Unlike the DataFormItem constructor, this one does no null check.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
                Me.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub
        
        #End Region
        
        #Region  "Field properties "
        
        Public Property NAME As String
        
        Public Property DESCRIPTION As String
        
        ''' <summary>
        ''' Loaded through the raw field value rather than TryGetValueForPropertyAssignment, so a
        ''' null or DBNull value leaves it unchanged. IMPORTFILESERVER and BATCHOWNERID are loaded
        ''' the same way.
        ''' </summary>
        Public Property IMPORTFILECLIENT As String
        
        Public Property IMPORTFILESERVER As String
        
        Public Property ORIGINALFILENAME As String
        
        ''' <summary>
        ''' Nullable, so an unloaded template stays Nothing. SetValues assigns it only when the
        ''' lookup succeeds, so a missing field never becomes Guid.Empty.
        ''' </summary>
        Public Property BATCHTEMPLATEID As System.Nullable(Of System.Guid)
        
        ''' <summary>
        ''' A public array field, not a property. Nothing means no map was loaded, while an empty
        ''' array means a map with no rows. BuildDataFormItemForSave converts an empty array to an
        ''' empty DataFormItem array and passes Nothing on unchanged.
        ''' </summary>
        Public COLUMNMAP As COLUMNMAP_DATAITEM()
        
        Public Property DATEFORMAT As String
        
        Public Property FUZZYDATEFORMAT As String
        
        Public Property MONTHDAYFORMAT As String
        
        ''' <summary>
        ''' Each flag is set only when its field is found in the loaded item. On a freshly built
        ''' instance, Nothing therefore means the field was not loaded, not False.
        ''' </summary>
        Public Property CODETABLEUSEID As System.Nullable(Of Boolean)
        
        Public Property SIMPLEDATALISTUSEID As System.Nullable(Of Boolean)
        
        Public Property USEDEFAULTVALUEWHENBLANK As System.Nullable(Of Boolean)
        
        Public Property BATCHOWNERID As String
        
        #End Region
        
        ''' <summary>
        ''' Must return the ID of the form specification this data belongs to, because saves are
        ''' addressed by it.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
            Get
                Return RE7IntegrationGivingSummaryImportProcessEditForm.SpecId
            End Get
        End Property
        
        ''' <summary>
        ''' Builds a new DataFormItem from the current values on every call. Nothing is cached
        ''' between calls.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Return Me.BuildDataFormItemForSave
        End Function
        
        ''' <summary>
        ''' Assigns a field only when dfi contains it. Absent fields keep their current value
        ''' instead of being cleared, so calling this on a filled instance merges the two. Fields
        ''' are read in declaration order. An exception on one field, such as a COLUMNMAP value
        ''' without Items, stops every later field from loading.
        ''' </summary>
        Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            Dim fieldValue As Object = Nothing
            Dim fieldValueOriginal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim strValue As String = Nothing
            ' Neither boolValue nor guidValue is initialised here. Each is reset just before its
            ' TryGetValueForPropertyAssignment call.
            Dim boolValue As Boolean
            Dim guidValue As System.Guid
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("NAME", strValue) Then
                Me.NAME = strValue
            End If
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", strValue) Then
                Me.DESCRIPTION = strValue
            End If
            
            fieldValue = Nothing
            fieldValueOriginal = Nothing
            If dfi.TryGetValue("IMPORTFILECLIENT", fieldValueOriginal) Then
                If (fieldValueOriginal IsNot Nothing) Then
                    fieldValue = fieldValueOriginal.Value
                    ' Is binds tighter than Not, so each Not negates the whole Is comparison. The
                    ' block runs only when the value is neither Nothing nor DBNull.
                    If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                        ' Both branches use CType(..., String), so a non-string value goes through
                        ' the same run-time VB conversion as a string does.
                        If TypeOf fieldValue Is String Then
                            Me.IMPORTFILECLIENT = CType(fieldValue, String)
                        Else
                            Me.IMPORTFILECLIENT = CType(fieldValue, String)
                        End If
                    End If
                End If
            End If
            
            fieldValue = Nothing
            fieldValueOriginal = Nothing
            If dfi.TryGetValue("IMPORTFILESERVER", fieldValueOriginal) Then
                If (fieldValueOriginal IsNot Nothing) Then
                    fieldValue = fieldValueOriginal.Value
                    If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                        If TypeOf fieldValue Is String Then
                            Me.IMPORTFILESERVER = CType(fieldValue, String)
                        Else
                            Me.IMPORTFILESERVER = CType(fieldValue, String)
                        End If
                    End If
                End If
            End If
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", strValue) Then
                Me.ORIGINALFILENAME = strValue
            End If
            
            ' Reset to Guid.Empty, but BATCHTEMPLATEID is assigned only when the lookup succeeds,
            ' so a missing field never stores Guid.Empty.
            guidValue = Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidValue) Then
                Me.BATCHTEMPLATEID = guidValue
            End If
            
            fieldValue = Nothing
            fieldValueOriginal = Nothing
            ' A missing field, a null or DBNull value, or a value whose Items is Nothing leaves
            ' COLUMNMAP unchanged. In every other case the whole array is replaced, so rows
            ' already held are dropped rather than merged.
            If dfi.TryGetValue("COLUMNMAP", fieldValueOriginal) Then
                If (fieldValueOriginal IsNot Nothing) Then
                    fieldValue = fieldValueOriginal.Value
                    If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                        ' Items is late bound on Object, which needs Option Strict Off. A value
                        ' with no Items member throws MissingMemberException at run time.
                        fieldValue = fieldValue.Items
                        If (fieldValue IsNot Nothing) Then
                            Dim itemList As System.Collections.Generic.List(Of COLUMNMAP_DATAITEM) = New System.Collections.Generic.List(Of COLUMNMAP_DATAITEM)
                            ' The typed loop variable converts each element to DataFormItem, and
                            ' an element of another type throws InvalidCastException. For example,
                            ' three items give a three-element array in the same order, and zero
                            ' items give an empty array, not Nothing.
                            For Each item As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In CType(fieldValue,System.Collections.IEnumerable)
                                Dim newItem As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM
                                newItem.SetValues(item)
                                itemList.Add(newItem)
                            Next
                            fieldValue = itemList.ToArray()
                            Me.COLUMNMAP = CType(fieldValue, COLUMNMAP_DATAITEM())
                        End If
                    End If
                End If
            End If
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", strValue) Then
                Me.DATEFORMAT = strValue
            End If
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", strValue) Then
                Me.FUZZYDATEFORMAT = strValue
            End If
            
            strValue = Nothing
            
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", strValue) Then
                Me.MONTHDAYFORMAT = strValue
            End If
            
            ' Assigning Nothing to a Boolean sets it to False. The property is set only when the
            ' lookup succeeds, so this reset never reaches the property on its own.
            boolValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", boolValue) Then
                Me.CODETABLEUSEID = boolValue
            End If
            
            boolValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", boolValue) Then
                Me.SIMPLEDATALISTUSEID = boolValue
            End If
            
            boolValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", boolValue) Then
                Me.USEDEFAULTVALUEWHENBLANK = boolValue
            End If
            
            fieldValue = Nothing
            fieldValueOriginal = Nothing
            If dfi.TryGetValue("BATCHOWNERID", fieldValueOriginal) Then
                If (fieldValueOriginal IsNot Nothing) Then
                    fieldValue = fieldValueOriginal.Value
                    If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                        If TypeOf fieldValue Is String Then
                            Me.BATCHOWNERID = CType(fieldValue, String)
                        Else
                            Me.BATCHOWNERID = CType(fieldValue, String)
                        End If
                    End If
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Copies each field into a new DataFormItem in declaration order through
        ''' SetValueIfNotNull. Nullable properties are boxed into fieldValue first. A Nullable with
        ''' no value boxes to a null reference, so an unset BATCHTEMPLATEID or flag reaches
        ''' SetValueIfNotNull as Nothing, not as Guid.Empty or False.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim fieldValue As Object = Nothing
            
            fieldValue = Me.NAME
            dfi.SetValueIfNotNull("NAME", fieldValue)
            
            fieldValue = Me.DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", fieldValue)
            
            fieldValue = Me.IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", fieldValue)
            
            fieldValue = Me.IMPORTFILESERVER
            dfi.SetValueIfNotNull("IMPORTFILESERVER", fieldValue)
            
            fieldValue = Me.ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", fieldValue)
            
            fieldValue = Me.BATCHTEMPLATEID
            dfi.SetValueIfNotNull("BATCHTEMPLATEID", fieldValue)
            
            fieldValue = Me.COLUMNMAP
            ' Each row is converted through its own BuildDataFormItemForSave, which in turn
            ' converts that row's nested map.
            If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                Dim items As System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem) = New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                For Each tempDataItem As COLUMNMAP_DATAITEM In CType(fieldValue,System.Collections.IEnumerable)
                    Dim item As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = tempDataItem.BuildDataFormItemForSave
                    items.Add(item)
                Next
                ' For example, a two-row COLUMNMAP becomes a two-element DataFormItem array in the
                ' same order. An empty array becomes an empty array, and Nothing skips this block.
                fieldValue = items.ToArray
            End If
            ' fieldValue is either the built DataFormItem array or the Nothing read from
            ' COLUMNMAP.
            dfi.SetValueIfNotNull("COLUMNMAP", fieldValue)
            
            fieldValue = Me.DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", fieldValue)
            
            fieldValue = Me.FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", fieldValue)
            
            fieldValue = Me.MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", fieldValue)
            
            fieldValue = Me.CODETABLEUSEID
            dfi.SetValueIfNotNull("CODETABLEUSEID", fieldValue)
            
            fieldValue = Me.SIMPLEDATALISTUSEID
            dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", fieldValue)
            
            fieldValue = Me.USEDEFAULTVALUEWHENBLANK
            dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", fieldValue)
            
            fieldValue = Me.BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", fieldValue)
            
            Return dfi
        End Function
        
        ''' <summary>
        ''' Routes the base-class load path for a DataFormItem into SetValues, so the merge rules
        ''' there apply to it as well.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Me.SetValues(dataFormItem)
        End Sub
        
        ''' <summary>
        ''' One row of the import map: an import file column, its batch template column, and an
        ''' optional nested map. It declares no constructor, so the default one leaves every member
        ''' Nothing.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM
            
            Public Property IMPORTFILECOLUMN As String
            
            Public Property BATCHTEMPLATECOLUMN As String
            
            ''' <summary>
            ''' A public array field. It stays Nothing when the loaded row carried no nested map. An
            ''' empty nested list loads as an empty array.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM()
            
            ''' <summary>
            ''' Follows the same rules as the parent SetValues: absent fields keep their value, and
            ''' a nested map that is present replaces the whole array.
            ''' </summary>
            Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim fieldValue As Object = Nothing
                Dim fieldValueOriginal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim strValue As String = Nothing
                
                strValue = Nothing
                
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strValue) Then
                    Me.IMPORTFILECOLUMN = strValue
                End If
                
                strValue = Nothing
                
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strValue) Then
                    Me.BATCHTEMPLATECOLUMN = strValue
                End If
                
                fieldValue = Nothing
                fieldValueOriginal = Nothing
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", fieldValueOriginal) Then
                    If (fieldValueOriginal IsNot Nothing) Then
                        fieldValue = fieldValueOriginal.Value
                        If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                            ' Late bound, as in the parent. A value without an Items member throws
                            ' MissingMemberException.
                            fieldValue = fieldValue.Items
                            If (fieldValue IsNot Nothing) Then
                                Dim itemList As System.Collections.Generic.List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM) = New System.Collections.Generic.List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
                                For Each item As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In CType(fieldValue,System.Collections.IEnumerable)
                                    Dim newItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM
                                    newItem.SetValues(item)
                                    itemList.Add(newItem)
                                Next
                                fieldValue = itemList.ToArray()
                                Me.COLLECTIONFIELDCOLUMNMAP = CType(fieldValue, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                            End If
                        End If
                    End If
                End If
            End Sub
            
            ''' <summary>
            ''' Writes this row's two columns, then converts the nested rows, in array order, into a
            ''' DataFormItem array. A nested map of Nothing is passed on unchanged.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim fieldValue As Object = Nothing
                
                fieldValue = Me.IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", fieldValue)
                
                fieldValue = Me.BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", fieldValue)
                
                fieldValue = Me.COLLECTIONFIELDCOLUMNMAP
                If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                    Dim items As System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem) = New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    For Each tempDataItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM In CType(fieldValue,System.Collections.IEnumerable)
                        Dim item As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = tempDataItem.BuildDataFormItemForSave
                        items.Add(item)
                    Next
                    fieldValue = items.ToArray
                End If
                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", fieldValue)
                
                Return dfi
            End Function
            
            ''' <summary>
            ''' A nested column pair. INDEX carries its sequence number and is the only member that
            ''' is not a string.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
                
                Public Property IMPORTFILECOLUMN As String
                
                Public Property BATCHTEMPLATECOLUMN As String
                
                ''' <summary>
                ''' Nullable, so a row loaded without INDEX stays Nothing and is saved as a null
                ''' reference.
                ''' </summary>
                Public Property INDEX As System.Nullable(Of Integer)
                
                Friend Overloads Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    Dim fieldValue As Object = Nothing
                    Dim fieldValueOriginal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                    Dim strValue As String = Nothing
                    
                    strValue = Nothing
                    
                    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strValue) Then
                        Me.IMPORTFILECOLUMN = strValue
                    End If
                    
                    strValue = Nothing
                    
                    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strValue) Then
                        Me.BATCHTEMPLATECOLUMN = strValue
                    End If
                    
                    fieldValue = Nothing
                    fieldValueOriginal = Nothing
                    If dfi.TryGetValue("INDEX", fieldValueOriginal) Then
                        If (fieldValueOriginal IsNot Nothing) Then
                            fieldValue = fieldValueOriginal.Value
                            If ((Not (fieldValue) Is Nothing) AndAlso (Not (fieldValue) Is DBNull.Value)) Then
                                ' INDEX may arrive as a string or as a boxed value. Strings go
                                ' through DataListUtility.DataListStringValueToInt rather than a
                                ' direct cast.
                                If TypeOf fieldValue Is String Then
                                    Me.INDEX = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(fieldValue, String))
                                Else
                                    ' Assigns an Object to a Nullable(Of Integer) by implicit late
                                    ' conversion, which needs Option Strict Off. For example, a
                                    ' boxed Integer 3 sets INDEX to 3.
                                    Me.INDEX = fieldValue
                                End If
                            End If
                        End If
                    End If
                End Sub
                
                ''' <summary>
                ''' An INDEX with no value boxes to a null reference, so it reaches
                ''' SetValueIfNotNull as Nothing rather than 0.
                ''' </summary>
                Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                    Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                    Dim fieldValue As Object = Nothing
                    
                    fieldValue = Me.IMPORTFILECOLUMN
                    dfi.SetValueIfNotNull("IMPORTFILECOLUMN", fieldValue)
                    
                    fieldValue = Me.BATCHTEMPLATECOLUMN
                    dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", fieldValue)
                    
                    fieldValue = Me.INDEX
                    dfi.SetValueIfNotNull("INDEX", fieldValue)
                    
                    Return dfi
                End Function
            End Class
        End Class
    End Class
    
End Namespace
