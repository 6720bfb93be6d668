' Holds the field values of an import-process edit form and converts them to and from DataFormItem
' objects. The constructors and SetValuesFromDataFormItem pass an incoming DataFormItem to
' SetValues. SetValues reads each named field and assigns a property only when that field is
' found, so properties that are not found keep their initializers or earlier values.
' ToDataFormItem calls BuildDataFormItemForSave, which writes each property back under the same
' field name. Column mappings are nested two levels deep: each COLUMNMAP row holds a
' COLLECTIONFIELDCOLUMNMAP array, and each level has its own SetValues and
' BuildDataFormItemForSave that the parent calls once per item. BATCHCOMMITOPTION is stored as a
' nullable enum and is also exposed as another enum type and as display text.
Imports System.ComponentModel

Namespace EditForms.ImportProcess
    ''' <summary>
    ''' Sealed, so this type cannot be extended. DataFormInstanceID ties each instance to the
    ''' ImportProcessEditForm3 spec.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ImportProcessEditForm3Data
        Inherits Blackbaud.AppFx.WebAPI.EditFormData

        #Region "Enums"
        ''' <summary>
'''This identifies a particular option in the Batch Commit Option.
'''The BatchCommitOption identifies options related to a commitment. The commitment is an importing field in the Action area on the Process Import page.
''' </summary>
<EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)> _
Public Enum BATCHCOMMITOPTIONVALUES
    ''' <summary>
    '''No action is taken.
    ''' </summary>
    Do_Nothing = 0
    ''' <summary>
    '''Validate but do not commit any rows from imported files.
    ''' </summary>
    Validate_New_Batches_But_Do_Not_Commit_Any_Records = 1
    ''' <summary>
    '''Commit batches if they have no batch exceptions.
    ''' </summary>
    Commit_Batches_If_They_Have_No_Batch_Exceptions = 2
    ''' <summary>
    '''All valid rows from imported files are committed to the database.
    ''' </summary>
    Commit_All_Valid_Rows_From_New_Batches = 3
End Enum
'End Enum Declaration
#End Region ' Enums

#Region "Inner a Data Item class for COLUMNMAP"
''' <summary>
''' One column-mapping row. It has its own IMPORTFILECOLUMN and BATCHTEMPLATECOLUMN pair plus an
''' array of COLLECTIONFIELDCOLUMNMAP rows. It is read and written by the outer class's SetValues
''' and BuildDataFormItemForSave, one row at a time.
''' </summary>
Public NotInheritable Class COLUMNMAP_DATAITEM
'Class Declaration Block
#Region "Inner Data Item class for COLLECTIONFIELDCOLUMNMAP"
''' <summary>
''' Innermost mapping row: an import-file column, a batch-template column and an optional INDEX. It
''' has no child collections, so its SetValues and BuildDataFormItemForSave end the recursion.
''' </summary>
Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
'Class Declaration Block
''' <summary>
'''Field IMPORTFILECOLUMN
''' </summary>
Private _IMPORTFILECOLUMN As String
Public Property IMPORTFILECOLUMN() As String
    Get
        Return Me._IMPORTFILECOLUMN
    End Get
    Set(value As String)
        Me._IMPORTFILECOLUMN = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field BATCHTEMPLATECOLUMN
''' </summary>
Private _BATCHTEMPLATECOLUMN As String
Public Property BATCHTEMPLATECOLUMN() As String
    Get
        Return Me._BATCHTEMPLATECOLUMN
    End Get
    Set(value As String)
        Me._BATCHTEMPLATECOLUMN = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field INDEX
