' Holds the field values of an import-process add form and converts them to and from the
' platform's DataFormItem. Values come in through the constructors or SetValuesFromDataFormItem,
' and these reach SetValues except the string constructor, which goes to the inherited string
' overload. They go out through ToDataFormItem, which calls BuildDataFormItemForSave. The column
' map has two levels: each COLUMNMAP_DATAITEM row pairs an import-file column with a
' batch-template column and may hold its own COLLECTIONFIELDCOLUMNMAP_DATAITEM rows, and each
' level has a SetValues and BuildDataFormItemForSave pair that its parent calls once per row. The
' batch commit option is stored once as a nullable enum and also exposed as an enum ID and as
' display text.
Option Strict Off
Option Explicit On

#Region "Imports statements"

Imports System
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx


#End Region


Namespace AddForms.ImportProcess

#Region "FormData class - defines properites and methods for data in each field and tab"

''' <summary>
''' Every property maps to a form field whose ID is the same string literal used in SetValues and
''' BuildDataFormItemForSave, so renaming a property means changing both literals to keep the round
''' trip working.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class ImportProcessAddFormData
    Inherits AddFormData

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When the reply or its DataFormItem is Nothing, no values are loaded and every property keeps
    ''' its initializer, for example TREATFIRSTROWASHEADER stays True.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
        MyBase.New()
        If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
            SetValues(reply.DataFormItem)
        End If
    End Sub

    ''' <summary>
    ''' A Nothing item is accepted here because SetValues returns at once for it.
    ''' </summary>
    Public Sub New(ByVal dfi As DataFormItem)
        MyBase.New()
        SetValues(dfi)
    End Sub

    ''' <summary>
    ''' Passes the XML to the inherited string overload of SetValuesFromDataFormItem, not to the
    ''' DataFormItem override further down.
    ''' </summary>
    Public Sub New(ByVal dataFormItemXml As String)
        MyBase.New()
        SetValuesFromDataFormItem(dataFormItemXml)
    End Sub

#End Region

