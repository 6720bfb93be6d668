' Holds the values of the Import Process edit form and moves them to and from the DataFormItem
' field bag used by the web API. Loading goes through ImportProcessEditForm.LoadData, which asks
' DataFormServices.GetFormData for an ImportProcessEditFormData, and SetValues copies each named
' field into a property. Saving runs the other way through ToDataFormItem and
' BuildDataFormItemForSave. COLUMNMAP is a nested collection: each COLUMNMAP_DATAITEM carries its
' own COLLECTIONFIELDCOLUMNMAP array, and both levels read and write themselves with the same
' SetValues and BuildDataFormItemForSave pair. The field-name strings used for reading and for
' writing must match each other and the form specification named by SpecId.
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace EditForms.ImportProcess
    '''<summary>
    '''Form data class for the form: Import Process
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessEditFormData
        Inherits EditFormData

        ''' <summary>
        ''' The Name of the List
        ''' </summary>
        Public Property NAME() As String
        ''' <summary>
        ''' Label used to describe the List
        ''' </summary>
        Public Property DESCRIPTION() As String
        ''' <summary>
        ''' Temporary location of the Import file on the user's PC (temp dir).  Used by Windows for uploading the file to the Import Server.  We track this for cleanup purposes.
        ''' </summary>
        Public Property IMPORTFILECLIENT() As String
        ''' <summary>
        ''' Location on Import Server of the staged import file.
        ''' </summary>
        Public Property IMPORTFILESERVER() As String
        ''' <summary>
        ''' Track the original name of the file on the user's PC.
        ''' </summary>
        Public Property ORIGINALFILENAME() As String
        ''' <summary>
        ''' Template this import is based on.
        ''' </summary>
        Public Property BATCHTEMPLATEID() As System.Nullable(Of Guid)
        ''' <summary>
        ''' Collection of allowed value pairs.  
        ''' </summary>
        Public COLUMNMAP() As COLUMNMAP_DATAITEM
        ''' <summary>
        ''' A dateformat to use for this import when validating and staging data
        ''' </summary>
        Public Property DATEFORMAT() As String
        ''' <summary>
        ''' A fuzzy dateformat to use for this import when validating and staging data
        ''' </summary>
        Public Property FUZZYDATEFORMAT() As String
        ''' <summary>
        ''' A month day dateformat to use for this import when validating and staging data
        ''' </summary>
        Public Property MONTHDAYFORMAT() As String
        ''' <summary>
        ''' Value to indicate whether the codetable translation checkbox is checked
        ''' </summary>
        Public Property CODETABLEUSEID() As System.Nullable(Of Boolean)
        ''' <summary>
        ''' Value to indicate whether the simpledatalist translation checkbox is checked
        ''' </summary>
        Public Property SIMPLEDATALISTUSEID() As System.Nullable(Of Boolean)
        ''' <summary>
        ''' Value indicating whether to use default values when the imported value is null/empty
        ''' </summary>
        Public Property USEDEFAULTVALUEWHENBLANK() As System.Nullable(Of Boolean)
        ''' <summary>
        ''' Id stored when user selects the owner of the Import.  On import completion batches are created using this information.
        ''' </summary>
        Public Property BATCHOWNERID() As String
        ''' <summary>
        ''' Returns the same GUID that CreateLoadRequest puts on load requests, so data built here
        ''' and data loaded there refer to one form specification.
        ''' </summary>
        Public ReadOnly Overrides Property DataFormInstanceID() As Guid
            Get
                Return Global.FirstClassLibrary.EditForms.ImportProcess.ImportProcessEditForm.SpecId
            End Get
        End Property

        Public Sub New()
            ' The explicit Nothing cast to String picks the base constructor that takes a record
            ' ID string, leaving the record unset for a new, empty form.
            MyBase.New(CType(Nothing, String))
        End Sub

        ''' <summary>
        ''' Used when a load reply comes back. The record ID is read from the request, so request
        ''' must not be Nothing. A Nothing reply, or a reply without a DataFormItem, just leaves
        ''' every property at its default.
        ''' </summary>
        Friend Sub New(ByVal reply As ServiceProxy.DataFormLoadReply, ByVal request As ServiceProxy.DataFormLoadRequest)
            MyBase.New(request.RecordID)
            If (reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing) Then
                SetValues(reply.DataFormItem)
            End If

        End Sub

        ''' <summary>
        ''' A Nothing item is tolerated here and gives an empty form, unlike SetValues, which reads
        ''' from dfi at once.
        ''' </summary>
        Public Sub New(ByVal dfi As DataFormItem)
            MyBase.New()
            If (dfi IsNot Nothing) Then
                SetValues(dfi)
            End If

        End Sub

        ''' <summary>
        ''' No parsing happens here; the XML text is passed straight to SetValuesFromDataFormItem,
        ''' which must fill the properties.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.New()
            Me.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        ''' <summary>
        ''' Saving and the public ToDataFormItem share one builder, so a field added to the form
        ''' must be added there and in SetValues.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Copies each field found in dfi into the matching property. A field absent from dfi is
        ''' skipped, so its property keeps whatever value it had, which is Nothing on a fresh
        ''' instance. dfi must not be Nothing, and each block is independent, so their order does
        ''' not matter.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            Dim o As Object = Nothing
            Dim dff As DataFormFieldValue = Nothing
            Dim s As String = Nothing
            s = Nothing
            s = Nothing
            ' Plain string fields go through TryGetValueForPropertyAssignment, whose return value
            ' decides whether s is assigned.
            If dfi.TryGetValueForPropertyAssignment("NAME", s) Then
                Me.NAME = s
            End If
            s = Nothing
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", s) Then
                Me.DESCRIPTION = s
            End If
            o = Nothing
            dff = Nothing
            ' IMPORTFILECLIENT, IMPORTFILESERVER and BATCHOWNERID are read from the raw
            ' DataFormFieldValue instead, with CStr turning whatever value type arrives into text.
            If dfi.TryGetValue("IMPORTFILECLIENT", dff) Then
                If Not (dff Is Nothing) Then
                    o = dff.Value
                    ' Both Nothing and DBNull count as no value, so the property is left
                    ' unassigned rather than set to text.
                    If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                        If TypeOf o Is String Then
                            Me.IMPORTFILECLIENT = CStr(o)
                        Else
                            Me.IMPORTFILECLIENT = CStr(o)
                        End If

                    End If

                End If

            End If

            o = Nothing
            dff = Nothing
            If dfi.TryGetValue("IMPORTFILESERVER", dff) Then
                If Not (dff Is Nothing) Then
                    o = dff.Value
                    If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                        If TypeOf o Is String Then
                            Me.IMPORTFILESERVER = CStr(o)
                        Else
                            Me.IMPORTFILESERVER = CStr(o)
                        End If

                    End If

                End If

            End If

            s = Nothing
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", s) Then
                Me.ORIGINALFILENAME = s
            End If
            ' guidValue only receives the ByRef result. BATCHTEMPLATEID is assigned only when the
            ' lookup succeeds, so an absent field leaves it without a value.
            Dim guidValue As Guid = Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidValue) Then
                Me.BATCHTEMPLATEID = guidValue
            End If
            o = Nothing
            dff = Nothing
            ' The collection field holds nested rows. Each row's DataFormItem is turned into a
            ' COLUMNMAP_DATAITEM, which reads its own fields and its own subrows.
            If dfi.TryGetValue("COLUMNMAP", dff) Then
                If Not (dff Is Nothing) Then
                    o = dff.Value
                    If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                        ' o is typed Object, so Items is resolved late, at run time, which needs
                        ' Option Strict Off.
                        o = o.Items
                        If Not (o Is Nothing) Then
                            Dim dfiList_COLUMNMAP_List As List(Of COLUMNMAP_DATAITEM) = New List(Of COLUMNMAP_DATAITEM)()
                            ' Each element is cast to DataFormItem, and rows keep their incoming
                            ' order; for example, two incoming rows become COLUMNMAP(0) and
                            ' COLUMNMAP(1).
                            For Each dfi_COLUMNMAP_Item As DataFormItem In DirectCast(o, IEnumerable)
                                Dim COLUMNMAPItem As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM()
                                COLUMNMAPItem.SetValues(dfi_COLUMNMAP_Item)
                                dfiList_COLUMNMAP_List.Add(COLUMNMAPItem)
                            Next

                            ' An Items collection with no elements produces an empty array rather
                            ' than Nothing, so an empty map stays distinct from a missing one.
                            o = dfiList_COLUMNMAP_List.ToArray()
                            Me.COLUMNMAP = DirectCast(o, COLUMNMAP_DATAITEM())
                        End If

                    End If

                End If

            End If

            ' The three date format fields are copied as plain text; nothing in this class checks
            ' their contents.
            s = Nothing
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", s) Then
                Me.DATEFORMAT = s
            End If
            s = Nothing
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", s) Then
                Me.FUZZYDATEFORMAT = s
            End If
            s = Nothing
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", s) Then
                Me.MONTHDAYFORMAT = s
            End If
            ' Each checkbox has its own Boolean local. As with the GUID, a value is stored only
            ' when the lookup succeeds, so an absent checkbox field stays Nothing rather than
            ' False.
            Dim b As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", b) Then
                Me.CODETABLEUSEID = b
            End If
            Dim b0 As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", b0) Then
                Me.SIMPLEDATALISTUSEID = b0
            End If
            Dim b1 As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", b1) Then
                Me.USEDEFAULTVALUEWHENBLANK = b1
            End If
            o = Nothing
            dff = Nothing
            If dfi.TryGetValue("BATCHOWNERID", dff) Then
                If Not (dff Is Nothing) Then
                    o = dff.Value
                    If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                        If TypeOf o Is String Then
                            Me.BATCHOWNERID = CStr(o)
                        Else
                            Me.BATCHOWNERID = CStr(o)
                        End If

                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' Builds a fresh DataFormItem from the current properties. o is reused as a boxed holder
        ''' for each value before it is passed to SetValueIfNotNull under the same name that
        ''' SetValues reads.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As DataFormItem
            Dim dfi As DataFormItem = New DataFormItem()
            Dim o As Object = Nothing
            o = Me.NAME
            dfi.SetValueIfNotNull("NAME", o)
            o = Me.DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", o)
            o = Me.IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", o)
            o = Me.IMPORTFILESERVER
            dfi.SetValueIfNotNull("IMPORTFILESERVER", o)
            o = Me.ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", o)
            ' Boxing a Nullable that has no value yields Nothing, so an unset BATCHTEMPLATEID or
            ' checkbox passes Nothing rather than a default Guid or False.
            o = Me.BATCHTEMPLATEID
            dfi.SetValueIfNotNull("BATCHTEMPLATEID", o)
            o = Me.COLUMNMAP
            ' Rows are converted only when COLUMNMAP is set. Each row builds its own DataFormItem,
            ' including its COLLECTIONFIELDCOLUMNMAP subrows.
            If (o IsNot Nothing AndAlso o IsNot System.DBNull.Value) Then
                Dim List_List As List(Of DataFormItem) = New List(Of DataFormItem)()
                For Each COLUMNMAPItem As COLUMNMAP_DATAITEM In DirectCast(o, IEnumerable)
                    Dim dfi_COLUMNMAP_Item As DataFormItem = COLUMNMAPItem.BuildDataFormItemForSave()
                    List_List.Add(dfi_COLUMNMAP_Item)
                Next

                ' The array of row items replaces the typed array in o, so the field is written as
                ' DataFormItem rows. A zero-length COLUMNMAP gives an empty row array.
                o = List_List.ToArray()
            End If

            ' When COLUMNMAP is Nothing, o is still Nothing at this point and the field is passed
            ' as Nothing.
            dfi.SetValueIfNotNull("COLUMNMAP", o)
            o = Me.DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", o)
            o = Me.FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", o)
            o = Me.MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", o)
            o = Me.CODETABLEUSEID
            dfi.SetValueIfNotNull("CODETABLEUSEID", o)
            o = Me.SIMPLEDATALISTUSEID
            dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", o)
            o = Me.USEDEFAULTVALUEWHENBLANK
            dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", o)
            o = Me.BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", o)
            Return dfi
        End Function

        ''' <summary>
        ''' Routes the base class's DataFormItem entry point to SetValues, so loading through the
        ''' base type fills the same properties as the constructors do.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
            SetValues(dataFormItem)
        End Sub

        ''' <summary>
        ''' Holds one mapping from an import file column to a batch template column, with its own
        ''' nested COLLECTIONFIELDCOLUMNMAP rows. Its Friend SetValues and BuildDataFormItemForSave
        ''' are called by the outer class while it reads and writes COLUMNMAP.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM
            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Column in the Import file
            ''' </summary>
            Public Property IMPORTFILECOLUMN() As String
            ''' <summary>
            ''' Corresponding column on the batch template
            ''' </summary>
            Public Property BATCHTEMPLATECOLUMN() As String
            ''' <summary>
            ''' This is a public array field, not a property. It stays Nothing when the incoming row
            ''' has no COLLECTIONFIELDCOLUMNMAP value.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP() As COLLECTIONFIELDCOLUMNMAP_DATAITEM
            ''' <summary>
            ''' Follows the outer SetValues one level down: string fields go through
            ''' TryGetValueForPropertyAssignment, and the collection goes through its Items.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As DataFormItem)
                Dim o As Object = Nothing
                Dim dff As DataFormFieldValue = Nothing
                Dim s As String = Nothing
                s = Nothing
                s = Nothing
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", s) Then
                    Me.IMPORTFILECOLUMN = s
                End If
                s = Nothing
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", s) Then
                    Me.BATCHTEMPLATECOLUMN = s
                End If
                o = Nothing
                dff = Nothing
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dff) Then
                    If Not (dff Is Nothing) Then
                        o = dff.Value
                        If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                            ' As at the outer level, Items is bound late, at run time.
                            o = o.Items
                            If Not (o Is Nothing) Then
                                Dim dfiList_COLLECTIONFIELDCOLUMNMAP_List As List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM) = New List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)()
                                For Each dfi_COLLECTIONFIELDCOLUMNMAP_Item As DataFormItem In DirectCast(o, IEnumerable)
                                    Dim COLLECTIONFIELDCOLUMNMAPItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                                    COLLECTIONFIELDCOLUMNMAPItem.SetValues(dfi_COLLECTIONFIELDCOLUMNMAP_Item)
                                    dfiList_COLLECTIONFIELDCOLUMNMAP_List.Add(COLLECTIONFIELDCOLUMNMAPItem)
                                Next

                                o = dfiList_COLLECTIONFIELDCOLUMNMAP_List.ToArray()
                                Me.COLLECTIONFIELDCOLUMNMAP = DirectCast(o, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                            End If

                        End If

                    End If

                End If

            End Sub

            ''' <summary>
            ''' Uses the same three field names that SetValues reads, so the names read and written
            ''' for a row agree.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As DataFormItem
                Dim dfi As DataFormItem = New DataFormItem()
                Dim o As Object = Nothing
                o = Me.IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", o)
                o = Me.BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", o)
                o = Me.COLLECTIONFIELDCOLUMNMAP
                ' Subrows are converted in order only when the array is set; otherwise Nothing is
                ' passed to SetValueIfNotNull.
                If (o IsNot Nothing AndAlso o IsNot System.DBNull.Value) Then
                    Dim List_List As List(Of DataFormItem) = New List(Of DataFormItem)()
                    For Each COLLECTIONFIELDCOLUMNMAPItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM In DirectCast(o, IEnumerable)
                        Dim dfi_COLLECTIONFIELDCOLUMNMAP_Item As DataFormItem = COLLECTIONFIELDCOLUMNMAPItem.BuildDataFormItemForSave()
                        List_List.Add(dfi_COLLECTIONFIELDCOLUMNMAP_Item)
                    Next

                    o = List_List.ToArray()
                End If

                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", o)
                Return dfi
            End Function

            ''' <summary>
            ''' The innermost row: a pairing of columns plus INDEX, a nullable sequence number.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
                Public Sub New()
                    MyBase.New()
                End Sub

                ''' <summary>
                ''' Column in the Import file
                ''' </summary>
                Public Property IMPORTFILECOLUMN() As String
                ''' <summary>
                ''' Corresponding column on the batch template
                ''' </summary>
                Public Property BATCHTEMPLATECOLUMN() As String
                ''' <summary>
                ''' Sequence number
                ''' </summary>
                Public Property INDEX() As System.Nullable(Of Int32)
                ''' <summary>
                ''' Reads the two strings through the helper and INDEX from the raw value, leaving
                ''' any absent field unassigned.
                ''' </summary>
                Friend Sub SetValues(ByVal dfi As DataFormItem)
                    Dim o As Object = Nothing
                    Dim dff As DataFormFieldValue = Nothing
                    Dim s As String = Nothing
                    s = Nothing
                    s = Nothing
                    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", s) Then
                        Me.IMPORTFILECOLUMN = s
                    End If
                    s = Nothing
                    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", s) Then
                        Me.BATCHTEMPLATECOLUMN = s
                    End If
                    o = Nothing
                    dff = Nothing
                    If dfi.TryGetValue("INDEX", dff) Then
                        If Not (dff Is Nothing) Then
                            o = dff.Value
                            If Not (o Is Nothing) AndAlso Not (o Is System.DBNull.Value) Then
                                ' A text value such as "3" is converted by
                                ' DataListUtility.DataListStringValueToInt instead of a direct
                                ' cast.
                                If TypeOf o Is String Then
                                    Me.INDEX = DataListUtility.DataListStringValueToInt(CType(o, String))
                                Else
                                    ' Any value that is not text is converted straight to
                                    ' Nullable(Of Int32), so a boxed Integer 3 gives INDEX = 3.
                                    Me.INDEX = CType(o, System.Nullable(Of Int32))
                                End If

                            End If

                        End If

                    End If

                End Sub

                Friend Function BuildDataFormItemForSave() As DataFormItem
                    Dim dfi As DataFormItem = New DataFormItem()
                    Dim o As Object = Nothing
                    o = Me.IMPORTFILECOLUMN
                    dfi.SetValueIfNotNull("IMPORTFILECOLUMN", o)
                    o = Me.BATCHTEMPLATECOLUMN
                    dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", o)
                    ' An INDEX with no value boxes to Nothing, which matches SetValues leaving it
                    ' unset when the field is missing.
                    o = Me.INDEX
                    dfi.SetValueIfNotNull("INDEX", o)
                    Return dfi
                End Function

            End Class

        End Class

    End Class

    ''' <summary>
    ''' This class provides utility methods you can use to load and save data using the data form defined by the
    ''' following metadata specification: Import Process
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessEditForm
        ''' <summary>
        ''' Private so the class is used only through its shared members.
        ''' </summary>
        Private Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' The fixed specification GUID for this form; DataFormInstanceID and every request from
        ''' CreateLoadRequest use it.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("{8fdccc19-97d8-485e-9986-85b5a6e7057f}")
        ''' <summary>
        ''' Use this property to get the ID used to identify the specification for this data form design.
        ''' </summary>
        Public Shared ReadOnly Property SpecId() As Guid
            Get
                Return _specId
            End Get
        End Property

        ''' <summary>
        '''Use this method to create a load request that is pre-set with information required to load the form data 
        '''by  using the data form defined by the specification with the id: {8fdccc19-97d8-485e-9986-85b5a6e7057f}
        '''</summary>
        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
            ' The request comes back already set to SpecId, and the caller still supplies RecordID
            ' before loading.
            Return DataFormServices.CreateDataFormLoadRequest(provider, Global.FirstClassLibrary.EditForms.ImportProcess.ImportProcessEditForm.SpecId)
        End Function

        ''' <summary>
        '''Use this method to load the form data when no data form instance has been created yet.
        '''</summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As ImportProcessEditFormData
            ' Builds the request, sets the record, then delegates to the request overload, so both
            ' overloads load the same way.
            Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        ''' <summary>
        ''' Takes a prepared request, so callers can adjust it before loading.
        ''' DataFormServices.GetFormData returns the result typed as ImportProcessEditFormData.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As ImportProcessEditFormData
            Return DataFormServices.GetFormData(Of ImportProcessEditFormData)(provider, request)
        End Function

    End Class

End Namespace