''' </summary>
Private _INDEX As System.Nullable(Of Integer)
''' <summary>
''' Stays Nothing when the INDEX field is missing or holds DBNull, so callers must handle HasValue
''' being False.
''' </summary>
Public Property INDEX() As System.Nullable(Of Integer)
    Get
        Return Me._INDEX
    End Get
    Set(value As System.Nullable(Of Integer))
        Me._INDEX = value
    End Set
End Property
'End Property Declaration

'End Property Declaration
Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
    Dim fv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
    Dim obj As Object = Nothing
    Dim val As String

    ' The val variable is reset before each lookup, so a value read for one field can never be
    ' assigned to the next field when that lookup fails.
    val = Nothing
    ' The property is assigned only when TryGetValueForPropertyAssignment returns True, so an
    ' absent field leaves the property as it was.
    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", val) Then Me.IMPORTFILECOLUMN = val
    val = Nothing
    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", val) Then Me.BATCHTEMPLATECOLUMN = val

    obj = Nothing
    fv = Nothing
    ' INDEX is read from the raw field value because it can arrive either as text or as a boxed
    ' integer, and each form takes a different conversion path below.
    If dfi.TryGetValue("INDEX", fv) Then
        If fv IsNot Nothing Then
            obj = fv.Value
            If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                ' A String such as "5" goes through DataListStringValueToInt. Any other non-null
                ' value is unboxed straight into Nullable(Of Integer).
                If TypeOf obj Is String Then

                    Me.INDEX = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(obj, String))
                Else
                    Me.INDEX = DirectCast(obj, Global.System.Nullable(Of Integer))
                End If
            End If
        End If
    End If

    'Editform Array Inner Items
End Sub
'End Sub Declaration

Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
    Dim save_dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
    Dim obj As Object = Nothing

    ' A fresh DataFormItem is built on every call, so separate saves never share or add to the
    ' same item.
    save_dfi = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

    obj = Me.IMPORTFILECOLUMN
    save_dfi.SetValueIfNotNull("IMPORTFILECOLUMN", obj)
    obj = Me.BATCHTEMPLATECOLUMN
    save_dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", obj)
    ' Boxing a Nullable(Of Integer) with no value gives Nothing, so an unset INDEX reaches
    ' SetValueIfNotNull as Nothing and not as an empty Nullable.
    obj = Me.INDEX
    save_dfi.SetValueIfNotNull("INDEX", obj)

    Return save_dfi

End Function
'End Function Declaration
End Class 'End Class Declaration
'End Inner Data Item class

#End Region '  Inner Data Item class for COLLECTIONFIELDCOLUMNMAP

''' <summary>
'''Field IMPORTFILECOLUMN
''' </summary>
Private _IMPORTFILECOLUMN As String
Public Property IMPORTFILECOLUMN() As String
    Get
        Return Me._IMPORTFILECOLUMN
    End Get
    Set(value As String)
        Me._IMPORTFILECOLUMN = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field BATCHTEMPLATECOLUMN
