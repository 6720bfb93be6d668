' Holds the values of the import process wizard edit form and converts them to and from the
' DataFormItem shape that the data form service uses. Every constructor first applies the same set
' of defaults. It then may overlay values from a load reply, a DataFormItem or XML, so any field
' the source omits keeps its default. Saving runs the other way: ToDataFormItem calls
' BuildDataFormItemForSave, which copies properties into a new DataFormItem and recurses into the
' nested column map classes. Each option field is stored once as a nullable enum and exposed two
' more ways, as another enum type and as display text, all over that one stored value.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms


Namespace EditForms.ImportProcess

    ''' <summary>
    ''' Sealed data holder for one record of the form. DataFormInstanceID ties it to the form spec,
    ''' and the record ID given to the base constructor, when one is given, says which record is
    ''' being edited.
    ''' </summary>
    <GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessWizardEditFormData
        Inherits EditFormData

#Region "Constructors"

        ''' <summary>
        ''' Builds an instance with no record ID and only the defaults; for example, the batch
        ''' commit option starts at 1 (validate only) and duplicate checking is on. The same eight
        ''' default assignments repeat in all four constructors, so changing a default means editing
        ''' each one.
        ''' </summary>
        Public Sub New()
            MyBase.New(CStr(Nothing))
            Me.FIRSTROWISHEADER = True
            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
            ADDNEWCODETABLEENTRIES = False
            SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
            SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
            BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
            CHECKFORDUPLICATES = True
        End Sub

        ''' <summary>
        ''' Builds an instance from a load round trip. The record ID is read from request without a
        ''' null check, so request must not be Nothing. The null-conditional on reply lets a missing
        ''' reply, or one with no DataFormItem, leave only the defaults.
        ''' </summary>
        Friend Sub New(ByVal reply As ServiceProxy.DataFormLoadReply, ByVal request As ServiceProxy.DataFormLoadRequest)
            MyBase.New(request.RecordID)
            Me.FIRSTROWISHEADER = True
            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
            ADDNEWCODETABLEENTRIES = False
            SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
            SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
            BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
            CHECKFORDUPLICATES = True
            ' The defaults above are set first on purpose: SetValues assigns only the fields it
            ' finds, so the loaded values overlay the defaults rather than being replaced by them.
            If reply?.DataFormItem IsNot Nothing Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' Wraps an existing DataFormItem. There is no explicit base call, so the base
        ''' parameterless constructor runs implicitly and no record ID is supplied here.
        ''' </summary>
        Public Sub New(ByVal dfi As DataFormItem)
            Me.FIRSTROWISHEADER = True
            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
            ADDNEWCODETABLEENTRIES = False
            SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
            SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
            BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
            CHECKFORDUPLICATES = True
            ' A Nothing item is accepted and simply leaves the defaults in place.
            If dfi IsNot Nothing Then
                SetValues(dfi)
            End If
        End Sub

        ''' <summary>
        ''' Takes the form item as XML text. The defaults go in first, so any field the XML lacks
        ''' keeps its default value. Unlike the DataFormItem constructor, this one makes no Nothing
        ''' check before handing the text on.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            Me.FIRSTROWISHEADER = True
            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
            CODETABLEOPTION = CODETABLEOPTIONVALUES.Translation
            ADDNEWCODETABLEENTRIES = False
            SIMPLEDATALISTOPTION = SIMPLEDATALISTOPTIONVALUES.Translation
            SEARCHLISTOPTION = SEARCHLISTOPTIONVALUES.ID
            BLANKVALUEOPTION = BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
            CHECKFORDUPLICATES = True
            SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Plain auto-properties follow, each matched by name to a form field. BATCHTEMPLATE, like
        ''' SITEREQUIRED, BATCHTEMPLATEID, BATCHALLOWSCOMMIT and the four tip and caption strings,
        ''' is filled by SetValues but not written by BuildDataFormItemForSave. Those fields
        ''' therefore only carry values from a load.
        ''' </summary>
        Public Property BATCHTEMPLATE() As String

        Public Property NAME() As String

        Public Property DESCRIPTION() As String

        ''' <summary>
        ''' Nullable, so an absent site can be told apart from a loaded Guid.Empty. An empty value
        ''' boxes to Nothing when it is saved.
        ''' </summary>
        Public Property SITEID() As System.Nullable(Of System.Guid)

        Public Property SITEREQUIRED() As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Defaults to True in every constructor and is written on save whenever it holds a value.
        ''' </summary>
        Public Property FIRSTROWISHEADER() As System.Nullable(Of Boolean)

        Public Property IMPORTSOURCEID() As System.Nullable(Of System.Guid)

        Public Property SUBDIRECTORY() As String

        ''' <summary>
        ''' Loaded from the raw field value rather than through TryGetValueForPropertyAssignment;
        ''' see the FILE block in SetValues.
        ''' </summary>
        Public Property FILE() As String

        Public Property WILDCARDFILENAME() As String

        ''' <summary>
        ''' Loaded and saved as a plain nullable flag with no default, so it stays Nothing unless
        ''' the loaded item supplies it.
        ''' </summary>
        Public Property USEWILDCARDS() As System.Nullable(Of Boolean)

        Public Property IMPORTFILECLIENT() As String

        Public Property FILENAME() As String

        Public Property ORIGINALFILENAME() As String

        Public Property BATCHOWNERID() As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' Load-only text: SetValues reads it, but BuildDataFormItemForSave never writes it back.
        ''' </summary>
        Public Property CONFIGURETIPCAPTION() As String

        Public Property CONFIGURE_RECURRING_TIP() As String

        ''' <summary>
        ''' A public array field, not a property. SetValues replaces it with a fresh array, and
        ''' BuildDataFormItemForSave walks it in order. Nothing sends no mapping value, while an
        ''' empty array still produces an empty array value.
        ''' </summary>
        Public COLUMNMAP() As COLUMNMAP_DATAITEM
        Public Property DELIMITER() As String

        Public Property MAPPINGTIPCAPTION() As String

        Public Property MAPPING_TEMPLATES_TIP() As String

        Public Property DATEFORMAT() As String

        Public Property FUZZYDATEFORMAT() As String

        Public Property MONTHDAYFORMAT() As String

        ''' <summary>
        ''' The stored value behind the two BATCHCOMMITOPTION views below. It is hidden from
        ''' designers and IntelliSense so callers go through those views. Its numbers run from 0 to
        ''' 3, as in BATCHCOMMITOPTIONVALUES.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property BATCHCOMMITOPTION() As System.Nullable(Of BATCHCOMMITOPTIONVALUES)

        ''' <summary>
        ''' Exposes the same stored value as the ImportProcessWizardEditFormEnums type. Both
        ''' directions convert by underlying number, so the two enums must keep matching numeric
        ''' values. The getter unwraps the nullable, so it needs a value, which the constructors
        ''' set.
        ''' </summary>
        Public Property BATCHCOMMITOPTION_IDVALUE() As ImportProcessWizardEditFormEnums.BATCHCOMMITOPTION
            Get
                Return CType(BATCHCOMMITOPTION, ImportProcessWizardEditFormEnums.BATCHCOMMITOPTION)
            End Get
            Set(value As ImportProcessWizardEditFormEnums.BATCHCOMMITOPTION)
                BATCHCOMMITOPTION = CType(value, BATCHCOMMITOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Display text for the stored option. The getter returns String.Empty for any number
        ''' outside the four members. That can happen because SetValues casts a loaded byte, for
        ''' example 9, straight to the enum without a range check.
        ''' </summary>
        Public Property BATCHCOMMITOPTION_IDVALUE_TRANSLATION() As System.String
            Get
                Select Case CType(BATCHCOMMITOPTION, BATCHCOMMITOPTIONVALUES)
                    Case BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Return "Do nothing"
                    Case BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Return "Validate new batches but do not commit any records"
                    Case BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Return "Commit batches if they have no batch exceptions"
                    Case BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Return "Commit all valid rows from new batches"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As System.String)
                ' The exact text is tried first. On a miss the value is matched again upper-cased,
                ' so "do nothing" resolves to Do_Nothing on the second pass. Text that matches
                ' neither throws ArgumentOutOfRangeException and leaves the stored option
                ' unchanged.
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
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BATCHCOMMITOPTION_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Stored code table option, 0 for Translation and 1 for ID, with Translation as the
        ''' default. The next two properties are views over it and follow the same
        ''' numeric-conversion and nullable rules as the batch commit option.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property CODETABLEOPTION() As System.Nullable(Of CODETABLEOPTIONVALUES)

        Public Property CODETABLEOPTION_IDVALUE() As ImportProcessWizardEditFormEnums.CODETABLEOPTION
            Get
                Return CType(CODETABLEOPTION, ImportProcessWizardEditFormEnums.CODETABLEOPTION)
            End Get
            Set(value As ImportProcessWizardEditFormEnums.CODETABLEOPTION)
                CODETABLEOPTION = CType(value, CODETABLEOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Maps Translation and ID to their names and any other number to String.Empty. The setter
        ''' accepts either name in any letter case, so "id" or "translation" match on the
        ''' upper-cased pass.
        ''' </summary>
        Public Property CODETABLEOPTION_IDVALUE_TRANSLATION() As System.String
            Get
                Select Case CType(CODETABLEOPTION, CODETABLEOPTIONVALUES)
                    Case CODETABLEOPTIONVALUES.Translation
                        Return "Translation"
                    Case CODETABLEOPTIONVALUES.ID
                        Return "ID"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As System.String)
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
        ''' Defaults to False. Unlike the option fields, it is a plain flag with no enum or text
        ''' view.
        ''' </summary>
        Public Property ADDNEWCODETABLEENTRIES() As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Stored simple data list option, defaulting to Translation, with the same two views as
        ''' CODETABLEOPTION.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property SIMPLEDATALISTOPTION() As System.Nullable(Of SIMPLEDATALISTOPTIONVALUES)

        Public Property SIMPLEDATALISTOPTION_IDVALUE() As ImportProcessWizardEditFormEnums.SIMPLEDATALISTOPTION
            Get
                Return CType(SIMPLEDATALISTOPTION, ImportProcessWizardEditFormEnums.SIMPLEDATALISTOPTION)
            End Get
            Set(value As ImportProcessWizardEditFormEnums.SIMPLEDATALISTOPTION)
                SIMPLEDATALISTOPTION = CType(value, SIMPLEDATALISTOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Same mapping as CODETABLEOPTION_IDVALUE_TRANSLATION, but over
        ''' SIMPLEDATALISTOPTIONVALUES. The two enums share member names and numbers but are
        ''' separate types, so one cannot be assigned to the other without a cast.
        ''' </summary>
        Public Property SIMPLEDATALISTOPTION_IDVALUE_TRANSLATION() As System.String
            Get
                Select Case CType(SIMPLEDATALISTOPTION, SIMPLEDATALISTOPTIONVALUES)
                    Case SIMPLEDATALISTOPTIONVALUES.Translation
                        Return "Translation"
                    Case SIMPLEDATALISTOPTIONVALUES.ID
                        Return "ID"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As System.String)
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
        ''' Stored search list option, defaulting to ID. Its numbering is the reverse of the code
        ''' table option: here ID is 0 and Quick_Find is 1.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property SEARCHLISTOPTION() As System.Nullable(Of SEARCHLISTOPTIONVALUES)

        Public Property SEARCHLISTOPTION_IDVALUE() As ImportProcessWizardEditFormEnums.SEARCHLISTOPTION
            Get
                Return CType(SEARCHLISTOPTION, ImportProcessWizardEditFormEnums.SEARCHLISTOPTION)
            End Get
            Set(value As ImportProcessWizardEditFormEnums.SEARCHLISTOPTION)
                SEARCHLISTOPTION = CType(value, SEARCHLISTOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' "Quick find" matches exactly, and forms such as "Quick Find" or "QUICK FIND" match on
        ''' the upper-cased pass. "ID" is the same in both passes.
        ''' </summary>
        Public Property SEARCHLISTOPTION_IDVALUE_TRANSLATION() As System.String
            Get
                Select Case CType(SEARCHLISTOPTION, SEARCHLISTOPTIONVALUES)
                    Case SEARCHLISTOPTIONVALUES.ID
                        Return "ID"
                    Case SEARCHLISTOPTIONVALUES.Quick_Find
                        Return "Quick find"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As System.String)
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
        ''' Stored blank value option: 0 is Blank_Value and 1 is Default_Value_From_Batch, which is
        ''' the constructors' default.
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property BLANKVALUEOPTION() As System.Nullable(Of BLANKVALUEOPTIONVALUES)

        Public Property BLANKVALUEOPTION_IDVALUE() As ImportProcessWizardEditFormEnums.BLANKVALUEOPTION
            Get
                Return CType(BLANKVALUEOPTION, ImportProcessWizardEditFormEnums.BLANKVALUEOPTION)
            End Get
            Set(value As ImportProcessWizardEditFormEnums.BLANKVALUEOPTION)
                BLANKVALUEOPTION = CType(value, BLANKVALUEOPTIONVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Translates the blank value option. Unknown numbers read back as String.Empty, and
        ''' unknown text is rejected with ArgumentOutOfRangeException before anything is stored.
        ''' </summary>
        Public Property BLANKVALUEOPTION_IDVALUE_TRANSLATION() As System.String
            Get
                Select Case CType(BLANKVALUEOPTION, BLANKVALUEOPTIONVALUES)
                    Case BLANKVALUEOPTIONVALUES.Blank_Value
                        Return "Blank value"
                    Case BLANKVALUEOPTIONVALUES.Default_Value_From_Batch
                        Return "Default value from batch"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(value As System.String)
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
        ''' Defaults to True in every constructor, and is loaded and saved as a plain nullable flag.
        ''' </summary>
        Public Property CHECKFORDUPLICATES() As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Accepts either a string or a numeric field value on load; see the threshold blocks in
        ''' SetValues. It has no default, so it stays Nothing unless loaded or set.
        ''' </summary>
        Public Property AUTOMATCHTHRESHOLD() As System.Nullable(Of Integer)

        Public Property OVERALLMATCHTHRESHOLD() As System.Nullable(Of Integer)

        ''' <summary>
        ''' Carried as raw text in both directions; this class never parses or checks it.
        ''' </summary>
        Public Property PARAMETERSXML() As String

        Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)

        Public Property BATCHALLOWSCOMMIT() As System.Nullable(Of Boolean)

        ''' <summary>
        ''' Unlike BATCHTEMPLATEID, this ID is both loaded and saved.
        ''' </summary>
        Public Property IMPORTFILETEMPLATEID() As System.Nullable(Of System.Guid)

        ''' <summary>
        ''' Returns the SpecId held on ImportProcessWizardEditForm, which identifies the form spec
        ''' this data belongs to for loads and saves.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
            Get
                Return ImportProcessWizardEditForm.SpecId
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' The base class's hook for getting the saveable form. All the choices about which fields
        ''' are written are made in BuildDataFormItemForSave.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As DataFormItem

            Return Me.BuildDataFormItemForSave

        End Function

        ''' <summary>
        ''' Overlays values from dfi onto this instance. Each field is assigned only when the item
        ''' reports it, so fields it lacks keep their current values; that is why the constructors
        ''' set defaults first. Most fields go through TryGetValueForPropertyAssignment into a typed
        ''' temporary, while fields that need special handling read the raw DataFormFieldValue.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)

            Dim objectValue As Object = Nothing
            Dim dataFormFieldValue As DataFormFieldValue = Nothing

            ' Each temporary starts at its type's default (Nothing, False, Guid.Empty or 0). That
            ' starting value is used only when the lookup succeeds, so a missing field never
            ' writes it.
            Dim BATCHTEMPLATETemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATE", BATCHTEMPLATETemp) Then
                Me.BATCHTEMPLATE = BATCHTEMPLATETemp
            End If

            Dim NAMETemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("NAME", NAMETemp) Then
                Me.NAME = NAMETemp
            End If

            Dim DESCRIPTIONTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", DESCRIPTIONTemp) Then
                Me.DESCRIPTION = DESCRIPTIONTemp
            End If

            ' A successful Guid lookup is wrapped into the nullable, so a loaded SITEID holds a
            ' value even when that value is Guid.Empty.
            Dim SITEIDTemp As Guid = Nothing
            If dfi.TryGetValueForPropertyAssignment("SITEID", SITEIDTemp) Then
                Me.SITEID = SITEIDTemp
            End If

            Dim SITEREQUIREDTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("SITEREQUIRED", SITEREQUIREDTemp) Then
                Me.SITEREQUIRED = SITEREQUIREDTemp
            End If

            Dim FIRSTROWISHEADERTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("FIRSTROWISHEADER", FIRSTROWISHEADERTemp) Then
                Me.FIRSTROWISHEADER = FIRSTROWISHEADERTemp
            End If

            Dim IMPORTSOURCEIDTemp As Guid = Nothing
            If dfi.TryGetValueForPropertyAssignment("IMPORTSOURCEID", IMPORTSOURCEIDTemp) Then
                Me.IMPORTSOURCEID = IMPORTSOURCEIDTemp
            End If

            Dim SUBDIRECTORYTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("SUBDIRECTORY", SUBDIRECTORYTemp) Then
                Me.SUBDIRECTORY = SUBDIRECTORYTemp
            End If

            ' FILE is read from the raw field value. Nothing and DBNull are skipped, leaving FILE
            ' as it was, and any other value is converted with CType to String.
            objectValue = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("FILE", dataFormFieldValue) Then
                If dataFormFieldValue IsNot Nothing Then
                    objectValue = dataFormFieldValue.Value
                    If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                        If TypeOf (objectValue) Is String Then
                            Me.FILE = CType(objectValue, String)
                        Else
                            Me.FILE = CType(objectValue, String)
                        End If
                    End If
                End If
            End If

            Dim WILDCARDFILENAMETemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("WILDCARDFILENAME", WILDCARDFILENAMETemp) Then
                Me.WILDCARDFILENAME = WILDCARDFILENAMETemp
            End If

            Dim USEWILDCARDSTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("USEWILDCARDS", USEWILDCARDSTemp) Then
                Me.USEWILDCARDS = USEWILDCARDSTemp
            End If

            ' Same raw handling as FILE: Nothing and DBNull leave IMPORTFILECLIENT unchanged, and
            ' any other value is converted to String.
            objectValue = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("IMPORTFILECLIENT", dataFormFieldValue) Then
                If dataFormFieldValue IsNot Nothing Then
                    objectValue = dataFormFieldValue.Value
                    If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                        If TypeOf (objectValue) Is String Then
                            Me.IMPORTFILECLIENT = CType(objectValue, String)
                        Else
                            Me.IMPORTFILECLIENT = CType(objectValue, String)
                        End If
                    End If
                End If
            End If

            Dim FILENAMETemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("FILENAME", FILENAMETemp) Then
                Me.FILENAME = FILENAMETemp
            End If

            Dim ORIGINALFILENAMETemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", ORIGINALFILENAMETemp) Then
                Me.ORIGINALFILENAME = ORIGINALFILENAMETemp
            End If

            Dim BATCHOWNERIDTemp As Guid = Nothing
            If dfi.TryGetValueForPropertyAssignment("BATCHOWNERID", BATCHOWNERIDTemp) Then
                Me.BATCHOWNERID = BATCHOWNERIDTemp
            End If

            Dim CONFIGURETIPCAPTIONTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("CONFIGURETIPCAPTION", CONFIGURETIPCAPTIONTemp) Then
                Me.CONFIGURETIPCAPTION = CONFIGURETIPCAPTIONTemp
            End If

            Dim CONFIGURE_RECURRING_TIPTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("CONFIGURE_RECURRING_TIP", CONFIGURE_RECURRING_TIPTemp) Then
                Me.CONFIGURE_RECURRING_TIP = CONFIGURE_RECURRING_TIPTemp
            End If

            ' Rebuilds the column map from the field's collection value. Items is reached
            ' late-bound on an Object, so a value without an Items member fails at run time. Each
            ' entry must be a DataFormItem, which loads into a new COLUMNMAP_DATAITEM that in turn
            ' loads its own COLLECTIONFIELDCOLUMNMAP.
            objectValue = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("COLUMNMAP", dataFormFieldValue) Then
                If dataFormFieldValue IsNot Nothing Then
                    objectValue = dataFormFieldValue.Value
                    If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                        objectValue = objectValue.Items
                        ' A collection value whose Items is Nothing leaves COLUMNMAP untouched.
                        If objectValue IsNot Nothing Then
                            ' Source order is kept: three rows give a three-element array with row
                            ' one first. The whole array is replaced and never merged with an
                            ' earlier COLUMNMAP.
                            Dim COLUMNMAPList As List(Of COLUMNMAP_DATAITEM) = New List(Of COLUMNMAP_DATAITEM)()
                            For Each dfiItem As DataFormItem In CType(objectValue, IEnumerable)
                                Dim item As COLUMNMAP_DATAITEM = New COLUMNMAP_DATAITEM()
                                item.SetValues(dfiItem)
                                COLUMNMAPList.Add(item)
                            Next
                            objectValue = COLUMNMAPList.ToArray()
                            Me.COLUMNMAP = CType(objectValue, COLUMNMAP_DATAITEM())
                        End If
                    End If
                End If
            End If

            Dim DELIMITERTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("DELIMITER", DELIMITERTemp) Then
                Me.DELIMITER = DELIMITERTemp
            End If

            Dim MAPPINGTIPCAPTIONTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("MAPPINGTIPCAPTION", MAPPINGTIPCAPTIONTemp) Then
                Me.MAPPINGTIPCAPTION = MAPPINGTIPCAPTIONTemp
            End If

            Dim MAPPING_TEMPLATES_TIPTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("MAPPING_TEMPLATES_TIP", MAPPING_TEMPLATES_TIPTemp) Then
                Me.MAPPING_TEMPLATES_TIP = MAPPING_TEMPLATES_TIPTemp
            End If

            Dim DATEFORMATTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", DATEFORMATTemp) Then
                Me.DATEFORMAT = DATEFORMATTemp
            End If

            Dim FUZZYDATEFORMATTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", FUZZYDATEFORMATTemp) Then
                Me.FUZZYDATEFORMAT = FUZZYDATEFORMATTemp
            End If

            Dim MONTHDAYFORMATTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", MONTHDAYFORMATTemp) Then
                Me.MONTHDAYFORMAT = MONTHDAYFORMATTemp
            End If

            ' Option fields arrive as a Byte and are cast straight to the enum with no range
            ' check. A value of 3 becomes Commit_All_Valid_Rows_From_New_Batches, while 7 is
            ' stored as it is and later translates to String.Empty.
            Dim BATCHCOMMITOPTIONTemp As Byte = CType(Nothing, Byte)
            If dfi.TryGetValueForPropertyAssignment("BATCHCOMMITOPTION", BATCHCOMMITOPTIONTemp) Then
                Me.BATCHCOMMITOPTION = CType(BATCHCOMMITOPTIONTemp, BATCHCOMMITOPTIONVALUES)
            End If

            ' Same Byte-to-enum cast as the batch commit option; 0 gives Translation and 1 gives
            ' ID.
            Dim CODETABLEOPTIONTemp As Byte = CType(Nothing, Byte)
            If dfi.TryGetValueForPropertyAssignment("CODETABLEOPTION", CODETABLEOPTIONTemp) Then
                Me.CODETABLEOPTION = CType(CODETABLEOPTIONTemp, CODETABLEOPTIONVALUES)
            End If

            Dim ADDNEWCODETABLEENTRIESTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("ADDNEWCODETABLEENTRIES", ADDNEWCODETABLEENTRIESTemp) Then
                Me.ADDNEWCODETABLEENTRIES = ADDNEWCODETABLEENTRIESTemp
            End If

            Dim SIMPLEDATALISTOPTIONTemp As Byte = CType(Nothing, Byte)
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTOPTION", SIMPLEDATALISTOPTIONTemp) Then
                Me.SIMPLEDATALISTOPTION = CType(SIMPLEDATALISTOPTIONTemp, SIMPLEDATALISTOPTIONVALUES)
            End If

            ' The byte is cast to SEARCHLISTOPTIONVALUES, so 0 here means ID, not Translation as
            ' it does for the code table and simple data list options.
            Dim SEARCHLISTOPTIONTemp As Byte = CType(Nothing, Byte)
            If dfi.TryGetValueForPropertyAssignment("SEARCHLISTOPTION", SEARCHLISTOPTIONTemp) Then
                Me.SEARCHLISTOPTION = CType(SEARCHLISTOPTIONTemp, SEARCHLISTOPTIONVALUES)
            End If

            Dim BLANKVALUEOPTIONTemp As Byte = CType(Nothing, Byte)
            If dfi.TryGetValueForPropertyAssignment("BLANKVALUEOPTION", BLANKVALUEOPTIONTemp) Then
                Me.BLANKVALUEOPTION = CType(BLANKVALUEOPTIONTemp, BLANKVALUEOPTIONVALUES)
            End If

            Dim CHECKFORDUPLICATESTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATES", CHECKFORDUPLICATESTemp) Then
                Me.CHECKFORDUPLICATES = CHECKFORDUPLICATESTemp
            End If

            ' The threshold accepts two shapes. A string goes through DataListStringValueToInt and
            ' then CInt, so "80" becomes 80; any other non-null value is cast to Nullable(Of
            ' Integer). Nothing or DBNull leaves the threshold unchanged.
            objectValue = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("AUTOMATCHTHRESHOLD", dataFormFieldValue) Then
                If dataFormFieldValue IsNot Nothing Then
                    objectValue = dataFormFieldValue.Value
                    If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                        If TypeOf (objectValue) Is String Then
                            Me.AUTOMATCHTHRESHOLD = CInt(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(objectValue, String)))
                        Else
                            Me.AUTOMATCHTHRESHOLD = CType(objectValue, System.Nullable(Of Integer))
                        End If
                    End If
                End If
            End If

            ' Same two-shape handling as AUTOMATCHTHRESHOLD.
            objectValue = Nothing
            dataFormFieldValue = Nothing
            If dfi.TryGetValue("OVERALLMATCHTHRESHOLD", dataFormFieldValue) Then
                If dataFormFieldValue IsNot Nothing Then
                    objectValue = dataFormFieldValue.Value
                    If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                        If TypeOf (objectValue) Is String Then
                            Me.OVERALLMATCHTHRESHOLD = CInt(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(objectValue, String)))
                        Else
                            Me.OVERALLMATCHTHRESHOLD = CType(objectValue, System.Nullable(Of Integer))
                        End If
                    End If
                End If
            End If

            Dim PARAMETERSXMLTemp As String = CType(Nothing, String)
            If dfi.TryGetValueForPropertyAssignment("PARAMETERSXML", PARAMETERSXMLTemp) Then
                Me.PARAMETERSXML = PARAMETERSXMLTemp
            End If

            ' BATCHTEMPLATEID and BATCHALLOWSCOMMIT are loaded here but have no counterpart in
            ' BuildDataFormItemForSave.
            Dim BATCHTEMPLATEIDTemp As Guid = Nothing
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", BATCHTEMPLATEIDTemp) Then
                Me.BATCHTEMPLATEID = BATCHTEMPLATEIDTemp
            End If

            Dim BATCHALLOWSCOMMITTemp As Boolean = Nothing
            If dfi.TryGetValueForPropertyAssignment("BATCHALLOWSCOMMIT", BATCHALLOWSCOMMITTemp) Then
                Me.BATCHALLOWSCOMMIT = BATCHALLOWSCOMMITTemp
            End If

            Dim IMPORTFILETEMPLATEIDTemp As Guid = Nothing
            If dfi.TryGetValueForPropertyAssignment("IMPORTFILETEMPLATEID", IMPORTFILETEMPLATEIDTemp) Then
                Me.IMPORTFILETEMPLATEID = IMPORTFILETEMPLATEIDTemp
            End If


        End Sub

        ''' <summary>
        ''' Builds a new DataFormItem from the current values field by field, reusing one Object
        ''' variable. Assigning an empty Nullable to an Object yields Nothing, so unset nullable
        ''' fields reach SetValueIfNotNull as Nothing. Only some of the loaded fields are written;
        ''' the load-only ones noted on their properties are skipped.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As DataFormItem

            Dim retValue As DataFormItem = New DataFormItem
            Dim objectValue As Object = Nothing

            objectValue = Me.NAME
            retValue.SetValueIfNotNull("NAME", objectValue)

            objectValue = Me.DESCRIPTION
            retValue.SetValueIfNotNull("DESCRIPTION", objectValue)

            objectValue = Me.SITEID
            retValue.SetValueIfNotNull("SITEID", objectValue)

            objectValue = Me.FIRSTROWISHEADER
            retValue.SetValueIfNotNull("FIRSTROWISHEADER", objectValue)

            objectValue = Me.IMPORTSOURCEID
            retValue.SetValueIfNotNull("IMPORTSOURCEID", objectValue)

            objectValue = Me.SUBDIRECTORY
            retValue.SetValueIfNotNull("SUBDIRECTORY", objectValue)

            objectValue = Me.FILE
            retValue.SetValueIfNotNull("FILE", objectValue)

            objectValue = Me.WILDCARDFILENAME
            retValue.SetValueIfNotNull("WILDCARDFILENAME", objectValue)

            objectValue = Me.USEWILDCARDS
            retValue.SetValueIfNotNull("USEWILDCARDS", objectValue)

            objectValue = Me.IMPORTFILECLIENT
            retValue.SetValueIfNotNull("IMPORTFILECLIENT", objectValue)

            objectValue = Me.FILENAME
            retValue.SetValueIfNotNull("FILENAME", objectValue)

            objectValue = Me.ORIGINALFILENAME
            retValue.SetValueIfNotNull("ORIGINALFILENAME", objectValue)

            objectValue = Me.BATCHOWNERID
            retValue.SetValueIfNotNull("BATCHOWNERID", objectValue)

            ' The column map is converted item by item, in array order, through
            ' COLUMNMAP_DATAITEM.BuildDataFormItemForSave. When COLUMNMAP is Nothing, the empty
            ' Then branch leaves objectValue as Nothing, and that is what reaches
            ' SetValueIfNotNull.
            objectValue = Me.COLUMNMAP
            If objectValue Is Nothing OrElse objectValue Is DBNull.Value Then
            Else
                Dim dfiItemList As List(Of DataFormItem) = New List(Of DataFormItem)()
                For Each item As COLUMNMAP_DATAITEM In CType(objectValue, IEnumerable)
                    Dim dfiItem As DataFormItem
                    dfiItem = item.BuildDataFormItemForSave()
                    dfiItemList.Add(dfiItem)
                Next
                objectValue = dfiItemList.ToArray()
            End If
            retValue.SetValueIfNotNull("COLUMNMAP", objectValue)

            objectValue = Me.DELIMITER
            retValue.SetValueIfNotNull("DELIMITER", objectValue)

            objectValue = Me.DATEFORMAT
            retValue.SetValueIfNotNull("DATEFORMAT", objectValue)

            objectValue = Me.FUZZYDATEFORMAT
            retValue.SetValueIfNotNull("FUZZYDATEFORMAT", objectValue)

            objectValue = Me.MONTHDAYFORMAT
            retValue.SetValueIfNotNull("MONTHDAYFORMAT", objectValue)

            ' Enum fields go out as the boxed enum when set, for example
            ' Validate_New_Batches_But_Do_Not_Commit_Any_Records (1) for the default batch commit
            ' option, and as Nothing when the nullable is empty.
            objectValue = Me.BATCHCOMMITOPTION
            retValue.SetValueIfNotNull("BATCHCOMMITOPTION", objectValue)

            objectValue = Me.CODETABLEOPTION
            retValue.SetValueIfNotNull("CODETABLEOPTION", objectValue)

            objectValue = Me.ADDNEWCODETABLEENTRIES
            retValue.SetValueIfNotNull("ADDNEWCODETABLEENTRIES", objectValue)

            objectValue = Me.SIMPLEDATALISTOPTION
            retValue.SetValueIfNotNull("SIMPLEDATALISTOPTION", objectValue)

            objectValue = Me.SEARCHLISTOPTION
            retValue.SetValueIfNotNull("SEARCHLISTOPTION", objectValue)

            objectValue = Me.BLANKVALUEOPTION
            retValue.SetValueIfNotNull("BLANKVALUEOPTION", objectValue)

            objectValue = Me.CHECKFORDUPLICATES
            retValue.SetValueIfNotNull("CHECKFORDUPLICATES", objectValue)

            ' Thresholds are written as boxed integers, or as Nothing when unset, whatever shape
            ' they were loaded from.
            objectValue = Me.AUTOMATCHTHRESHOLD
            retValue.SetValueIfNotNull("AUTOMATCHTHRESHOLD", objectValue)

            objectValue = Me.OVERALLMATCHTHRESHOLD
            retValue.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", objectValue)

            objectValue = Me.PARAMETERSXML
            retValue.SetValueIfNotNull("PARAMETERSXML", objectValue)

            objectValue = Me.IMPORTFILETEMPLATEID
            retValue.SetValueIfNotNull("IMPORTFILETEMPLATEID", objectValue)


            Return retValue

        End Function

        ''' <summary>
        ''' Public route for reloading from a DataFormItem. It is the same overlay as SetValues, so
        ''' fields absent from the item keep their current values rather than being reset to
        ''' defaults.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(dataFormItem As DataFormItem)
            SetValues(dataFormItem)
        End Sub

#End Region

#Region "Nested data classes"

        ''' <summary>
        ''' One column mapping: an import file column paired with a batch template column, plus an
        ''' optional array of sub-mappings for collection fields. The outer class's SetValues and
        ''' BuildDataFormItemForSave call into it for each COLUMNMAP entry.
        ''' </summary>
        Public NotInheritable Class COLUMNMAP_DATAITEM
            Public Property IMPORTFILECOLUMN() As String

            Public Property BATCHTEMPLATECOLUMN() As String

            ''' <summary>
            ''' A public array field like the outer COLUMNMAP; Nothing means no sub-mapping value is
            ''' built on save.
            ''' </summary>
            Public COLLECTIONFIELDCOLUMNMAP() As COLLECTIONFIELDCOLUMNMAP_DATAITEM

            ''' <summary>
            ''' Same overlay rule as the outer SetValues: only the fields present in dfi are
            ''' assigned.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As DataFormItem)

                Dim objectValue As Object = Nothing
                Dim dataFormFieldValue As DataFormFieldValue = Nothing

                Dim IMPORTFILECOLUMNTemp As String = CType(Nothing, String)
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", IMPORTFILECOLUMNTemp) Then
                    Me.IMPORTFILECOLUMN = IMPORTFILECOLUMNTemp
                End If

                Dim BATCHTEMPLATECOLUMNTemp As String = CType(Nothing, String)
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", BATCHTEMPLATECOLUMNTemp) Then
                    Me.BATCHTEMPLATECOLUMN = BATCHTEMPLATECOLUMNTemp
                End If

                ' Loads the nested collection the same way as COLUMNMAP: late-bound Items, one
                ' COLLECTIONFIELDCOLUMNMAP_DATAITEM per DataFormItem in source order, and the
                ' array replaced as a whole.
                objectValue = Nothing
                dataFormFieldValue = Nothing
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dataFormFieldValue) Then
                    If dataFormFieldValue IsNot Nothing Then
                        objectValue = dataFormFieldValue.Value
                        If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                            objectValue = objectValue.Items
                            If objectValue IsNot Nothing Then
                                Dim COLLECTIONFIELDCOLUMNMAPList As List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM) = New List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)()
                                For Each dfiItem As DataFormItem In CType(objectValue, IEnumerable)
                                    Dim item As COLLECTIONFIELDCOLUMNMAP_DATAITEM = New COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                                    item.SetValues(dfiItem)
                                    COLLECTIONFIELDCOLUMNMAPList.Add(item)
                                Next
                                objectValue = COLLECTIONFIELDCOLUMNMAPList.ToArray()
                                Me.COLLECTIONFIELDCOLUMNMAP = CType(objectValue, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                            End If
                        End If
                    End If
                End If


            End Sub

            ''' <summary>
            ''' Writes the two column names and, when present, the sub-mappings as an array of
            ''' DataFormItems. It is Friend so the outer class can call it on each COLUMNMAP entry.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As DataFormItem

                Dim retValue As DataFormItem = New DataFormItem
                Dim objectValue As Object = Nothing

                objectValue = Me.IMPORTFILECOLUMN
                retValue.SetValueIfNotNull("IMPORTFILECOLUMN", objectValue)

                objectValue = Me.BATCHTEMPLATECOLUMN
                retValue.SetValueIfNotNull("BATCHTEMPLATECOLUMN", objectValue)

                ' An empty sub-mapping array still yields an empty DataFormItem array; only
                ' Nothing leaves objectValue as Nothing.
                objectValue = Me.COLLECTIONFIELDCOLUMNMAP
                If objectValue Is Nothing OrElse objectValue Is DBNull.Value Then
                Else
                    Dim dfiItemList As List(Of DataFormItem) = New List(Of DataFormItem)()
                    For Each item As COLLECTIONFIELDCOLUMNMAP_DATAITEM In CType(objectValue, IEnumerable)
                        Dim dfiItem As DataFormItem
                        dfiItem = item.BuildDataFormItemForSave()
                        dfiItemList.Add(dfiItem)
                    Next
                    objectValue = dfiItemList.ToArray()
                End If
                retValue.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", objectValue)

                Return retValue

            End Function

#Region "Nested data classes"

            ''' <summary>
            ''' Innermost mapping level, used inside COLLECTIONFIELDCOLUMNMAP. It carries the two
            ''' column names and an optional integer INDEX, and it is loaded and saved by its
            ''' parent.
            ''' </summary>
            Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
                Public Property IMPORTFILECOLUMN() As String

                Public Property BATCHTEMPLATECOLUMN() As String

                Public Property INDEX() As System.Nullable(Of Integer)

                ''' <summary>
                ''' The column names load through typed lookups, while INDEX reads the raw value so
                ''' it can accept text as well as a number.
                ''' </summary>
                Friend Sub SetValues(ByVal dfi As DataFormItem)

                    Dim objectValue As Object = Nothing
                    Dim dataFormFieldValue As DataFormFieldValue = Nothing

                    Dim IMPORTFILECOLUMNTemp As String = CType(Nothing, String)
                    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", IMPORTFILECOLUMNTemp) Then
                        Me.IMPORTFILECOLUMN = IMPORTFILECOLUMNTemp
                    End If

                    Dim BATCHTEMPLATECOLUMNTemp As String = CType(Nothing, String)
                    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", BATCHTEMPLATECOLUMNTemp) Then
                        Me.BATCHTEMPLATECOLUMN = BATCHTEMPLATECOLUMNTemp
                    End If

                    objectValue = Nothing
                    dataFormFieldValue = Nothing
                    ' A string INDEX such as "2" goes through DataListStringValueToInt and CInt to
                    ' become 2. Any other non-null value is cast to Nullable(Of Integer), and
                    ' Nothing or DBNull leaves INDEX unchanged.
                    If dfi.TryGetValue("INDEX", dataFormFieldValue) Then
                        If dataFormFieldValue IsNot Nothing Then
                            objectValue = dataFormFieldValue.Value
                            If objectValue IsNot Nothing AndAlso objectValue IsNot DBNull.Value Then
                                If TypeOf (objectValue) Is String Then
                                    Me.INDEX = CInt(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(objectValue, String)))
                                Else
                                    Me.INDEX = CType(objectValue, System.Nullable(Of Integer))
                                End If
                            End If
                        End If
                    End If


                End Sub

                ''' <summary>
                ''' Writes all three fields; an unset INDEX boxes to Nothing on the way to
                ''' SetValueIfNotNull.
                ''' </summary>
                Friend Function BuildDataFormItemForSave() As DataFormItem

                    Dim retValue As DataFormItem = New DataFormItem
                    Dim objectValue As Object = Nothing

                    objectValue = Me.IMPORTFILECOLUMN
                    retValue.SetValueIfNotNull("IMPORTFILECOLUMN", objectValue)

                    objectValue = Me.BATCHTEMPLATECOLUMN
                    retValue.SetValueIfNotNull("BATCHTEMPLATECOLUMN", objectValue)

                    objectValue = Me.INDEX
                    retValue.SetValueIfNotNull("INDEX", objectValue)

                    Return retValue

                End Function

            End Class

