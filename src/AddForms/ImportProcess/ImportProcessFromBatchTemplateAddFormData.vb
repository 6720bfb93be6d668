' Carries the field values of the add form that creates an import process from a batch template,
' and converts them to and from the name-keyed DataFormItem used by the Blackbaud AppFx data form
' API. Each constructor first applies the same four defaults, then may overlay values from a load
' reply, a DataFormItem or its XML text. SetValues copies only the keys it finds, so absent keys
' keep those defaults. ToDataFormItem works the other way through BuildDataFormItemForSave,
' writing each property under the same key that SetValues reads. The column map is a three-level
' tree: the form holds COLUMNMAP rows, each row may hold COLLECTIONFIELDCOLUMNMAP rows, and each
' level has its own SetValues and BuildDataFormItemForSave that the parent calls once per row.
Imports System.CodeDom.Compiler
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace AddForms.ImportProcess
    ''' <summary>
    ''' Holds one value per form field, and every non-string field is Nullable, so an unset field
    ''' stays Nothing and is distinct from False, zero or Guid.Empty. The overrides near the end
    ''' connect it to AddFormData: DataFormInstanceID, ToDataFormItem and SetValuesFromDataFormItem.
    ''' </summary>
    <GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessFromBatchTemplateAddFormData
        Inherits AddFormData

        '''<summary>
        '''Deprecated - use BATCHCOMMITOPTION_IDVALUE
        '''</summary>
        <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
        Public Enum BATCHCOMMITOPTIONVALUES As Integer
            ''' <summary>
            ''' Do nothing
            ''' </summary>
            Do_Nothing = 0
            ''' <summary>
            ''' Validate new batches but do not commit any records
            ''' </summary>
            Validate_New_Batches_But_Do_Not_Commit_Any_Records = 1
            ''' <summary>
            ''' Commit batches if they have no batch exceptions
            ''' </summary>
            Commit_Batches_If_They_Have_No_Batch_Exceptions = 2
            ''' <summary>
            ''' Commit all valid rows from new batches
            ''' </summary>
            Commit_All_Valid_Rows_From_New_Batches = 3
        End Enum

        ''' <summary>
        ''' Sets the defaults that every constructor shares: the commit option is 1
        ''' (Validate_New_Batches_But_Do_Not_Commit_Any_Records), quick find is off, new code table
        ''' entries are off, and the first row is treated as a header. All other fields stay
        ''' Nothing. The same four lines are repeated in each constructor, so changing a default
        ''' means changing it in all four places.
        ''' </summary>
        Public Sub New()
            _BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            _SEARCHLISTUSEQUICKFIND = False
            _ADDNEWCODETABLEENTRIES = False
            _TREATFIRSTROWASHEADER = True
        End Sub

        ''' <summary>
        ''' Builds the object from a load reply. A Nothing reply, or a reply with no DataFormItem,
        ''' leaves the object holding only the defaults rather than failing. The request argument is
        ''' never read.
        ''' </summary>
        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            _BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            _SEARCHLISTUSEQUICKFIND = False
            _ADDNEWCODETABLEENTRIES = False
            _TREATFIRSTROWASHEADER = True

            If ((Not (reply) Is Nothing) AndAlso (Not (reply.DataFormItem) Is Nothing)) Then
                Me.SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' Sends the item straight to SetValues. SetValues returns early on Nothing, so a Nothing
        ''' item also gives an object that holds only the defaults.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            _BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            _SEARCHLISTUSEQUICKFIND = False
            _ADDNEWCODETABLEENTRIES = False
            _TREATFIRSTROWASHEADER = True
            Me.SetValues(dfi)
        End Sub

        ''' <summary>
        ''' Passes the XML text to the base class's string overload of SetValuesFromDataFormItem.
        ''' The defaults are assigned first, so any field that the XML lacks keeps its default.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            _BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            _SEARCHLISTUSEQUICKFIND = False
            _ADDNEWCODETABLEENTRIES = False
            _TREATFIRSTROWASHEADER = True
            MyBase.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        ''' <summary>
        ''' Backing fields. Strings and Nullable values start as Nothing and change only through
        ''' their property setters, SetValues or the constructors.
        ''' </summary>
        Private _NAME As String

        Private _DESCRIPTION As String

        Private _IMPORTFILECLIENT As String

        Private _FILENAME As String

        Private _IMPORTFILESERVER As String

        Private _ORIGINALFILENAME As String

        Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' This is a public field rather than a property. SetValues replaces the whole array
        ''' whenever the item carries COLUMNMAP rows, and BuildDataFormItemForSave turns each
        ''' element back into a nested DataFormItem.
        ''' </summary>
        Public COLUMNMAP As ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM()

        Private _DATEFORMAT As String

        Private _FUZZYDATEFORMAT As String

        Private _MONTHDAYFORMAT As String

        ''' <summary>
        ''' Stored as this class's own enum. SetValues reads it as a Byte, while
        ''' BATCHCOMMITOPTION_IDVALUE and BATCHCOMMITOPTION_IDVALUE_TRANSLATION are other views of
        ''' this same storage.
        ''' </summary>
        Private _BATCHCOMMITOPTION As System.Nullable(Of ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES)

        Private _CODETABLEUSEID As System.Nullable(Of Boolean)

        Private _SIMPLEDATALISTUSEID As System.Nullable(Of Boolean)

        Private _USEDEFAULTVALUEWHENBLANK As System.Nullable(Of Boolean)

        Private _BATCHOWNERID As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' This field and ADDNEWCODETABLEENTRIES start as False rather than Nothing, because every
        ''' constructor assigns them.
        ''' </summary>
        Private _SEARCHLISTUSEQUICKFIND As System.Nullable(Of Boolean)

        Private _ADDNEWCODETABLEENTRIES As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Unlike the other Boolean fields, this one starts as True in every constructor.
        ''' </summary>
        Private _TREATFIRSTROWASHEADER As System.Nullable(Of Boolean)

        Private _SITEID As System.Nullable(Of System.Guid)

        Private _SITEREQUIRED As System.Nullable(Of Boolean)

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

        Public Property FILENAME() As String
            Get
                Return _FILENAME
            End Get
            Set(ByVal value As String)
                _FILENAME = value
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

        ''' <summary>
        ''' SetValues assigns this only when the item supplies a Guid. If the key is absent, the
        ''' value stays Nothing rather than becoming Guid.Empty.
        ''' </summary>
        Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
            Get
                Return _BATCHTEMPLATEID
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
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

        '''<summary>
        '''Deprecated - use BATCHCOMMITOPTION_IDVALUE
        '''</summary>
        <ComponentModel.Browsable(False)>
        <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        Public Property BATCHCOMMITOPTION() As System.Nullable(Of ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES)
            Get
                Return _BATCHCOMMITOPTION
            End Get
            Set(ByVal value As System.Nullable(Of ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES))
                _BATCHCOMMITOPTION = value
            End Set
        End Property

        Public Property CODETABLEUSEID() As System.Nullable(Of Boolean)
            Get
                Return _CODETABLEUSEID
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _CODETABLEUSEID = value
            End Set
        End Property

        Public Property SIMPLEDATALISTUSEID() As System.Nullable(Of Boolean)
            Get
                Return _SIMPLEDATALISTUSEID
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _SIMPLEDATALISTUSEID = value
            End Set
        End Property

        Public Property USEDEFAULTVALUEWHENBLANK() As System.Nullable(Of Boolean)
            Get
                Return _USEDEFAULTVALUEWHENBLANK
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _USEDEFAULTVALUEWHENBLANK = value
            End Set
        End Property

        Public Property BATCHOWNERID() As System.Nullable(Of System.Guid)
            Get
                Return _BATCHOWNERID
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                _BATCHOWNERID = value
            End Set
        End Property

        Public Property SEARCHLISTUSEQUICKFIND() As System.Nullable(Of Boolean)
            Get
                Return _SEARCHLISTUSEQUICKFIND
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _SEARCHLISTUSEQUICKFIND = value
            End Set
        End Property

        Public Property ADDNEWCODETABLEENTRIES() As System.Nullable(Of Boolean)
            Get
                Return _ADDNEWCODETABLEENTRIES
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _ADDNEWCODETABLEENTRIES = value
            End Set
        End Property

        Public Property TREATFIRSTROWASHEADER() As System.Nullable(Of Boolean)
            Get
                Return _TREATFIRSTROWASHEADER
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _TREATFIRSTROWASHEADER = value
            End Set
        End Property

        Public Property SITEID() As System.Nullable(Of System.Guid)
            Get
                Return _SITEID
            End Get
            Set(ByVal value As System.Nullable(Of System.Guid))
                _SITEID = value
            End Set
        End Property

        Public Property SITEREQUIRED() As System.Nullable(Of Boolean)
            Get
                Return _SITEREQUIRED
            End Get
            Set(ByVal value As System.Nullable(Of Boolean))
                _SITEREQUIRED = value
            End Set
        End Property