''' </summary>
Private _BATCHTEMPLATECOLUMN As String
Public Property BATCHTEMPLATECOLUMN() As String
    Get
        Return Me._BATCHTEMPLATECOLUMN
    End Get
    Set(value As String)
        Me._BATCHTEMPLATECOLUMN = value
    End Set
End Property
'End Property Declaration

'Item Field: COLLECTIONFIELDCOLUMNMAP
Public COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM()

''' <summary>
''' Fills one column-mapping row: first its two plain strings, then its nested
''' COLLECTIONFIELDCOLUMNMAP array.
''' </summary>
Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
    Dim fv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
    Dim obj As Object = Nothing
    Dim val As String

    val = Nothing
    If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", val) Then Me.IMPORTFILECOLUMN = val
    val = Nothing
    If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", val) Then Me.BATCHTEMPLATECOLUMN = val

    obj = Nothing
    fv = Nothing
    ' The nested collection is read from the raw field value. A missing field, a Nothing value or
    ' DBNull leaves COLLECTIONFIELDCOLUMNMAP unchanged.
    If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", fv) Then
        If fv IsNot Nothing Then
            obj = fv.Value
            If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                ' Items is looked up by late binding on the field's value object. A Nothing result
                ' skips the rebuild.
                obj = obj.Items
                If obj IsNot Nothing Then
                    ' Each child DataFormItem becomes a new COLLECTIONFIELDCOLUMNMAP_DATAITEM
                    ' filled by that item's own SetValues, and the children keep their order. For
                    ' example, three child items give an array of length 3, with element 0 built
                    ' from the first child.
                    Dim LCVAR_COLLECTIONFIELDCOLUMNMAP as new List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
                    For Each milcv_dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In DirectCast(obj, System.Collections.IEnumerable)
                        Dim milcv_item As New COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                        milcv_item.SetValues(milcv_dfi)
                        LCVAR_COLLECTIONFIELDCOLUMNMAP.Add(milcv_item)
                    Next
                    ' The new array replaces the whole COLLECTIONFIELDCOLUMNMAP field rather than
                    ' merging with an earlier one.
                    obj = LCVAR_COLLECTIONFIELDCOLUMNMAP.ToArray()
                    Me.COLLECTIONFIELDCOLUMNMAP = DirectCast(obj, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                End If
            End If
        End If
    End If

    'Editform Array Inner Items
End Sub
'End Sub Declaration

Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
    Dim save_dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
    Dim obj As Object = Nothing

    save_dfi = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

    obj = Me.IMPORTFILECOLUMN
    save_dfi.SetValueIfNotNull("IMPORTFILECOLUMN", obj)
    obj = Me.BATCHTEMPLATECOLUMN
    save_dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", obj)
    ' When COLLECTIONFIELDCOLUMNMAP is Nothing, obj stays Nothing and is passed on as such. When
    ' it is an empty array, an empty DataFormItem array is passed instead.
    obj = Me.COLLECTIONFIELDCOLUMNMAP
    If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
        Dim LCVAR_COLLECTIONFIELDCOLUMNMAP as new List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        ' Each inner row saves itself into its own DataFormItem. The resulting array mirrors the
        ' shape that SetValues reads through Items.
        For Each milcv_item As COLLECTIONFIELDCOLUMNMAP_DATAITEM In DirectCast(obj, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
            LCVAR_COLLECTIONFIELDCOLUMNMAP.Add(milcv_item.BuildDataFormItemForSave())
        Next
        obj = LCVAR_COLLECTIONFIELDCOLUMNMAP.ToArray()
    End If
    save_dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", obj)

    'Item array field = COLLECTIONFIELDCOLUMNMAP

    Return save_dfi

End Function
'End Function Declaration
End Class 'End Class Declaration
'End Inner Data Item class

#End Region ' Inner a Data Item class for COLUMNMAP

#Region "EditFormData Properties"
''' <summary>
'''Field NAME
''' </summary>
Private _NAME As String
Public Property NAME() As String
    Get
        Return Me._NAME
    End Get
    Set(value As String)
        Me._NAME = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field DESCRIPTION
''' </summary>
Private _DESCRIPTION As String
Public Property DESCRIPTION() As String
    Get
        Return Me._DESCRIPTION
    End Get
    Set(value As String)
        Me._DESCRIPTION = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field IMPORTFILECLIENT
''' </summary>
Private _IMPORTFILECLIENT As String
Public Property IMPORTFILECLIENT() As String
    Get
        Return Me._IMPORTFILECLIENT
    End Get
    Set(value As String)
        Me._IMPORTFILECLIENT = value
    End Set
End Property
'End Property Declaration
''' <summary>
'''Field FILENAME
''' </summary>
Private _FILENAME As String
Public Property FILENAME() As String
    Get
        Return Me._FILENAME
    End Get
    Set(value As String)
        Me._FILENAME = value
    End Set
End Property
'End Property Declaration
''' <summary>
'''Field IMPORTFILESERVER
''' </summary>
Private _IMPORTFILESERVER As String
Public Property IMPORTFILESERVER() As String
    Get
        Return Me._IMPORTFILESERVER
    End Get
    Set(value As String)
        Me._IMPORTFILESERVER = value
    End Set
End Property
'End Property Declaration
''' <summary>
'''Field ORIGINALFILENAME
''' </summary>
Private _ORIGINALFILENAME As String
Public Property ORIGINALFILENAME() As String
    Get
        Return Me._ORIGINALFILENAME
    End Get
    Set(value As String)
        Me._ORIGINALFILENAME = value
    End Set
End Property
'End Property Declaration
''' <summary>
'''Field BATCHTEMPLATEID
''' </summary>
Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)
Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
    Get
        Return Me._BATCHTEMPLATEID
    End Get
    Set(value As System.Nullable(Of System.Guid))
        Me._BATCHTEMPLATEID = value
    End Set