#End Region

        End Class

#End Region

#Region "Nested Enumerations"

        ''' <summary>
        ''' These numbers are what SetValues reads as a Byte and what the _IDVALUE views convert by.
        ''' Renumbering a member changes how loaded bytes are read and breaks the match with
        ''' ImportProcessWizardEditFormEnums.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Enum BATCHCOMMITOPTIONVALUES
            Do_Nothing = 0
            Validate_New_Batches_But_Do_Not_Commit_Any_Records = 1
            Commit_Batches_If_They_Have_No_Batch_Exceptions = 2
            Commit_All_Valid_Rows_From_New_Batches = 3
        End Enum

        ''' <summary>
        ''' 1 is the constructors' default; text for each member is defined in
        ''' BLANKVALUEOPTION_IDVALUE_TRANSLATION.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Enum BLANKVALUEOPTIONVALUES
            Blank_Value = 0
            Default_Value_From_Batch = 1
        End Enum

        ''' <summary>
        ''' Shares its names and numbers with SIMPLEDATALISTOPTIONVALUES, but is a separate type.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Enum CODETABLEOPTIONVALUES
            Translation = 0
            ID = 1
        End Enum

        ''' <summary>
        ''' Numbered the opposite way from the two Translation/ID enums: ID is 0 here.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Enum SEARCHLISTOPTIONVALUES
            ID = 0
            Quick_Find = 1
        End Enum

        ''' <summary>
        ''' Matches CODETABLEOPTIONVALUES in names and numbers; Translation (0) is the default.
        ''' </summary>
        <EditorBrowsable(EditorBrowsableState.Never)> _
        Public Enum SIMPLEDATALISTOPTIONVALUES
            Translation = 0
            ID = 1
        End Enum

#End Region
    End Class

End Namespace
