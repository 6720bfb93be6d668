' Holds the field values of the import-process wizard add form and converts them to and from the
' DataFormItem name/value container. SetValues reads a loaded item one field at a time and assigns
' a property only when the item supplies that field, so any field the item omits keeps its
' initializer default. BuildDataFormItemForSave goes the other way and is reached only through
' ToDataFormItem. Column mappings form a two-level tree: each COLUMNMAP row may carry its own
' COLLECTIONFIELDCOLUMNMAP rows, and both levels use the same SetValues and
' BuildDataFormItemForSave pair. Five option fields are stored as nullable nested enums and are
' also exposed through an external enum view and a display-text view.
Namespace AddForms.ImportProcess

    ''' <summary>
    ''' Sealed subclass of the web API add-form base; its overrides of DataFormInstanceID,
    ''' ToDataFormItem and SetValuesFromDataFormItem connect the base to the private read and build
    ''' routines below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessWizardAddFormData
        Inherits Blackbaud.AppFx.WebAPI.AddFormData

            ''' <summary>
            ''' Numeric codes for the commit option. SetValues reads them as a Byte and casts by
            ''' number, so renumbering a member changes what an existing stored value means.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
            Public Enum BATCHCOMMITOPTIONVALUES
                Do_Nothing = 0
                Validate_New_Batches_But_Do_Not_Commit_Any_Records = 1
                Commit_Batches_If_They_Have_No_Batch_Exceptions = 2
                Commit_All_Valid_Rows_From_New_Batches = 3
            End Enum

            ''' <summary>
            ''' The code table option and the simple data list option both use 0 for Translation and
            ''' 1 for ID. They are separate types, so each property accepts only its own enum.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
            Public Enum CODETABLEOPTIONVALUES
                Translation = 0
                ID = 1
            End Enum

            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
            Public Enum SIMPLEDATALISTOPTIONVALUES
                Translation = 0
                ID = 1
            End Enum

            ''' <summary>
            ''' Here ID is 0, the reverse of the two enums above. A stored Byte 0 therefore means ID
            ''' for the search list but Translation for the code table and simple data list options.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
            Public Enum SEARCHLISTOPTIONVALUES
                ID = 0
                Quick_Find = 1
            End Enum

            ''' <summary>
            ''' Codes read from the BLANKVALUEOPTION Byte. A new instance starts at 1,
            ''' Default_Value_From_Batch, through the property initializer further down.
            ''' </summary>
            <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
            Public Enum BLANKVALUEOPTIONVALUES
                Blank_Value = 0
                Default_Value_From_Batch = 1
            End Enum

        ''' <summary>
        ''' One mapping from an import-file column to a batch-template column, with an optional
        ''' nested list of sub-mappings. The outer class calls this row's SetValues and
        ''' BuildDataFormItemForSave once for each row it reads or writes.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM

            Public Property IMPORTFILECOLUMN As String
            Public Property BATCHTEMPLATECOLUMN As String
            ''' <summary>
            ''' This is a public array field, not a property, so callers may replace or change its
            ''' elements directly. It stays Nothing until SetValues finds a COLLECTIONFIELDCOLUMNMAP
            ''' field or a caller assigns it.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP() As COLLECTIONFIELDCOLUMNMAP_DATAITEM

            ''' <summary>
            ''' Leaf mapping row inside a collection field. It has no nesting of its own, and INDEX
            ''' holds an Int32 only when the item supplies one.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM

                Public Property IMPORTFILECOLUMN As String
                Public Property BATCHTEMPLATECOLUMN As String
                Public Property INDEX As System.Nullable(Of System.Int32)

                ''' <summary>
                ''' Copies only the fields that the item contains and leaves the other properties as
                ''' they are. Calling it on an instance that already holds values therefore merges
                ''' the new values in rather than resetting the row.
                ''' </summary>
                Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    Dim valuesInternal As Object = Nothing
                    Dim withHeaderInternal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                    Dim valueInternal As String = Nothing
                    Dim retrievedValueInternal As Boolean

                    ' The helper fills valueInternal by reference and returns False when the field
                    ' is absent. In that case IMPORTFILECOLUMN keeps its current value.
                    retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", valueInternal)
                    If retrievedValueInternal Then
                        IMPORTFILECOLUMN = valueInternal
                    End If

                    retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", valueInternal)
                    If retrievedValueInternal Then
                        BATCHTEMPLATECOLUMN = valueInternal
                    End If

                    ' INDEX is read from the raw field value instead of the typed helper, because
                    ' the stored value may be either text or a boxed number.
                    retrievedValueInternal = dfi.TryGetValue("INDEX", withHeaderInternal)
                    If retrievedValueInternal Then
                        If Not withHeaderInternal Is Nothing Then
                            valuesInternal = withHeaderInternal.Value
                            ' Nothing and DBNull both count as no value. INDEX then stays as it
                            ' was, which is Nothing on a new row.
                            If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                                If TypeOf valuesInternal Is String Then
                                    ' Text goes through the data-list string-to-int helper to get
                                    ' an Int32.
                                    INDEX = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(valuesInternal)
                                Else
                                    ' A non-text value is assigned late-bound, so a boxed 3
                                    ' becomes INDEX = 3. A value that cannot convert to Int32
                                    ' raises a cast error here.
                                    INDEX = valuesInternal
                                End If
                            End If
                        End If
                    End If

                End Sub

                ''' <summary>
                ''' Builds a new item on each call and offers each of the three properties to
                ''' SetValueIfNotNull under the same field name that SetValues reads.
                ''' </summary>
                Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                    Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                    Dim valInternal As Object = Nothing

                    valInternal = IMPORTFILECOLUMN
                    dfi.SetValueIfNotNull("IMPORTFILECOLUMN", valInternal)

                    valInternal = BATCHTEMPLATECOLUMN
                    dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", valInternal)

                    ' A nullable with no value boxes to Nothing. An unset INDEX therefore reaches
                    ' SetValueIfNotNull as Nothing rather than as 0.
                    valInternal = INDEX
                    dfi.SetValueIfNotNull("INDEX", valInternal)

                    Return dfi

                End Function

            End Class

            ''' <summary>
            ''' Uses the same read pattern as the inner row class, with one added recursive step
            ''' that rebuilds the nested COLLECTIONFIELDCOLUMNMAP array from child items.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim valuesInternal As Object = Nothing
                Dim withHeaderInternal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim valueInternal As String = Nothing
                Dim retrievedValueInternal As Boolean

                retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", valueInternal)
                If retrievedValueInternal Then
                    IMPORTFILECOLUMN = valueInternal
                End If

                retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", valueInternal)
                If retrievedValueInternal Then
                    BATCHTEMPLATECOLUMN = valueInternal
                End If

                ' The collection arrives as one field value whose Items member holds the child
                ' rows. Items is resolved late-bound, so this step depends on the value object
                ' exposing that member.
                retrievedValueInternal = dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", withHeaderInternal)
                If retrievedValueInternal Then
                    If Not withHeaderInternal Is Nothing Then
                        valuesInternal = withHeaderInternal.Value
                        If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                            valuesInternal = valuesInternal.Items
                            If Not valuesInternal Is Nothing Then
                                ' Each child item becomes a new row object filled by that row's
                                ' own SetValues. For example, three child items produce a
                                ' three-element array in the same order.
                                Dim list As New System.Collections.Generic.List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
                                For Each dfiItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In valuesInternal
                                    Dim column As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM
                                    column.SetValues(dfiItem)
                                    list.Add(column)
                                Next
                                ' An empty Items collection still produces a zero-length array
                                ' rather than Nothing. A present but empty collection can
                                ' therefore be told apart from an absent one, which leaves the
                                ' field at Nothing.
                                valuesInternal = list.ToArray
                                COLLECTIONFIELDCOLUMNMAP = valuesInternal
                            End If
                        End If
                    End If
                End If

            End Sub

            ''' <summary>
            ''' Mirror of SetValues: the nested array is turned back into an array of child
            ''' DataFormItems, one per row, before it is stored under COLLECTIONFIELDCOLUMNMAP.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim valInternal As Object = Nothing

                valInternal = IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", valInternal)

                valInternal = BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", valInternal)

                valInternal = COLLECTIONFIELDCOLUMNMAP
                ' When the array is Nothing the loop is skipped and Nothing is passed on. A
                ' zero-length array becomes a zero-length item array.
                If Not valInternal Is Nothing AndAlso valInternal IsNot System.DBNull.Value Then
                    Dim list As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    For Each column As COLLECTIONFIELDCOLUMNMAP_DATAITEM In valInternal
                        ' Each row builds its own child item, keeping the field names symmetric
                        ' with its SetValues.
                        list.Add(column.BuildDataFormItemForSave)
                    Next
                    valInternal = list.ToArray()
                End If
                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", valInternal)

                Return dfi

            End Function

        End Class

        ''' <summary>
        ''' Exposes BATCHCOMMITOPTION through the external enum type. CType converts by numeric
        ''' value in both directions, so the default 1 reads as whichever member of that enum has
        ''' the value 1.
        ''' </summary>
        Public Overloads Property BATCHCOMMITOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BATCHCOMMITOPTION
            Get
                ' The nullable is converted to a non-nullable enum, so this getter needs
                ' BATCHCOMMITOPTION to hold a value. The property initializer supplies 1.
                Return CType(BATCHCOMMITOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BATCHCOMMITOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BATCHCOMMITOPTION)
                BATCHCOMMITOPTION = CType(value, BATCHCOMMITOPTIONVALUES)
            End Set
        End Property
        ''' <summary>
        ''' Display-text view of the same stored option. The getter maps each known number to its
        ''' label, and the setter parses a label back into the number.
        ''' </summary>
        Public Overloads Property BATCHCOMMITOPTION_IDVALUE_TRANSLATION() As String
            Get
                ' Reading the nullable into a plain enum local likewise needs a value to be
                ' present.
                Dim val As BATCHCOMMITOPTIONVALUES = BATCHCOMMITOPTION

                ' With the default value 1 the getter returns "Validate new batches but do not
                ' commit any records". A number outside 0 to 3, which the Byte cast in SetValues
                ' can produce, returns an empty string.
                Select Case val
                    Case BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Return "Do nothing"
                    Case BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Return "Validate new batches but do not commit any records"
                    Case BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Return "Commit batches if they have no batch exceptions"
                    Case BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Return "Commit all valid rows from new batches"
                    Case Else
                        Return System.String.Empty
                End Select

            End Get
            Set(ByVal value As String)
                ' Exact labels are tried first. Any other text is upper-cased and compared again,
                ' so "do NOTHING" becomes "DO NOTHING" and selects Do_Nothing.
                Select Case value
                    Case "Do nothing"
                        BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Do_Nothing
                    Case "Validate new batches but do not commit any records"
                        BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                    Case "Commit batches if they have no batch exceptions"
                        BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                    Case "Commit all valid rows from new batches"
                        BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                    Case Else
                        Select Case UCase(value)
                            Case "DO NOTHING"
                                BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Do_Nothing
                            Case "VALIDATE NEW BATCHES BUT DO NOT COMMIT ANY RECORDS"
                                BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                            Case "COMMIT BATCHES IF THEY HAVE NO BATCH EXCEPTIONS"
                                BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                            Case "COMMIT ALL VALID ROWS FROM NEW BATCHES"
                                BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                            Case Else
                                ' Text that matches no label in either pass is rejected with this
                                ' exception, and the option keeps its previous value.
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BATCHCOMMITOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Same numeric bridge as the commit option, applied to the code table option; the default
        ''' Translation is 0.
        ''' </summary>
        Public Overloads Property CODETABLEOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.CODETABLEOPTION
            Get
                Return CType(CODETABLEOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.CODETABLEOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.CODETABLEOPTION)
                CODETABLEOPTION = CType(value, CODETABLEOPTIONVALUES)
            End Set
        End Property
        ''' <summary>
        ''' Labels are "Translation" for 0 and "ID" for 1; an unlisted number gives an empty string.
        ''' </summary>
        Public Overloads Property CODETABLEOPTION_IDVALUE_TRANSLATION() As String
            Get
                Dim val As CODETABLEOPTIONVALUES = CODETABLEOPTION

                Select Case val
                    Case CODETABLEOPTIONVALUES.Translation
                        Return "Translation"
                    Case CODETABLEOPTIONVALUES.ID
                        Return "ID"
                    Case Else
                        Return System.String.Empty
                End Select

            End Get
            Set(ByVal value As String)
                ' Because "ID" is already upper case, the case-insensitive pass is what accepts
                ' "id" or "Id". Likewise, "translation" upper-cases to "TRANSLATION".
                Select Case value
                    Case "Translation"
                        CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
                    Case "ID"
                        CODETABLEOPTION = CODETABLEOPTIONVALUES.ID
                    Case Else
                        Select Case UCase(value)
                            Case "TRANSLATION"
                                CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
                            Case "ID"
                                CODETABLEOPTION = CODETABLEOPTIONVALUES.ID
                            Case Else
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid CODETABLEOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same numbers as the code table option but reads and writes only
        ''' SIMPLEDATALISTOPTION.
        ''' </summary>
        Public Overloads Property SIMPLEDATALISTOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SIMPLEDATALISTOPTION
            Get
                Return CType(SIMPLEDATALISTOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SIMPLEDATALISTOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SIMPLEDATALISTOPTION)
                SIMPLEDATALISTOPTION = CType(value, SIMPLEDATALISTOPTIONVALUES)
            End Set
        End Property
        ''' <summary>
        ''' Same labels as the code table translation, so setting "ID" here changes only the simple
        ''' data list option.
        ''' </summary>
        Public Overloads Property SIMPLEDATALISTOPTION_IDVALUE_TRANSLATION() As String
            Get
                Dim val As SIMPLEDATALISTOPTIONVALUES = SIMPLEDATALISTOPTION

                Select Case val
                    Case SIMPLEDATALISTOPTIONVALUES.Translation
                        Return "Translation"
                    Case SIMPLEDATALISTOPTIONVALUES.ID
                        Return "ID"
                    Case Else
                        Return System.String.Empty
                End Select

            End Get
            Set(ByVal value As String)
                Select Case value
                    Case "Translation"
                        SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
                    Case "ID"
                        SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.ID
                    Case Else
                        Select Case UCase(value)
                            Case "TRANSLATION"
                                SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
                            Case "ID"
                                SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.ID
                            Case Else
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid SIMPLEDATALISTOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Numeric bridge for the search list option, whose default is ID, the value 0.
        ''' </summary>
        Public Overloads Property SEARCHLISTOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SEARCHLISTOPTION
            Get
                Return CType(SEARCHLISTOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SEARCHLISTOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.SEARCHLISTOPTION)
                SEARCHLISTOPTION = CType(value, SEARCHLISTOPTIONVALUES)
            End Set
        End Property
        ''' <summary>
        ''' The label "Quick find" maps to 1 and "ID" maps to 0.
        ''' </summary>
        Public Overloads Property SEARCHLISTOPTION_IDVALUE_TRANSLATION() As String
            Get
                Dim val As SEARCHLISTOPTIONVALUES = SEARCHLISTOPTION

                Select Case val
                    Case SEARCHLISTOPTIONVALUES.ID
                        Return "ID"
                    Case SEARCHLISTOPTIONVALUES.Quick_Find
                        Return "Quick find"
                    Case Else
                        Return System.String.Empty
                End Select

            End Get
            Set(ByVal value As String)
                ' Mixed case such as "QUICK find" fails the exact match, then upper-cases to
                ' "QUICK FIND" and selects Quick_Find.
                Select Case value
                    Case "ID"
                        SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
                    Case "Quick find"
                        SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.Quick_Find
                    Case Else
                        Select Case UCase(value)
                            Case "ID"
                                SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
                            Case "QUICK FIND"
                                SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.Quick_Find
                            Case Else
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid SEARCHLISTOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Numeric bridge for the blank value option; the default is 1.
        ''' </summary>
        Public Overloads Property BLANKVALUEOPTION_IDVALUE() As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BLANKVALUEOPTION
            Get
                Return CType(BLANKVALUEOPTION, FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BLANKVALUEOPTION)
            End Get
            Set(ByVal value As FirstClassLibrary.AddForms.ImportProcess.ImportProcessWizardAddFormEnums.BLANKVALUEOPTION)
                BLANKVALUEOPTION = CType(value, BLANKVALUEOPTIONVALUES)
            End Set
        End Property
        Public Overloads Property BLANKVALUEOPTION_IDVALUE_TRANSLATION() As String
            Get
                Dim val As BLANKVALUEOPTIONVALUES = BLANKVALUEOPTION

                ' With the initializer's value 1 the getter returns "Default value from batch".
                Select Case val
                    Case BLANKVALUEOPTIONVALUES.Blank_Value
                        Return "Blank value"
                    Case BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
                        Return "Default value from batch"
                    Case Else
                        Return System.String.Empty
                End Select

            End Get
            Set(ByVal value As String)
                ' "blank VALUE" reaches Blank_Value through the upper-case pass. Empty or unknown
                ' text throws.
                Select Case value
                    Case "Blank value"
                        BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Blank_Value
                    Case "Default value from batch"
                        BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
                    Case Else
                        Select Case UCase(value)
                            Case "BLANK VALUE"
                                BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Blank_Value
                            Case "DEFAULT VALUE FROM BATCH"
                                BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
                            Case Else
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BLANKVALUEOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Leaves every property at its initializer: the first row is a header, the delimiter is a
        ''' comma, duplicate checking is on, and the option defaults are those noted on each
        ''' property.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Fills the instance from a load reply. A missing reply, or a reply without a
        ''' DataFormItem, leaves the defaults in place instead of throwing.
        ''' </summary>
        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            MyBase.New()
            If Not reply Is Nothing AndAlso Not reply.DataFormItem Is Nothing Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' SetValues returns at once on Nothing, so passing Nothing yields an instance with default
        ''' values.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            MyBase.New()
            SetValues(dfi)
        End Sub

        ''' <summary>
        ''' Passes the XML text to the string overload of SetValuesFromDataFormItem in the base
        ''' class.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.New()
            SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

        Public Property BATCHTEMPLATE As String

        Public Property NAME As String

        Public Property DESCRIPTION As String

        Public Property SITEID As System.Nullable(Of System.Guid)

        Public Property SITEREQUIRED As System.Nullable(Of System.Boolean)

        ''' <summary>
        ''' Defaults to True. SetValues overrides it only when the item supplies FIRSTROWISHEADER.
        ''' </summary>
        Public Property FIRSTROWISHEADER As System.Nullable(Of System.Boolean) = True

        Public Property IMPORTSOURCEID As System.Nullable(Of System.Guid)

        Public Property SUBDIRECTORY As String

        Public Property [FILE] As String

        Public Property WILDCARDFILENAME As String

        Public Property USEWILDCARDS As System.Nullable(Of System.Boolean)

        Public Property IMPORTFILECLIENT As String

        Public Property FILENAME As String

        Public Property ORIGINALFILENAME As String

        Public Property BATCHOWNERID As System.Nullable(Of System.Guid)

        Public Property CONFIGURETIPCAPTION As String

        Public Property CONFIGURE_RECURRING_TIP As String

        ''' <summary>
        ''' Public array field holding the top-level mapping rows. It is Nothing until SetValues
        ''' reads a COLUMNMAP field or a caller assigns it.
        ''' </summary>
        Public COLUMNMAP() As COLUMNMAP_DATAITEM

        ''' <summary>
        ''' A comma by default; only a DELIMITER field in a loaded item replaces it.
        ''' </summary>
        Public Property DELIMITER As String = ","

        Public Property MAPPINGTIPCAPTION As String

        Public Property MAPPING_TEMPLATES_TIP As String

        Public Property DATEFORMAT As String

        Public Property FUZZYDATEFORMAT As String

        Public Property MONTHDAYFORMAT As String

        ''' <summary>
        ''' Hidden from editors and designers in favour of the _IDVALUE and _IDVALUE_TRANSLATION
        ''' views. It starts at 1, Validate_New_Batches_But_Do_Not_Commit_Any_Records.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
        Public Property BATCHCOMMITOPTION As System.Nullable(Of BATCHCOMMITOPTIONVALUES) = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records

        ''' <summary>
        ''' Hidden raw store for the code table option, starting at Translation (0).
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
        Public Property CODETABLEOPTION As System.Nullable(Of CODETABLEOPTIONVALUES) = CODETABLEOPTIONVALUES.Translation

        Public Property ADDNEWCODETABLEENTRIES As System.Nullable(Of System.Boolean)

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
        Public Property SIMPLEDATALISTOPTION As System.Nullable(Of SIMPLEDATALISTOPTIONVALUES) = SIMPLEDATALISTOPTIONVALUES.Translation

        ''' <summary>
        ''' Hidden raw store for the search list option, starting at ID (0).
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
        Public Property SEARCHLISTOPTION As System.Nullable(Of SEARCHLISTOPTIONVALUES) = SEARCHLISTOPTIONVALUES.ID

        ''' <summary>
        ''' Hidden raw store for the blank value option, starting at Default_Value_From_Batch (1).
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
        Public Property BLANKVALUEOPTION As System.Nullable(Of BLANKVALUEOPTIONVALUES) = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch

        ''' <summary>
        ''' Defaults to True and is written on save even when no item was ever loaded.
        ''' </summary>
        Public Property CHECKFORDUPLICATES As System.Nullable(Of System.Boolean) = True

        ''' <summary>
        ''' Nothing until it is loaded or set. An unset threshold is passed as Nothing when saving.
        ''' </summary>
        Public Property AUTOMATCHTHRESHOLD As System.Nullable(Of System.Int32)

        Public Property OVERALLMATCHTHRESHOLD As System.Nullable(Of System.Int32)

        Public Property PARAMETERSXML As String

        Public Property BATCHTEMPLATEID As System.Nullable(Of System.Guid)

        Public Property BATCHALLOWSCOMMIT As System.Nullable(Of System.Boolean)

        Public Property IMPORTFILETEMPLATEID As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' Ties this data to the form by returning ImportProcessWizardAddForm.SpecId.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
            Get
                Return ImportProcessWizardAddForm.SpecId
            End Get
        End Property

        ''' <summary>
        ''' Public entry point for saving. The private builder is reached only through here.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Reads every known field from the item. Each block assigns only when the item supplies
        ''' the field, and each block writes a different property, so the order of the blocks does
        ''' not change the result.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

            ' A Nothing item is ignored, which is what lets the DataFormItem constructor and
            ' SetValuesFromDataFormItem accept Nothing.
            If dfi Is Nothing Then
                Return
            End If

            Dim valuesInternal As Object = Nothing
            Dim withHeaderInternal As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim valueInternal As String = Nothing

            Dim retrievedValueInternal As Boolean

            ' Each text read first clears valueInternal, so the variable starts empty for every
            ' field.
            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATE", valueInternal)
            If retrievedValueInternal Then
                BATCHTEMPLATE = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("NAME", valueInternal)
            If retrievedValueInternal Then
                NAME = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("DESCRIPTION", valueInternal)
            If retrievedValueInternal Then
                DESCRIPTION = valueInternal
            End If

            ' Guid and Boolean fields use a typed local. The nullable property is set only on
            ' success, so an absent SITEID stays Nothing rather than becoming Guid.Empty.
            Dim siteIdValue As System.Guid = System.Guid.Empty
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("SITEID", siteIdValue)
            If retrievedValueInternal Then
                SITEID = siteIdValue
            End If

            Dim sitereq As Boolean = False
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("SITEREQUIRED", sitereq)
            If retrievedValueInternal Then
                SITEREQUIRED = sitereq
            End If

            Dim hasHeaders As Boolean = False
            ' If the item lacks FIRSTROWISHEADER, the True default stays in place.
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("FIRSTROWISHEADER", hasHeaders)
            If retrievedValueInternal Then
                FIRSTROWISHEADER = hasHeaders
            End If

            Dim importsource As System.Guid = System.Guid.Empty
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("IMPORTSOURCEID", importsource)
            If retrievedValueInternal Then
                IMPORTSOURCEID = importsource
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("SUBDIRECTORY", valueInternal)
            If retrievedValueInternal Then
                SUBDIRECTORY = valueInternal
            End If

            valuesInternal = Nothing
            withHeaderInternal = Nothing
            ' FILE is read from the raw field value instead of the typed helper. Nothing and
            ' DBNull leave the property unchanged, and any other value is assigned late-bound to
            ' the String property.
            retrievedValueInternal = dfi.TryGetValue("FILE", withHeaderInternal)
            If retrievedValueInternal Then
                If Not withHeaderInternal Is Nothing Then
                    valuesInternal = withHeaderInternal.Value
                    If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                        If TypeOf valuesInternal Is String Then
                            [FILE] = valuesInternal
                        Else
                            [FILE] = valuesInternal
                        End If
                    End If
                End If
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("WILDCARDFILENAME", valueInternal)
            If retrievedValueInternal Then
                WILDCARDFILENAME = valueInternal
            End If

            Dim w As Boolean = False
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("USEWILDCARDS", w)
            If retrievedValueInternal Then
                USEWILDCARDS = w
            End If

            valuesInternal = Nothing
            withHeaderInternal = Nothing
            ' IMPORTFILECLIENT uses the same raw read as FILE, with the same treatment of Nothing
            ' and DBNull.
            retrievedValueInternal = dfi.TryGetValue("IMPORTFILECLIENT", withHeaderInternal)
            If retrievedValueInternal Then
                If Not withHeaderInternal Is Nothing Then
                    valuesInternal = withHeaderInternal.Value
                    If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                        If TypeOf valuesInternal Is String Then
                            IMPORTFILECLIENT = valuesInternal
                        Else
                            IMPORTFILECLIENT = valuesInternal
                        End If
                    End If
                End If
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("FILENAME", valueInternal)
            If retrievedValueInternal Then
                FILENAME = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", valueInternal)
            If retrievedValueInternal Then
                ORIGINALFILENAME = valueInternal
            End If

            Dim batchowner As System.Guid = System.Guid.Empty
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHOWNERID", batchowner)
            If retrievedValueInternal Then
                BATCHOWNERID = batchowner
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("CONFIGURETIPCAPTION", valueInternal)
            If retrievedValueInternal Then
                CONFIGURETIPCAPTION = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("CONFIGURE_RECURRING_TIP", valueInternal)
            If retrievedValueInternal Then
                CONFIGURE_RECURRING_TIP = valueInternal
            End If

            valuesInternal = Nothing
            withHeaderInternal = Nothing
            ' Rebuilds the top-level mapping rows. Each row's SetValues in turn rebuilds that
            ' row's nested collection, so one call restores the whole two-level tree.
            retrievedValueInternal = dfi.TryGetValue("COLUMNMAP", withHeaderInternal)
            If retrievedValueInternal Then
                If Not withHeaderInternal Is Nothing Then
                    valuesInternal = withHeaderInternal.Value
                    If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                        valuesInternal = valuesInternal.Items
                        If Not valuesInternal Is Nothing Then
                            Dim list As New System.Collections.Generic.List(Of COLUMNMAP_DATAITEM)
                            ' Items is enumerated late-bound, and each element is expected to be a
                            ' DataFormItem. For example, two child items give a two-element
                            ' COLUMNMAP.
                            For Each dfiItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In valuesInternal
                                Dim column As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM
                                column.SetValues(dfiItem)
                                list.Add(column)
                            Next
                            valuesInternal = list.ToArray
                            COLUMNMAP = valuesInternal
                        End If
                    End If
                End If
            End If

            valueInternal = Nothing
            ' A DELIMITER field replaces the comma default, even when its value is an empty
            ' string.
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("DELIMITER", valueInternal)
            If retrievedValueInternal Then
                DELIMITER = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("MAPPINGTIPCAPTION", valueInternal)
            If retrievedValueInternal Then
                MAPPINGTIPCAPTION = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("MAPPING_TEMPLATES_TIP", valueInternal)
            If retrievedValueInternal Then
                MAPPING_TEMPLATES_TIP = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("DATEFORMAT", valueInternal)
            If retrievedValueInternal Then
                DATEFORMAT = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", valueInternal)
            If retrievedValueInternal Then
                FUZZYDATEFORMAT = valueInternal
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", valueInternal)
            If retrievedValueInternal Then
                MONTHDAYFORMAT = valueInternal
            End If

            ' Option codes are read as a Byte and cast by number. A stored 2 becomes
            ' Commit_Batches_If_They_Have_No_Batch_Exceptions, and an unlisted number is stored as
            ' it is and later translates to an empty label.
            Dim BATCHCOMMITOPTIONValue As Byte = 0
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHCOMMITOPTION", BATCHCOMMITOPTIONValue)
            If retrievedValueInternal Then
                BATCHCOMMITOPTION = CType(BATCHCOMMITOPTIONValue, BATCHCOMMITOPTIONVALUES)
            End If

            Dim CODETABLEOPTIONValue As Byte = 0
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("CODETABLEOPTION", CODETABLEOPTIONValue)
            If retrievedValueInternal Then
                CODETABLEOPTION = CType(CODETABLEOPTIONValue, CODETABLEOPTIONVALUES)
            End If

            Dim ANCECVal As Boolean = False
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("ADDNEWCODETABLEENTRIES", ANCECVal)
            If retrievedValueInternal Then
                ADDNEWCODETABLEENTRIES = ANCECVal
            End If

            Dim SIMPLEDATALISTOPTIONValue As Byte = 0
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTOPTION", SIMPLEDATALISTOPTIONValue)
            If retrievedValueInternal Then
                SIMPLEDATALISTOPTION = CType(SIMPLEDATALISTOPTIONValue, SIMPLEDATALISTOPTIONVALUES)
            End If

            ' For the search list a Byte 0 means ID, unlike the code table options, where 0 means
            ' Translation.
            Dim SEARCHLISTOPTIONValue As Byte = 0
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("SEARCHLISTOPTION", SEARCHLISTOPTIONValue)
            If retrievedValueInternal Then
                SEARCHLISTOPTION = CType(SEARCHLISTOPTIONValue, SEARCHLISTOPTIONVALUES)
            End If

            Dim BLANKVALUEOPTIONValue As Byte = 0
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BLANKVALUEOPTION", BLANKVALUEOPTIONValue)
            If retrievedValueInternal Then
                BLANKVALUEOPTION = CType(BLANKVALUEOPTIONValue, BLANKVALUEOPTIONVALUES)
            End If

            Dim CHECKFORDUPLICATESval As Boolean = False
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATES", CHECKFORDUPLICATESval)
            If retrievedValueInternal Then
                CHECKFORDUPLICATES = CHECKFORDUPLICATESval
            End If

            valuesInternal = Nothing
            withHeaderInternal = Nothing
            ' Thresholds may arrive as text or as a number. Text goes through the data-list
            ' string-to-int helper, while a boxed number such as 80 is assigned directly as 80.
            retrievedValueInternal = dfi.TryGetValue("AUTOMATCHTHRESHOLD", withHeaderInternal)
            If retrievedValueInternal Then
                If Not withHeaderInternal Is Nothing Then
                    valuesInternal = withHeaderInternal.Value
                    If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                        If TypeOf valuesInternal Is String Then
                            AUTOMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(valuesInternal)
                        Else
                            AUTOMATCHTHRESHOLD = valuesInternal
                        End If
                    End If
                End If
            End If

            valuesInternal = Nothing
            withHeaderInternal = Nothing
            ' OVERALLMATCHTHRESHOLD is read the same way as AUTOMATCHTHRESHOLD; Nothing or DBNull
            ' leaves it unchanged.
            retrievedValueInternal = dfi.TryGetValue("OVERALLMATCHTHRESHOLD", withHeaderInternal)
            If retrievedValueInternal Then
                If Not withHeaderInternal Is Nothing Then
                    valuesInternal = withHeaderInternal.Value
                    If Not valuesInternal Is Nothing AndAlso valuesInternal IsNot System.DBNull.Value Then
                        If TypeOf valuesInternal Is String Then
                            OVERALLMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(valuesInternal)
                        Else
                            OVERALLMATCHTHRESHOLD = valuesInternal
                        End If
                    End If
                End If
            End If

            valueInternal = Nothing
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("PARAMETERSXML", valueInternal)
            If retrievedValueInternal Then
                PARAMETERSXML = valueInternal
            End If

            ' The batch template and import file template identifiers use the same typed Guid
            ' pattern, so an absent field leaves the property Nothing.
            Dim template As System.Guid = System.Guid.Empty
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", template)
            If retrievedValueInternal Then
                BATCHTEMPLATEID = template
            End If

            Dim scommit As Boolean = False
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("BATCHALLOWSCOMMIT", scommit)
            If retrievedValueInternal Then
                BATCHALLOWSCOMMIT = scommit
            End If

            Dim importfiletemplate As System.Guid = System.Guid.Empty
            retrievedValueInternal = dfi.TryGetValueForPropertyAssignment("IMPORTFILETEMPLATEID", importfiletemplate)
            If retrievedValueInternal Then
                IMPORTFILETEMPLATEID = importfiletemplate
            End If

        End Sub

        ''' <summary>
        ''' Creates a new item on each call and offers each listed property to SetValueIfNotNull.
        ''' Properties that SetValues reads but this method does not list, such as BATCHTEMPLATE,
        ''' SITEREQUIRED, the tip captions, BATCHTEMPLATEID and BATCHALLOWSCOMMIT, are not placed in
        ''' the saved item.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

            Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim valInternal As Object = Nothing

            valInternal = NAME
            dfi.SetValueIfNotNull("NAME", valInternal)

            valInternal = DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", valInternal)

            ' An unset nullable boxes to Nothing, so SITEID reaches SetValueIfNotNull as Nothing,
            ' not as Guid.Empty.
            valInternal = SITEID
            dfi.SetValueIfNotNull("SITEID", valInternal)

            valInternal = FIRSTROWISHEADER
            dfi.SetValueIfNotNull("FIRSTROWISHEADER", valInternal)

            valInternal = IMPORTSOURCEID
            dfi.SetValueIfNotNull("IMPORTSOURCEID", valInternal)

            valInternal = SUBDIRECTORY
            dfi.SetValueIfNotNull("SUBDIRECTORY", valInternal)

            valInternal = [FILE]
            dfi.SetValueIfNotNull("FILE", valInternal)

            valInternal = WILDCARDFILENAME
            dfi.SetValueIfNotNull("WILDCARDFILENAME", valInternal)

            valInternal = USEWILDCARDS
            dfi.SetValueIfNotNull("USEWILDCARDS", valInternal)

            valInternal = IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", valInternal)

            valInternal = FILENAME
            dfi.SetValueIfNotNull("FILENAME", valInternal)

            valInternal = ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", valInternal)

            valInternal = BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", valInternal)

            ' Converts each mapping row, including its nested rows, into a child DataFormItem. A
            ' Nothing COLUMNMAP skips the loop and is passed on as Nothing.
            valInternal = COLUMNMAP
            If Not valInternal Is Nothing AndAlso valInternal IsNot System.DBNull.Value Then
                Dim list As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                For Each column As COLUMNMAP_DATAITEM In valInternal
                    list.Add(column.BuildDataFormItemForSave)
                Next
                valInternal = list.ToArray()
            End If
            dfi.SetValueIfNotNull("COLUMNMAP", valInternal)

            valInternal = DELIMITER
            dfi.SetValueIfNotNull("DELIMITER", valInternal)

            valInternal = DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", valInternal)

            valInternal = FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", valInternal)

            valInternal = MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", valInternal)

            ' A nullable enum that holds a value boxes as that enum value, for example 1 for the
            ' default commit option. A cleared option is passed as Nothing.
            valInternal = BATCHCOMMITOPTION
            dfi.SetValueIfNotNull("BATCHCOMMITOPTION", valInternal)

            valInternal = CODETABLEOPTION
            dfi.SetValueIfNotNull("CODETABLEOPTION", valInternal)

            valInternal = ADDNEWCODETABLEENTRIES
            dfi.SetValueIfNotNull("ADDNEWCODETABLEENTRIES", valInternal)

            valInternal = SIMPLEDATALISTOPTION
            dfi.SetValueIfNotNull("SIMPLEDATALISTOPTION", valInternal)

            valInternal = SEARCHLISTOPTION
            dfi.SetValueIfNotNull("SEARCHLISTOPTION", valInternal)

            valInternal = BLANKVALUEOPTION
            dfi.SetValueIfNotNull("BLANKVALUEOPTION", valInternal)

            valInternal = CHECKFORDUPLICATES
            dfi.SetValueIfNotNull("CHECKFORDUPLICATES", valInternal)

            ' Both thresholds are passed as Nothing when unset, so no zero is written for them.
            valInternal = AUTOMATCHTHRESHOLD
            dfi.SetValueIfNotNull("AUTOMATCHTHRESHOLD", valInternal)

            valInternal = OVERALLMATCHTHRESHOLD
            dfi.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", valInternal)

            valInternal = PARAMETERSXML
            dfi.SetValueIfNotNull("PARAMETERSXML", valInternal)

            valInternal = IMPORTFILETEMPLATEID
            dfi.SetValueIfNotNull("IMPORTFILETEMPLATEID", valInternal)

            Return dfi

        End Function

        ''' <summary>
        ''' Base-class entry point for loading. It routes to SetValues, so a Nothing item is ignored
        ''' here too.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub

    End Class

End Namespace