End Property
'End Property Declaration


'Item Field: COLUMNMAP
Public COLUMNMAP As COLUMNMAP_DATAITEM()
''' <summary>
'''Field DATEFORMAT
''' </summary>
Private _DATEFORMAT As String
Public Property DATEFORMAT() As String
    Get
        Return Me._DATEFORMAT
    End Get
    Set(value As String)
        Me._DATEFORMAT = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field FUZZYDATEFORMAT
''' </summary>
Private _FUZZYDATEFORMAT As String
Public Property FUZZYDATEFORMAT() As String
    Get
        Return Me._FUZZYDATEFORMAT
    End Get
    Set(value As String)
        Me._FUZZYDATEFORMAT = value
    End Set
End Property
'End Property Declaration

''' <summary>
'''Field MONTHDAYFORMAT
''' </summary>
Private _MONTHDAYFORMAT As String
Public Property MONTHDAYFORMAT() As String
    Get
        Return Me._MONTHDAYFORMAT
    End Get
    Set(value As String)
        Me._MONTHDAYFORMAT = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field BATCHCOMMITOPTION
''' </summary>
Private _BATCHCOMMITOPTION As System.Nullable(Of BATCHCOMMITOPTIONVALUES) =  BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
''' <summary>
''' Hidden from designers and editor lists; BATCHCOMMITOPTION_IDVALUE and
''' BATCHCOMMITOPTION_IDVALUE_TRANSLATION below work on this same stored value. It starts at
''' Validate_New_Batches_But_Do_Not_Commit_Any_Records (value 1), so a form loaded without this
''' field saves 1.
''' </summary>
<Browsable(False)> _
<EditorBrowsable(EditorBrowsableState.Never)> _
Public Property BATCHCOMMITOPTION() As System.Nullable(Of BATCHCOMMITOPTIONVALUES)
    Get
        Return Me._BATCHCOMMITOPTION
    End Get
    Set(value As System.Nullable(Of BATCHCOMMITOPTIONVALUES))
        Me._BATCHCOMMITOPTION = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field CODETABLEUSEID
''' </summary>
Private _CODETABLEUSEID As System.Nullable(Of Boolean)
Public Property CODETABLEUSEID() As System.Nullable(Of Boolean)
    Get
        Return Me._CODETABLEUSEID
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._CODETABLEUSEID = value
    End Set
End Property
'End Property Declaration
''' <summary>
'''Field SIMPLEDATALISTUSEID
''' </summary>
Private _SIMPLEDATALISTUSEID As System.Nullable(Of Boolean)
Public Property SIMPLEDATALISTUSEID() As System.Nullable(Of Boolean)
    Get
        Return Me._SIMPLEDATALISTUSEID
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._SIMPLEDATALISTUSEID = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field USEDEFAULTVALUEWHENBLANK
''' </summary>
Private _USEDEFAULTVALUEWHENBLANK As System.Nullable(Of Boolean)
Public Property USEDEFAULTVALUEWHENBLANK() As System.Nullable(Of Boolean)
    Get
        Return Me._USEDEFAULTVALUEWHENBLANK
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._USEDEFAULTVALUEWHENBLANK = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field BATCHOWNERID
''' </summary>
Private _BATCHOWNERID As System.Nullable(Of System.Guid)
''' <summary>
''' Nullable Guid. It stays Nothing unless SetValues finds a BATCHOWNERID field or a caller assigns
''' one.
''' </summary>
Public Property BATCHOWNERID() As System.Nullable(Of System.Guid)
    Get
        Return Me._BATCHOWNERID
    End Get
    Set(value As System.Nullable(Of System.Guid))
        Me._BATCHOWNERID = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field SEARCHLISTUSEQUICKFIND