#Region "Property Declarations"

    '''<summary>
    '''Name of the import process
    '''</summary>
    Public Property [NAME] As String

    '''<summary>
    '''Description of the import
    '''</summary>
    Public Property [DESCRIPTION] As String

    Public Property [IMPORTFILECLIENT] As String

    Public Property [FILENAME] As String

    Public Property [IMPORTFILESERVER] As String

    Public Property [ORIGINALFILENAME] As String

    ''' <summary>
    ''' Nullable, so an unset template ID stays Nothing and is left out of the saved item.
    ''' </summary>
    Public Property [BATCHTEMPLATEID] As Nullable(Of Guid)

    ''' <summary>
    ''' One mapping row. Its own SetValues and BuildDataFormItemForSave are Friend, so only the
    ''' enclosing form data class drives them.
    ''' </summary>
    Public NotInheritable Class COLUMNMAP_DATAITEM

        Public Property [IMPORTFILECOLUMN] As String

        Public Property [BATCHTEMPLATECOLUMN] As String

        ''' <summary>
        ''' A public array field rather than a property; Nothing means no nested rows were loaded or
        ''' set.
        ''' </summary>
        Public [COLLECTIONFIELDCOLUMNMAP] As COLLECTIONFIELDCOLUMNMAP_DATAITEM()

        ''' <summary>
        ''' Each property is assigned only when the lookup succeeds, so a field missing from the
        ''' item leaves the current value as it is.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)
            Dim obj As Object = Nothing, dffv As DataFormFieldValue = Nothing, strval As String = Nothing
            strval = Nothing

            If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strval) Then Me.IMPORTFILECOLUMN = strval
            strval = Nothing
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strval) Then Me.BATCHTEMPLATECOLUMN = strval
            obj = Nothing : dffv = Nothing
            ' The nested array is replaced as a whole only when the field exists, holds a
            ' non-null, non-DBNull value, and that value has non-null Items. In every other case
            ' the existing array is kept.
            If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dffv) Then
                If dffv IsNot Nothing Then
                    obj = dffv.Value
                    If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                        ' Items is reached late-bound on an Object, which compiles only because
                        ' Option Strict is Off at the top of the file.
                        obj = obj.Items
                        If obj IsNot Nothing Then
                            Dim items As New System.Collections.Generic.List(Of COLLECTIONFIELDCOLUMNMAP_DATAITEM)
                            ' Each child DataFormItem becomes a new data item filled by its own
                            ' SetValues, so the order of rows in the source is kept in the array.
                            For Each item As DataFormItem In CType(obj, Object)
                                Dim dataItem As New COLLECTIONFIELDCOLUMNMAP_DATAITEM() : dataItem.SetValues(item) : items.Add(dataItem)
                            Next
                            obj = items.ToArray() : Me.COLLECTIONFIELDCOLUMNMAP = CType(obj, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                        End If

                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Writes the row's fields back under the same field IDs SetValues reads, and turns the
        ''' nested rows into a DataFormItem array.
        ''' </summary>
        Friend Function BuildDataFormItemForSave() As DataFormItem
            Dim result As New DataFormItem() : Dim value As Object = Nothing
            value = Nothing : value = Me.IMPORTFILECOLUMN : result.SetValueIfNotNull("IMPORTFILECOLUMN", value)
            value = Nothing : value = Me.BATCHTEMPLATECOLUMN : result.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)
            ' A Nothing array stays Nothing and is then passed to SetValueIfNotNull. A zero-length
            ' array becomes a zero-length DataFormItem array, which is not Nothing.
            value = Nothing : value = Me.COLLECTIONFIELDCOLUMNMAP
            If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                Dim items As New System.Collections.Generic.List(Of DataFormItem)
                For Each dataItem As COLLECTIONFIELDCOLUMNMAP_DATAITEM In CType(value, COLLECTIONFIELDCOLUMNMAP_DATAITEM())
                    Dim item As DataFormItem = Nothing : item = dataItem.BuildDataFormItemForSave() : items.Add(item)
                Next
                value = items.ToArray()
            End If
            result.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", value)
            Return result
        End Function

        ''' <summary>
        ''' The innermost mapping row, with the same two column fields plus an optional INDEX.
        ''' </summary>
        Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM

            Public Property [IMPORTFILECOLUMN] As String

            Public Property [BATCHTEMPLATECOLUMN] As String

            ''' <summary>
            ''' Nullable, so a missing index stays Nothing and is not written on save.
            ''' </summary>
            Public Property [INDEX] As Nullable(Of Integer)

            Friend Sub SetValues(ByVal dfi As DataFormItem)
                Dim obj As Object = Nothing, dffv As DataFormFieldValue = Nothing, strval As String = Nothing
                strval = Nothing

                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", strval) Then Me.IMPORTFILECOLUMN = strval
                strval = Nothing
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", strval) Then Me.BATCHTEMPLATECOLUMN = strval
                obj = Nothing : dffv = Nothing
                ' INDEX is read by hand instead of through TryGetValueForPropertyAssignment
                ' because the stored value may be either a string or a number.
                If dfi.TryGetValue("INDEX", dffv) Then
                    If dffv IsNot Nothing Then
                        obj = dffv.Value
                        If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                            ' String values are converted through
                            ' DataListUtility.DataListStringValueToInt, and any other value is
                            ' cast straight to Nullable(Of Integer).
                            If TypeOf obj Is String Then
                                Me.INDEX = DataListUtility.DataListStringValueToInt(CType(obj, String))
                            Else
                                Me.INDEX = CType(obj, Nullable(Of Integer))

                            End If
                        End If
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Mirrors SetValues: the same three field IDs, and a Nothing INDEX is passed as
            ''' Nothing.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As DataFormItem
                Dim result As New DataFormItem() : Dim value As Object = Nothing
                value = Nothing : value = Me.IMPORTFILECOLUMN : result.SetValueIfNotNull("IMPORTFILECOLUMN", value)
                value = Nothing : value = Me.BATCHTEMPLATECOLUMN : result.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)
                value = Nothing : value = Me.INDEX : result.SetValueIfNotNull("INDEX", value)
                Return result
            End Function

        End Class

    End Class

    ''' <summary>
    ''' Top-level column map as a public array field. SetValues replaces it whole, and
    ''' BuildDataFormItemForSave walks it row by row.
    ''' </summary>
    Public [COLUMNMAP] As COLUMNMAP_DATAITEM()

    Public Property [DATEFORMAT] As String

    Public Property [FUZZYDATEFORMAT] As String

    Public Property [MONTHDAYFORMAT] As String

    ''' <summary>
    ''' Numeric values 0 to 3 are the values carried by the BATCHCOMMITOPTION field; SetValues reads
    ''' that field as a Byte and casts it to this enum.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Enum BATCHCOMMITOPTIONVALUES

        Do_Nothing = 0

        Validate_New_Batches_But_Do_Not_Commit_Any_Records = 1

        Commit_Batches_If_They_Have_No_Batch_Exceptions = 2

        Commit_All_Valid_Rows_From_New_Batches = 3

    End Enum

    ''' <summary>
    ''' Defaults to 1 (Validate_New_Batches_But_Do_Not_Commit_Any_Records), so a new instance saved
    ''' without touching it still sends 1.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
    Public Property [BATCHCOMMITOPTION] As Nullable(Of BATCHCOMMITOPTIONVALUES) = BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records

    ''' <summary>
    ''' The ID value of the selected value for choice-list field "BATCHCOMMITOPTION".
    ''' </summary>
    Public Property BATCHCOMMITOPTION_IDVALUE() As ImportProcessAddFormEnums.BATCHCOMMITOPTION
        Get
            ' The cast goes by underlying number, so value n of BATCHCOMMITOPTIONVALUES reads as
            ' value n of ImportProcessAddFormEnums.BATCHCOMMITOPTION.
            Return CType(Me.BATCHCOMMITOPTION, ImportProcessAddFormEnums.BATCHCOMMITOPTION)
        End Get
        Set(ByVal value As ImportProcessAddFormEnums.BATCHCOMMITOPTION)
            ' Same numeric cast in the other direction; nothing here checks that the incoming
            ' number lies in 0 to 3.
            Me.BATCHCOMMITOPTION = CType(value, ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES)
        End Set
    End Property

    ''' <summary>
    ''' The translated value of the selected value for choice-list field "BATCHCOMMITOPTION".
    ''' </summary>
    Public Property BATCHCOMMITOPTION_IDVALUE_TRANSLATION() As String
        Get
            ' The stored enum is turned into an Integer so it can be matched against the
            ' ImportProcessAddFormEnums cases by number. For example, 2 returns "Commit batches if
            ' they have no batch exceptions".
            Dim id As Integer = CInt(Me.BATCHCOMMITOPTION)
            Select Case id
                Case ImportProcessAddFormEnums.BATCHCOMMITOPTION.Do_Nothing
                    Return "Do nothing"
                Case ImportProcessAddFormEnums.BATCHCOMMITOPTION.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                    Return "Validate new batches but do not commit any records"
                Case ImportProcessAddFormEnums.BATCHCOMMITOPTION.Commit_Batches_If_They_Have_No_Batch_Exceptions
                    Return "Commit batches if they have no batch exceptions"
                Case ImportProcessAddFormEnums.BATCHCOMMITOPTION.Commit_All_Valid_Rows_From_New_Batches
                    Return "Commit all valid rows from new batches"
                ' Any number outside the four cases, such as a byte of 7 loaded by SetValues,
                ' reads back as String.Empty.
                Case Else
                    Return String.Empty
            End Select
        End Get
        Set(ByVal value As String)
            ' Exact-case text is tried first, so the four display strings the getter returns map
            ' straight back to the same values.
            Select Case value
                Case "Do nothing"
                    Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                Case "Validate new batches but do not commit any records"
                    Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                Case "Commit batches if they have no batch exceptions"
                    Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                Case "Commit all valid rows from new batches"
                    Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                Case Else
                    ' When no exact match is found, the text is upper-cased and compared again, so
                    ' "do nothing" or "DO NOTHING" also sets Do_Nothing.
                    Dim key As String = UCase(value)
                    Select Case key
                        Case "DO NOTHING"
                            Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Do_Nothing
                        Case "VALIDATE NEW BATCHES BUT DO NOT COMMIT ANY RECORDS"
                            Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Validate_New_Batches_But_Do_Not_Commit_Any_Records
                        Case "COMMIT BATCHES IF THEY HAVE NO BATCH EXCEPTIONS"
                            Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_Batches_If_They_Have_No_Batch_Exceptions
                        Case "COMMIT ALL VALID ROWS FROM NEW BATCHES"
                            Me.BATCHCOMMITOPTION = ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES.Commit_All_Valid_Rows_From_New_Batches
                        Case Else
                            ' Text that matches no option in either pass throws instead of leaving
                            ' the previous value in place.
                            Throw New ArgumentOutOfRangeException("value", String.Format("Invalid BATCHCOMMITOPTION_IDVALUE_TRANSLATION: {0}", value))
                    End Select
            End Select
        End Set
    End Property

    Public Property [CODETABLEUSEID] As Nullable(Of Boolean)

    Public Property [SIMPLEDATALISTUSEID] As Nullable(Of Boolean)

    Public Property [USEDEFAULTVALUEWHENBLANK] As Nullable(Of Boolean)

    Public Property [BATCHOWNERID] As Nullable(Of Guid)

    ''' <summary>
    ''' Starts as False rather than Nothing, so it is always written on save unless it is set to
    ''' Nothing.
    ''' </summary>
    Public Property [SEARCHLISTUSEQUICKFIND] As Nullable(Of Boolean) = False

    Public Property [ADDNEWCODETABLEENTRIES] As Nullable(Of Boolean) = False

    ''' <summary>
    ''' Starts as True, so a form item without this field loads as treating the first row as a
    ''' header.
    ''' </summary>
    Public Property [TREATFIRSTROWASHEADER] As Nullable(Of Boolean) = True

    Public Property [SITEID] As Nullable(Of Guid)

    Public Property [SITEREQUIRED] As Nullable(Of Boolean)

#End Region

    Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
        Get
            ' Links this data object to the add form whose spec ID is held on
            ' ImportProcessAddForm.
            Return ImportProcessAddForm.SpecId
        End Get
    End Property

    ''' <summary>
    ''' Public entry for saving; all of the work is done in the private BuildDataFormItemForSave.
    ''' </summary>
    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

        Return BuildDataFormItemForSave()

    End Function

    ''' <summary>
    ''' Loads every field the item contains and leaves the rest unchanged, so initializer defaults
    ''' last for fields that are absent.
    ''' </summary>
    Friend Sub SetValues(ByVal dfi As DataFormItem)
        If dfi Is Nothing Then Return
        Dim obj As Object = Nothing, dffv As DataFormFieldValue = Nothing, strval As String = Nothing
        strval = Nothing

        If dfi.TryGetValueForPropertyAssignment("NAME", strval) Then Me.NAME = strval
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", strval) Then Me.DESCRIPTION = strval
        obj = Nothing : dffv = Nothing
        ' IMPORTFILECLIENT is read by hand through TryGetValue. Both branches apply CType to
        ' String, so a non-string value goes through VB's conversion rules, and a Nothing or
        ' DBNull value leaves the property as it is.
        If dfi.TryGetValue("IMPORTFILECLIENT", dffv) Then
            If dffv IsNot Nothing Then
                obj = dffv.Value
                If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                    If TypeOf obj Is String Then
                        Me.IMPORTFILECLIENT = CType(obj, String)
                    Else
                        Me.IMPORTFILECLIENT = CType(obj, String)

                    End If
                End If
            End If
        End If
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("FILENAME", strval) Then Me.FILENAME = strval
        obj = Nothing : dffv = Nothing
        ' IMPORTFILESERVER is read the same way as IMPORTFILECLIENT above.
        If dfi.TryGetValue("IMPORTFILESERVER", dffv) Then
            If dffv IsNot Nothing Then
                obj = dffv.Value
                If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                    If TypeOf obj Is String Then
                        Me.IMPORTFILESERVER = CType(obj, String)
                    Else
                        Me.IMPORTFILESERVER = CType(obj, String)

                    End If
                End If
            End If
        End If
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", strval) Then Me.ORIGINALFILENAME = strval
        ' guidVal is shared by BATCHTEMPLATEID, BATCHOWNERID and SITEID and reset before each
        ' lookup; each property changes only when its own lookup returns True.
        Dim guidVal As Guid = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", guidVal) Then Me.BATCHTEMPLATEID = guidVal
        obj = Nothing : dffv = Nothing
        ' Same replace-whole-array rule as the nested loader: the array changes only when the
        ' field and its Items are both present.
        If dfi.TryGetValue("COLUMNMAP", dffv) Then
            If dffv IsNot Nothing Then
                obj = dffv.Value
                If obj IsNot Nothing AndAlso obj IsNot DBNull.Value Then
                    ' Late-bound Items access, which again depends on Option Strict Off.
                    obj = obj.Items
                    If obj IsNot Nothing Then
                        Dim items As New System.Collections.Generic.List(Of ImportProcessAddFormData.COLUMNMAP_DATAITEM)
                        For Each item As DataFormItem In CType(obj, Object)
                            Dim dataItem As New ImportProcessAddFormData.COLUMNMAP_DATAITEM() : dataItem.SetValues(item) : items.Add(dataItem)
                        Next
                        obj = items.ToArray() : Me.COLUMNMAP = CType(obj, ImportProcessAddFormData.COLUMNMAP_DATAITEM())
                    End If

                End If
            End If
        End If
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", strval) Then Me.DATEFORMAT = strval
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", strval) Then Me.FUZZYDATEFORMAT = strval
        strval = Nothing
        If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", strval) Then Me.MONTHDAYFORMAT = strval
        ' The commit option is read as a Byte and cast to the enum without a range check. For
        ' example, a stored 3 becomes Commit_All_Valid_Rows_From_New_Batches.
        Dim byteVal As Byte = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHCOMMITOPTION", byteVal) Then Me.BATCHCOMMITOPTION = CType(byteVal, ImportProcessAddFormData.BATCHCOMMITOPTIONVALUES)
        ' boolVal is reused for each Boolean field and reset before each lookup, like guidVal.
        Dim boolVal As Boolean = Nothing
        If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", boolVal) Then Me.CODETABLEUSEID = boolVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", boolVal) Then Me.SIMPLEDATALISTUSEID = boolVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", boolVal) Then Me.USEDEFAULTVALUEWHENBLANK = boolVal
        guidVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHOWNERID", guidVal) Then Me.BATCHOWNERID = guidVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("SEARCHLISTUSEQUICKFIND", boolVal) Then Me.SEARCHLISTUSEQUICKFIND = boolVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("ADDNEWCODETABLEENTRIES", boolVal) Then Me.ADDNEWCODETABLEENTRIES = boolVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("TREATFIRSTROWASHEADER", boolVal) Then Me.TREATFIRSTROWASHEADER = boolVal
        guidVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("SITEID", guidVal) Then Me.SITEID = guidVal
        boolVal = Nothing
        If dfi.TryGetValueForPropertyAssignment("SITEREQUIRED", boolVal) Then Me.SITEREQUIRED = boolVal
    End Sub

    ''' <summary>
    ''' Writes fields in the same order and under the same IDs that SetValues reads. Nothing values
    ''' go through SetValueIfNotNull, and defaulted fields such as TREATFIRSTROWASHEADER are always
    ''' sent because they start non-null.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As DataFormItem
        Dim result As New DataFormItem() : Dim value As Object = Nothing
        value = Nothing : value = Me.NAME : result.SetValueIfNotNull("NAME", value)
        value = Nothing : value = Me.DESCRIPTION : result.SetValueIfNotNull("DESCRIPTION", value)
        value = Nothing : value = Me.IMPORTFILECLIENT : result.SetValueIfNotNull("IMPORTFILECLIENT", value)
        value = Nothing : value = Me.FILENAME : result.SetValueIfNotNull("FILENAME", value)
        value = Nothing : value = Me.IMPORTFILESERVER : result.SetValueIfNotNull("IMPORTFILESERVER", value)
        value = Nothing : value = Me.ORIGINALFILENAME : result.SetValueIfNotNull("ORIGINALFILENAME", value)
        value = Nothing : value = Me.BATCHTEMPLATEID : result.SetValueIfNotNull("BATCHTEMPLATEID", value)
        value = Nothing : value = Me.COLUMNMAP
        ' Each COLUMNMAP row is turned into a DataFormItem through its own builder, which also
        ' converts that row's nested rows.
        If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
            Dim items As New System.Collections.Generic.List(Of DataFormItem)
            For Each dataItem As ImportProcessAddFormData.COLUMNMAP_DATAITEM In CType(value, ImportProcessAddFormData.COLUMNMAP_DATAITEM())
                Dim item As DataFormItem = Nothing : item = dataItem.BuildDataFormItemForSave() : items.Add(item)
            Next
            value = items.ToArray()
        End If
        result.SetValueIfNotNull("COLUMNMAP", value)
        value = Nothing : value = Me.DATEFORMAT : result.SetValueIfNotNull("DATEFORMAT", value)
        value = Nothing : value = Me.FUZZYDATEFORMAT : result.SetValueIfNotNull("FUZZYDATEFORMAT", value)
        value = Nothing : value = Me.MONTHDAYFORMAT : result.SetValueIfNotNull("MONTHDAYFORMAT", value)
        ' The nullable enum is boxed as is. The default of 1 is sent unless the caller set the
        ' property to Nothing.
        value = Nothing : value = Me.BATCHCOMMITOPTION : result.SetValueIfNotNull("BATCHCOMMITOPTION", value)
        value = Nothing : value = Me.CODETABLEUSEID : result.SetValueIfNotNull("CODETABLEUSEID", value)
        value = Nothing : value = Me.SIMPLEDATALISTUSEID : result.SetValueIfNotNull("SIMPLEDATALISTUSEID", value)
        value = Nothing : value = Me.USEDEFAULTVALUEWHENBLANK : result.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", value)
        value = Nothing : value = Me.BATCHOWNERID : result.SetValueIfNotNull("BATCHOWNERID", value)
        value = Nothing : value = Me.SEARCHLISTUSEQUICKFIND : result.SetValueIfNotNull("SEARCHLISTUSEQUICKFIND", value)
        value = Nothing : value = Me.ADDNEWCODETABLEENTRIES : result.SetValueIfNotNull("ADDNEWCODETABLEENTRIES", value)
        value = Nothing : value = Me.TREATFIRSTROWASHEADER : result.SetValueIfNotNull("TREATFIRSTROWASHEADER", value)
        value = Nothing : value = Me.SITEID : result.SetValueIfNotNull("SITEID", value)
        value = Nothing : value = Me.SITEREQUIRED : result.SetValueIfNotNull("SITEREQUIRED", value)
        Return result
    End Function

    ''' <summary>
    ''' The override for the DataFormItem overload, which routes straight to SetValues; a Nothing
    ''' item is ignored there.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
        SetValues(dataFormItem)
    End Sub

End Class

#End Region

End Namespace