#Region "Datalist Enum Helpers"
        ''' <summary>
        ''' Converts between this class's enum and the enum in
        ''' ImportProcessFromBatchTemplateAddFormEnums by numeric value alone, with no name
        ''' matching, so the two enums must keep the same numbers. For example, setting a member
        ''' whose value is 3 stores Commit_All_Valid_Rows_From_New_Batches. The constructors always
        ''' give BATCHCOMMITOPTION a value, so it is Nothing only if a caller sets it that way.
        ''' </summary>
        Public Property BATCHCOMMITOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessFromBatchTemplateAddFormEnums.BATCHCOMMITOPTION
            Get
                Return CType(Me.BATCHCOMMITOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessFromBatchTemplateAddFormEnums.BATCHCOMMITOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessFromBatchTemplateAddFormEnums.BATCHCOMMITOPTION)
                Me.BATCHCOMMITOPTION = CType(value, Global.FirstClassLibrary.AddForms.ImportProcess.ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Maps the commit option to and from its display text. The getter and the setter use the
        ''' same four strings, so text read from the getter can always be written back.
        ''' </summary>
        Public Property BATCHCOMMITOPTION_IDVALUE_TRANSLATION() As String
            Get
                ' SetValues casts whatever Byte it reads, so it can store an option outside 0 to
                ' 3. Such an option falls to Case Else here and reads as an empty string.
                Select Case CType(Me.BATCHCOMMITOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES)
                    Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Return "Do nothing"
                    Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Return "Validate new batches but do not commit any records"
                    Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Return "Commit batches if they have no batch exceptions"
                    Case ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Return "Commit all valid rows from new batches"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal value As String)
                ' Tries an exact match first. Each hit returns, so the case-insensitive pass below
                ' never runs for exact text.
                Select Case value
                    Case "Do nothing"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Return
                    Case "Validate new batches but do not commit any records"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Return
                    Case "Commit batches if they have no batch exceptions"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Return
                    Case "Commit all valid rows from new batches"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Return
                End Select

                ' Case-insensitive fallback. For example, "commit ALL valid rows from new batches"
                ' uppercases to the fourth key and sets Commit_All_Valid_Rows_From_New_Batches.
                ' Whitespace is not trimmed, so " Do nothing" matches neither pass.
                Select Case UCase(value)
                    Case "DO NOTHING"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                    Case "VALIDATE NEW BATCHES BUT DO NOT COMMIT ANY RECORDS"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                    Case "COMMIT BATCHES IF THEY HAVE NO BATCH EXCEPTIONS"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                    Case "COMMIT ALL VALID ROWS FROM NEW BATCHES"
                        Me.BATCHCOMMITOPTION = ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                    Case Else
                        ' Any other text throws ArgumentOutOfRangeException naming the rejected
                        ' value. The throw happens before any assignment, so the stored option is
                        ' left unchanged.
                        Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BATCHCOMMITOPTION_IDVALUE_TRANSLATION: {0}", value))
                End Select
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Ties this data object to its form. The Guid comes from
        ''' ImportProcessFromBatchTemplateAddForm.SpecId, so both must describe the same spec.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
            Get
                Return ImportProcessFromBatchTemplateAddForm.SpecId
            End Get
        End Property

        ''' <summary>
        ''' The public serialisation entry point; all the work is done in BuildDataFormItemForSave.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Return BuildDataFormItemForSave
        End Function

        ''' <summary>
        ''' Overlays values from the item onto the current ones. Each key is copied only when it is
        ''' found, so a partial item updates just those fields and the constructor defaults survive
        ''' for the rest. A Nothing item changes nothing.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            If (dfi Is Nothing) Then
                Return
            End If

            Dim val As Object = Nothing

            Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing

            Dim strTemp As String = Nothing
            strTemp = Nothing
            ' Strings are read through TryGetValueForPropertyAssignment and assigned only when
            ' that call returns True.
            If dfi.TryGetValueForPropertyAssignment("NAME", strTemp) Then
                Me.NAME = strTemp
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", strTemp) Then
                Me.DESCRIPTION = strTemp
            End If

            val = Nothing
            dff = Nothing
            ' These two string fields are read from the raw field value instead. Nothing and
            ' DBNull are skipped, which leaves the old value in place. Both branches convert with
            ' CType, so a non-string value goes through Visual Basic's usual conversion to String.
            If dfi.TryGetValue("IMPORTFILECLIENT", dff) Then
                If Not (dff Is Nothing) Then
                    val = dff.Value
                    If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                        If TypeOf val Is String Then
                            Me.IMPORTFILECLIENT = CType(val, String)
                        Else
                            Me.IMPORTFILECLIENT = CType(val, String)
                        End If
                    End If
                End If
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("FILENAME", strTemp) Then
                Me.FILENAME = strTemp
            End If

            val = Nothing
            dff = Nothing
            If dfi.TryGetValue("IMPORTFILESERVER", dff) Then
                If Not (dff Is Nothing) Then
                    val = dff.Value
                    If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                        If TypeOf val Is String Then
                            Me.IMPORTFILESERVER = CType(val, String)
                        Else
                            Me.IMPORTFILESERVER = CType(val, String)
                        End If
                    End If
                End If
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", strTemp) Then
                Me.ORIGINALFILENAME = strTemp
            End If

            ' One Guid buffer serves all three Guid fields and is reset to Guid.Empty before each
            ' read. The property gets a value only when the read succeeds.
            Dim guidtemp As System.Guid = System.Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidtemp) Then
                Me.BATCHTEMPLATEID = guidtemp
            End If

            val = Nothing
            dff = Nothing
            ' The field value is read late-bound through .Items, which needs Option Strict Off.
            ' Each child DataFormItem becomes a new COLUMNMAP_DATAITEM, filled by its own
            ' SetValues, in the same order. For example, three child items give a three-element
            ' array that replaces any earlier one. If Items is Nothing, COLUMNMAP is left as it
            ' was.
            If dfi.TryGetValue("COLUMNMAP", dff) Then
                If Not (dff Is Nothing) Then
                    val = dff.Value
                    If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                        val = val.Items

                        If Not (val Is Nothing) Then
                            Dim lstCOLUMNMAP As New System.Collections.Generic.List(Of ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM)()
                            For Each subd As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In CType(val, System.Collections.IEnumerable)
                                Dim itmCOLUMNMAP As New ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM()
                                itmCOLUMNMAP.SetValues(subd)
                                lstCOLUMNMAP.Add(itmCOLUMNMAP)
                            Next

                            val = lstCOLUMNMAP.ToArray()

                            Me.COLUMNMAP = CType(val, ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM())
                        End If
                    End If
                End If
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", strTemp) Then
                Me.DATEFORMAT = strTemp
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", strTemp) Then
                Me.FUZZYDATEFORMAT = strTemp
            End If

            strTemp = Nothing
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", strTemp) Then
                Me.MONTHDAYFORMAT = strTemp
            End If

            ' The option arrives as a Byte and is cast straight to the enum, so a stored 2 becomes
            ' Commit_Batches_If_They_Have_No_Batch_Exceptions.
            Dim fieldBATCHCOMMITOPTION As Byte = 0
            If dfi.TryGetValueForPropertyAssignment("BATCHCOMMITOPTION", fieldBATCHCOMMITOPTION) Then
                Me.BATCHCOMMITOPTION = CType(fieldBATCHCOMMITOPTION, ImportProcessFromBatchTemplateAddFormData.BATCHCOMMITOPTIONVALUES)
            End If

            ' Each Boolean uses a local initialised to False, but the property is set only if the
            ' read succeeds. A missing key therefore keeps the current value, whether that is
            ' Nothing or a constructor default.
            Dim fieldCODETABLEUSEID As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", fieldCODETABLEUSEID) Then
                Me.CODETABLEUSEID = fieldCODETABLEUSEID
            End If

            Dim fieldSIMPLEDATALISTUSEID As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", fieldSIMPLEDATALISTUSEID) Then
                Me.SIMPLEDATALISTUSEID = fieldSIMPLEDATALISTUSEID
            End If

            Dim fieldUSEDEFAULTVALUEWHENBLANK As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", fieldUSEDEFAULTVALUEWHENBLANK) Then
                Me.USEDEFAULTVALUEWHENBLANK = fieldUSEDEFAULTVALUEWHENBLANK
            End If

            guidtemp = System.Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHOWNERID", guidtemp) Then
                Me.BATCHOWNERID = guidtemp
            End If

            Dim fieldSEARCHLISTUSEQUICKFIND As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("SEARCHLISTUSEQUICKFIND", fieldSEARCHLISTUSEQUICKFIND) Then
                Me.SEARCHLISTUSEQUICKFIND = fieldSEARCHLISTUSEQUICKFIND
            End If

            Dim fieldADDNEWCODETABLEENTRIES As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("ADDNEWCODETABLEENTRIES", fieldADDNEWCODETABLEENTRIES) Then
                Me.ADDNEWCODETABLEENTRIES = fieldADDNEWCODETABLEENTRIES
            End If

            ' A missing key here keeps the constructor's True rather than becoming False.
            Dim fieldTREATFIRSTROWASHEADER As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("TREATFIRSTROWASHEADER", fieldTREATFIRSTROWASHEADER) Then
                Me.TREATFIRSTROWASHEADER = fieldTREATFIRSTROWASHEADER
            End If

            guidtemp = System.Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("SITEID", guidtemp) Then
                Me.SITEID = guidtemp
            End If

            Dim fieldSITEREQUIRED As Boolean = False
            If dfi.TryGetValueForPropertyAssignment("SITEREQUIRED", fieldSITEREQUIRED) Then
                Me.SITEREQUIRED = fieldSITEREQUIRED
            End If


        End Sub

        ''' <summary>
        ''' Builds a fresh DataFormItem from the current properties, using the same keys that
        ''' SetValues reads, so a save followed by a load puts each value back into the same
        ''' property. Every property is passed through SetValueIfNotNull.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem


            Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

            Dim val As Object = Nothing
            val = Me.NAME
            dfi.SetValueIfNotNull("NAME", val)
            val = Me.DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", val)
            val = Me.IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", val)
            val = Me.FILENAME
            dfi.SetValueIfNotNull("FILENAME", val)
            val = Me.IMPORTFILESERVER
            dfi.SetValueIfNotNull("IMPORTFILESERVER", val)
            val = Me.ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", val)
            ' Column map rows are stored as nested DataFormItems, not as objects of this class.
            ' Each row builds its own through COLUMNMAP_DATAITEM.BuildDataFormItemForSave, which
            ' does the same for its collection rows. An empty array yields an empty DataFormItem
            ' array, and Nothing is passed on unchanged.
            val = Me.COLUMNMAP
            If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                Dim lstCOLUMNMAP As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)()
                For Each val0 As ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM In CType(val, System.Collections.IEnumerable)
                    Dim dfiCOLUMNMAP As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = val0.BuildDataFormItemForSave()
                    lstCOLUMNMAP.Add(dfiCOLUMNMAP)
                Next

                val = lstCOLUMNMAP.ToArray()
            End If

            dfi.SetValueIfNotNull("COLUMNMAP", val)
            val = Me.DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", val)
            val = Me.FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", val)
            val = Me.MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", val)
            ' The commit option is written as a boxed nullable enum, whereas SetValues reads it
            ' back as a Byte.
            val = Me.BATCHCOMMITOPTION
            dfi.SetValueIfNotNull("BATCHCOMMITOPTION", val)
            val = Me.CODETABLEUSEID
            dfi.SetValueIfNotNull("CODETABLEUSEID", val)
            val = Me.SIMPLEDATALISTUSEID
            dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", val)
            val = Me.USEDEFAULTVALUEWHENBLANK
            dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", val)
            val = Me.BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", val)
            val = Me.SEARCHLISTUSEQUICKFIND
            dfi.SetValueIfNotNull("SEARCHLISTUSEQUICKFIND", val)
            val = Me.ADDNEWCODETABLEENTRIES
            dfi.SetValueIfNotNull("ADDNEWCODETABLEENTRIES", val)
            val = Me.TREATFIRSTROWASHEADER
            dfi.SetValueIfNotNull("TREATFIRSTROWASHEADER", val)
            val = Me.SITEID
            dfi.SetValueIfNotNull("SITEID", val)
            val = Me.SITEREQUIRED
            dfi.SetValueIfNotNull("SITEREQUIRED", val)

            Return dfi
        End Function

        ''' <summary>
        ''' Sends the base class's DataFormItem overload to SetValues, so it overlays values rather
        ''' than resetting them: fields the item lacks keep their current values.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub

        ''' <summary>
        ''' One row of the column map. It holds the text fields IMPORTFILECOLUMN and
        ''' BATCHTEMPLATECOLUMN plus an optional array of COLLECTIONFIELDCOLUMNMAP rows. The
        ''' parent's SetValues and BuildDataFormItemForSave call its Friend members once for each
        ''' row.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM
            Private _IMPORTFILECOLUMN As String

            Private _BATCHTEMPLATECOLUMN As String

            ''' <summary>
            ''' A public field that SetValues replaces as a whole whenever the item has rows under
            ''' COLLECTIONFIELDCOLUMNMAP.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP As ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM()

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

            ''' <summary>
            ''' Follows the same pattern as the outer SetValues, one level down. It expects a
            ''' non-Nothing item, which the parent's loop over its Items list supplies.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim val As Object = Nothing

                Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing

                Dim strTemp As String = Nothing
                strTemp = Nothing
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strTemp) Then
                    Me.IMPORTFILECOLUMN = strTemp
                End If

                strTemp = Nothing
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strTemp) Then
                    Me.BATCHTEMPLATECOLUMN = strTemp
                End If

                val = Nothing
                dff = Nothing
                ' Nested rows are rebuilt in order from the late-bound .Items, each through
                ' COLLECTIONFIELDCOLUMNMAP_DATAITEM.SetValues. When Items is Nothing, the existing
                ' array is kept.
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dff) Then
                    If Not (dff Is Nothing) Then
                        val = dff.Value
                        If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                            val = val.Items

                            If Not (val Is Nothing) Then
                                Dim lstCOLLECTIONFIELDCOLUMNMAP As New System.Collections.Generic.List(Of ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM)()
                                For Each subd As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In CType(val, System.Collections.IEnumerable)
                                    Dim itmCOLLECTIONFIELDCOLUMNMAP As New ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                                    itmCOLLECTIONFIELDCOLUMNMAP.SetValues(subd)
                                    lstCOLLECTIONFIELDCOLUMNMAP.Add(itmCOLLECTIONFIELDCOLUMNMAP)
                                Next

                                val = lstCOLLECTIONFIELDCOLUMNMAP.ToArray()

                                Me.COLLECTIONFIELDCOLUMNMAP = CType(val, ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                            End If
                        End If
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Mirrors SetValues. It writes the two text fields and, when present, the collection
            ''' rows as an array of nested DataFormItems that each row builds for itself.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem


                Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

                Dim val As Object = Nothing
                val = Me.IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", val)
                val = Me.BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", val)
                val = Me.COLLECTIONFIELDCOLUMNMAP
                If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                    Dim lstCOLLECTIONFIELDCOLUMNMAP As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)()
                    For Each val0 As ImportProcessFromBatchTemplateAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM In CType(val, System.Collections.IEnumerable)
                        Dim dfiCOLLECTIONFIELDCOLUMNMAP As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = val0.BuildDataFormItemForSave()
                        lstCOLLECTIONFIELDCOLUMNMAP.Add(dfiCOLLECTIONFIELDCOLUMNMAP)
                    Next

                    val = lstCOLLECTIONFIELDCOLUMNMAP.ToArray()
                End If

                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", val)

                Return dfi
            End Function

            ''' <summary>
            ''' The innermost row: the same two text fields plus a nullable INDEX. It has no
            ''' children, so loading and saving it are flat.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
                Private _IMPORTFILECOLUMN As String

                Private _BATCHTEMPLATECOLUMN As String

                ''' <summary>
                ''' INDEX stays Nothing unless the item supplies a value that is neither Nothing nor
                ''' DBNull.
                ''' </summary>
                Private _INDEX As System.Nullable(Of Integer)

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

                Public Property INDEX() As System.Nullable(Of Integer)
                    Get
                        Return _INDEX
                    End Get
                    Set(ByVal value As System.Nullable(Of Integer))
                        _INDEX = value
                    End Set
                End Property

                ''' <summary>
                ''' Expects a non-Nothing item, which the parent's loop supplies.
                ''' </summary>
                Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    Dim val As Object = Nothing

                    Dim dff As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing

                    Dim strTemp As String = Nothing
                    strTemp = Nothing
                    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strTemp) Then
                        Me.IMPORTFILECOLUMN = strTemp
                    End If

                    strTemp = Nothing
                    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strTemp) Then
                        Me.BATCHTEMPLATECOLUMN = strTemp
                    End If

                    val = Nothing
                    dff = Nothing
                    ' INDEX may arrive as text or as a number. Text goes through
                    ' DataListUtility.DataListStringValueToInt, and any other value is cast to
                    ' Nullable(Of Integer). Nothing or DBNull leaves INDEX unchanged.
                    If dfi.TryGetValue("INDEX", dff) Then
                        If Not (dff Is Nothing) Then
                            val = dff.Value
                            If val IsNot Nothing AndAlso val IsNot DBNull.Value Then
                                If TypeOf val Is String Then
                                    Me.INDEX = DataListUtility.DataListStringValueToInt(CType(val, String))
                                Else
                                    Me.INDEX = CType(val, System.Nullable(Of Integer))
                                End If
                            End If
                        End If
                    End If
                End Sub

                ''' <summary>
                ''' A flat save of three keys, the same ones SetValues reads, so a row keeps its
                ''' shape through a save and reload.
                ''' </summary>
                Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem


                    Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

                    Dim val As Object = Nothing
                    val = Me.IMPORTFILECOLUMN
                    dfi.SetValueIfNotNull("IMPORTFILECOLUMN", val)
                    val = Me.BATCHTEMPLATECOLUMN
                    dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", val)
                    val = Me.INDEX
                    dfi.SetValueIfNotNull("INDEX", val)

                    Return dfi
                End Function

            End Class

        End Class

    End Class

End Namespace