''' </summary>
Private _SEARCHLISTUSEQUICKFIND As System.Nullable(Of Boolean) = FALSE
''' <summary>
''' The field initializer sets this to False. Because SetValues leaves it alone when the field is
''' missing, a form loaded without it still saves False instead of leaving the field out.
''' </summary>
Public Property SEARCHLISTUSEQUICKFIND() As System.Nullable(Of Boolean)
    Get
        Return Me._SEARCHLISTUSEQUICKFIND
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._SEARCHLISTUSEQUICKFIND = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field ADDNEWCODETABLEENTRIES
''' </summary>
Private _ADDNEWCODETABLEENTRIES As System.Nullable(Of Boolean) = FALSE
''' <summary>
''' The initializer sets this to False, and the value is kept and saved when the loaded form has no
''' such field.
''' </summary>
Public Property ADDNEWCODETABLEENTRIES() As System.Nullable(Of Boolean)
    Get
        Return Me._ADDNEWCODETABLEENTRIES
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._ADDNEWCODETABLEENTRIES = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field TREATFIRSTROWASHEADER
''' </summary>
Private _TREATFIRSTROWASHEADER As System.Nullable(Of Boolean) = TRUE
''' <summary>
''' The initializer sets this to True, so the first row is treated as a header unless the loaded
''' form or a caller sets False.
''' </summary>
Public Property TREATFIRSTROWASHEADER() As System.Nullable(Of Boolean)
    Get
        Return Me._TREATFIRSTROWASHEADER
    End Get
    Set(value As System.Nullable(Of Boolean))
        Me._TREATFIRSTROWASHEADER = value
    End Set
End Property
'End Property Declaration


''' <summary>
'''Field SITEID
''' </summary>
Private _SITEID As System.Nullable(Of System.Guid)
Public Property SITEID() As System.Nullable(Of System.Guid)
    Get
        Return Me._SITEID
    End Get
    Set(value As System.Nullable(Of System.Guid))
        Me._SITEID = value
    End Set
End Property
'End Property Declaration

#End Region 'EditFormData Properties

    #Region "Enum translation Properties"
      ''' <summary>
      ''' Reads and writes BATCHCOMMITOPTION directly, converting between BATCHCOMMITOPTIONVALUES
      ''' and ImportProcessEditForm3Enums.BATCHCOMMITOPTION. The two views therefore share one
      ''' stored value.
      ''' </summary>
      Public Property BATCHCOMMITOPTION_IDVALUE As ImportProcessEditForm3Enums.BATCHCOMMITOPTION
        Get
            Return BATCHCOMMITOPTION
        End Get
        Set(ByVal Value As ImportProcessEditForm3Enums.BATCHCOMMITOPTION)
            BATCHCOMMITOPTION = Value
        End Set
      End Property
    ''' <summary>
    ''' The getter turns the numeric option into display text; for example, a stored 2 gives "Commit
    ''' batches if they have no batch exceptions". A number outside 0 to 3 gives String.Empty.
    ''' </summary>
    Public Property BATCHCOMMITOPTION_IDVALUE_TRANSLATION As String
        Get
            Select Case CInt(BATCHCOMMITOPTION)
                Case 0
                    Return "Do nothing"
                Case 1
                    Return "Validate new batches but do not commit any records"
                Case 2
                    Return "Commit batches if they have no batch exceptions"
                Case 3
                    Return "Commit all valid rows from new batches"

                Case Else
                    Return String.Empty
            End Select
        End Get
        Set(ByVal Value As String)

            ' The exact display text is matched first. If that fails, the text is upper-cased and
            ' matched again, so "do nothing" misses the first Select but matches "DO NOTHING" and
            ' sets Do_Nothing.
            Select Case Value
                Case "Do nothing"
                    BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Do_Nothing
                Case "Validate new batches but do not commit any records"
                    BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                Case "Commit batches if they have no batch exceptions"
                    BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                Case "Commit all valid rows from new batches"
                    BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                Case Else
                    Select Case UCase(Value)
                        Case "DO NOTHING"
                            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Case "VALIDATE NEW BATCHES BUT DO NOT COMMIT ANY RECORDS"
                            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Case "COMMIT BATCHES IF THEY HAVE NO BATCH EXCEPTIONS"
                            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Case "COMMIT ALL VALID ROWS FROM NEW BATCHES"
                            BATCHCOMMITOPTION = BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Case Else
                            ' Text that matches none of the four options throws
                            ' ArgumentOutOfRangeException, and BATCHCOMMITOPTION keeps its earlier
                            ' value.
                            Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BATCHCOMMITOPTION_IDVALUE_TRANSLATION: {0}", value))
                    End Select
            End Select
        End Set
    End Property

    #End Region

#Region "DataForm Constructors"
    ''' <summary>
    ''' Passes a Nothing record ID to the base class. Every property keeps its field initializer
    ''' until it is set.
    ''' </summary>
    Public Sub New()
        MyBase.New(CType(Nothing, String))
    End Sub
'End Sub 
Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
       ' The record ID comes from the load request. Field values are applied only when the reply
       ' and its DataFormItem are both present; otherwise the initial values remain.
       MyBase.New(request.RecordID)
       If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
          SetValues(reply.DataFormItem)
       End If
    End Sub
'End Sub Declaration
    Public Sub New(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        ' A Nothing item skips loading and leaves every property at its initial value.
        If dfi IsNot Nothing Then
            SetValues(dfi)
        End If
    End Sub
'End Sub Declaration
    Public Sub New(ByVal dataFormItemXml As String)
        ' Loads from item XML through SetValuesFromDataFormItem rather than calling SetValues
        ' directly.
        Me.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub
'End Sub Declaration
#End Region ' DataForm Constructors

#Region "Property InstanceID"
    Public Overrides ReadOnly Property DataFormInstanceID() As Guid
        Get
            ' Returns the spec ID of ImportProcessEditForm3, which identifies the form these
            ' values belong to.
            Return ImportProcessEditForm3.SpecId
        End Get
    End Property
'End Property Declaration
#End Region

#Region "ToDataFormItem()"
    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
         ' Goes through the private BuildDataFormItemForSave, which produces a new DataFormItem on
         ' each call.
         Return Me.BuildDataFormItemForSave()
    End Function
'End Function Declaration
#End Region

#Region "SetValues()"
    ''' <summary>
    ''' Reads every top-level field and fills the nested COLUMNMAP rows in a single pass. Each field
    ''' is applied only when it is found, so this can be called on an already filled instance and
    ''' overwrite only the fields that are present.
    ''' </summary>
    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        Dim fv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
        Dim obj As Object = Nothing

        fv = Nothing
        Dim str_val As String = Nothing
        ' -- Field Name = NAME, Type = STRING
            str_val = Nothing
            ' A missing NAME field leaves the existing NAME unchanged. The same rule holds for
            ' each string field read this way below.
            If dfi.TryGetValueForPropertyAssignment("NAME", str_val) Then
                Me.NAME = str_val
            End If
        ' -- Field Name = DESCRIPTION, Type = STRING
            str_val = Nothing
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", str_val) Then
                Me.DESCRIPTION = str_val
            End If

        ' -- Field Name = IMPORTFILECLIENT, Type = STRING
            obj = Nothing
            fv = Nothing
            ' IMPORTFILECLIENT and IMPORTFILESERVER are read from the raw field value. A null or
            ' DBNull value leaves the property unchanged, and any other value goes through
            ' CType.
            If dfi.TryGetValue("IMPORTFILECLIENT", fv) Then
                If fv IsNot Nothing Then
                    obj = fv.Value
                    If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                        Me.IMPORTFILECLIENT = CType(obj, String)
                    End If
                End If
            End If
            str_val = Nothing
            ' FILENAME is read through property assignment, unlike IMPORTFILECLIENT just above,
            ' which is read from the raw field value.
            If dfi.TryGetValueForPropertyAssignment("FILENAME", str_val) Then
                Me.FILENAME = str_val
            End If

        ' -- Field Name = IMPORTFILESERVER, Type = STRING
              obj = Nothing
              fv = Nothing
              If dfi.TryGetValue("IMPORTFILESERVER", fv) Then
                  If fv IsNot Nothing Then
                      obj = fv.Value
                      If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                          Me.IMPORTFILESERVER = CType(obj, String)
                      End If
                  End If
              End If
            str_val = Nothing
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", str_val) Then
                Me.ORIGINALFILENAME = str_val
            End If
        ' The Guid is read into a non-nullable local that starts as Guid.Empty and is copied into
        ' the nullable property only on success. An absent field therefore leaves BATCHTEMPLATEID
        ' as Nothing, not Guid.Empty.
        Dim guid_val As Guid = Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guid_val) Then
            Me.BATCHTEMPLATEID = guid_val
        End If

        '  Editform Collection Item COLUMNMAP
        obj = Nothing
        fv = Nothing
        ' COLUMNMAP is rebuilt as a whole array. Each row's SetValues also fills that row's
        ' COLLECTIONFIELDCOLUMNMAP, so this one step loads both nested levels.
        If dfi.TryGetValue("COLUMNMAP", fv) Then
            If fv IsNot Nothing Then
                obj = fv.Value
                If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                    ' Items is reached by late binding. A Nothing result leaves COLUMNMAP as it
                    ' was.
                    obj = obj.Items
                    If obj IsNot Nothing Then
                        Dim list As New List(Of COLUMNMAP_DATAITEM)
                        For Each itmdfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In DirectCast(obj, System.Collections.IEnumerable)
                            Dim itm As New COLUMNMAP_DATAITEM()
                            itm.SetValues(itmdfi)
                            list.Add(itm)
                        Next
                        obj = list.ToArray()
                        Me.COLUMNMAP = DirectCast(obj, COLUMNMAP_DATAITEM())
                    End If
                End If
            End If
        End If

        str_val = Nothing
        If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", str_val) Then
            Me.DATEFORMAT = str_val
        End If

        str_val = Nothing
        If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", str_val) Then
            Me.FUZZYDATEFORMAT = str_val
        End If

        str_val = Nothing
        If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", str_val) Then
            Me.MONTHDAYFORMAT = str_val
        End If

        ' The option is read as a Byte and then cast to the enum; for example, a stored 3 becomes
        ' Commit_All_Valid_Rows_From_New_Batches. When the field is absent, the initial option 1
        ' is kept.
        Dim int_val As Byte = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHCOMMITOPTION", int_val) Then
            Me.BATCHCOMMITOPTION = CType(int_val, BATCHCOMMITOPTIONVALUES)
        End If

        ' Each Boolean field uses its own local variable and is assigned only on success. Fields
        ' that are not found keep their initializers, such as True for TREATFIRSTROWASHEADER.
        Dim bool_val As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", bool_val) Then
            Me.CODETABLEUSEID = bool_val
        End If

        Dim bool_val7 As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", bool_val7) Then
            Me.SIMPLEDATALISTUSEID = bool_val7
        End If

        Dim bool_val8 As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", bool_val8) Then
            Me.USEDEFAULTVALUEWHENBLANK = bool_val8
        End If

        ' Same Guid pattern as BATCHTEMPLATEID: an absent BATCHOWNERID stays Nothing.
        Dim guid_val9 As Guid = Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("BATCHOWNERID", guid_val9) Then
            Me.BATCHOWNERID = guid_val9
        End If

        Dim bool_val11 As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("SEARCHLISTUSEQUICKFIND", bool_val11) Then
            Me.SEARCHLISTUSEQUICKFIND = bool_val11
        End If

        Dim bool_val12 As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("ADDNEWCODETABLEENTRIES", bool_val12) Then
            Me.ADDNEWCODETABLEENTRIES = bool_val12
        End If

        Dim bool_val13 As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("TREATFIRSTROWASHEADER", bool_val13) Then
            Me.TREATFIRSTROWASHEADER = bool_val13
        End If

        Dim guid_val14 As Guid = Guid.Empty
        ' SITEID follows the same rule and stays Nothing when absent.
        If dfi.TryGetValueForPropertyAssignment("SITEID", guid_val14) Then
            Me.SITEID = guid_val14
        End If
    End Sub
'End Sub Declaration
#End Region ' SetValues()

#Region "BuildDataFormItemForSave()"
    ''' <summary>
    ''' Writes the top-level fields in the same order that SetValues reads them, with COLUMNMAP
    ''' saved as nested DataFormItem arrays. It is reached through ToDataFormItem.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim save_dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim obj As Object = Nothing

        save_dfi = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()

        obj = Me.NAME
        save_dfi.SetValueIfNotNull("NAME", obj)
        obj = Me.DESCRIPTION
        save_dfi.SetValueIfNotNull("DESCRIPTION", obj)


        obj = Me.IMPORTFILECLIENT
        save_dfi.SetValueIfNotNull("IMPORTFILECLIENT", obj)
        obj = Me.FILENAME
        save_dfi.SetValueIfNotNull("FILENAME", obj)


        obj = Me.IMPORTFILESERVER
        save_dfi.SetValueIfNotNull("IMPORTFILESERVER", obj)
        obj = Me.ORIGINALFILENAME
        save_dfi.SetValueIfNotNull("ORIGINALFILENAME", obj)
        ' A BATCHTEMPLATEID with no value boxes to Nothing before SetValueIfNotNull. The nullable
        ' Guid and Boolean fields below behave the same way.
        obj = Me.BATCHTEMPLATEID
        save_dfi.SetValueIfNotNull("BATCHTEMPLATEID", obj)


        ' Editform Array Field = COLUMNMAP
        obj = Me.COLUMNMAP
        ' Each COLUMNMAP row saves itself, including its inner COLLECTIONFIELDCOLUMNMAP array.
        ' When COLUMNMAP is Nothing, Nothing is passed through instead.
        If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
            Dim list As New List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            For Each itm As COLUMNMAP_DATAITEM In DirectCast(obj, COLUMNMAP_DATAITEM())
                list.Add(itm.BuildDataFormItemForSave())
            Next
            obj = list.ToArray()
        End If
        save_dfi.SetValueIfNotNull("COLUMNMAP", obj)

        obj = Me.DATEFORMAT
        save_dfi.SetValueIfNotNull("DATEFORMAT", obj)
        obj = Me.FUZZYDATEFORMAT
        save_dfi.SetValueIfNotNull("FUZZYDATEFORMAT", obj)
        obj = Me.MONTHDAYFORMAT
        save_dfi.SetValueIfNotNull("MONTHDAYFORMAT", obj)

        ' The enum is boxed before being handed to SetValueIfNotNull. An unset option reaches it
        ' as Nothing, and a set option reaches it as its BATCHCOMMITOPTIONVALUES member.
        obj = Me.BATCHCOMMITOPTION
        save_dfi.SetValueIfNotNull("BATCHCOMMITOPTION", obj)

        obj = Me.CODETABLEUSEID
        save_dfi.SetValueIfNotNull("CODETABLEUSEID", obj)

        obj = Me.SIMPLEDATALISTUSEID
        save_dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", obj)

        obj = Me.USEDEFAULTVALUEWHENBLANK
        save_dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", obj)

        obj = Me.BATCHOWNERID
        save_dfi.SetValueIfNotNull("BATCHOWNERID", obj)

        obj = Me.SEARCHLISTUSEQUICKFIND
        save_dfi.SetValueIfNotNull("SEARCHLISTUSEQUICKFIND", obj)

        obj = Me.ADDNEWCODETABLEENTRIES
        save_dfi.SetValueIfNotNull("ADDNEWCODETABLEENTRIES", obj)

        obj = Me.TREATFIRSTROWASHEADER
        save_dfi.SetValueIfNotNull("TREATFIRSTROWASHEADER", obj)

        obj = Me.SITEID
        save_dfi.SetValueIfNotNull("SITEID", obj)

        Return save_dfi
   End Function
'End Function Declaration
#End Region ' BuildDataFormItemForSave

    ''' <summary>
    ''' Sends the item to SetValues, so this override and the DataFormItem constructor load values
    ''' the same way.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        Me.SetValues(dataFormItem)
    End Sub
'End Sub Declaration
End Class 'End Class Declaration
'End Class Declaration
End Namespace
