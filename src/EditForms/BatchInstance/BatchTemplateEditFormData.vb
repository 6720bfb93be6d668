' Holds the editable settings of a batch template and converts them to and from the DataFormItem
' field bag used by the AppFx web API. Loading runs through a constructor or
' SetValuesFromDataFormItem into SetValues, which copies each named field it finds and leaves the
' others untouched. Saving runs through ToDataFormItem into BuildDataFormItemForSave, which writes
' non-null values by field name. The two nested row classes hold the template and customize
' permission lists, and the parent calls their own SetValues and BuildDataFormItemForSave once per
' row. Wrapper properties turn the stored integer codes into enum values or display text and back.
Imports Blackbaud.AppFx.Common
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy

Namespace EditForms.BatchInstance
''' <summary>
''' Record ID handling comes from EditFormData; the shared spec ID returned by DataFormInstanceID
''' below ties every instance to the same form.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchTemplateEditFormData
   Inherits EditFormData

#Region " Fields "

   ''' <summary>
   ''' Nullable properties stay Nothing until loaded or set; boxing an empty Nullable yields
   ''' Nothing, so an unset field reaches SetValueIfNotNull as Nothing on save.
   ''' </summary>
   Public Property NAME As String
   Public Property DESCRIPTION As String
   Public Property BATCHWORKFLOWID As Nullable(Of Guid)
   Public Property NUMBERINGSCHEMEID As Nullable(Of Guid)
   Public Property AUTOSAVEONROWCHANGE As Nullable(Of Boolean)
   Public Property CREATEEXCEPTIONBATCH As Nullable(Of Boolean)
   Public Property PURGEBATCH As Nullable(Of Boolean)
   Public Property CHECKFORDUPLICATERECORDS As Nullable(Of Boolean)
   ''' <summary>
   ''' Read by SetValues but not written by BuildDataFormItemForSave, so a value set here is not
   ''' sent on save.
   ''' </summary>
   Public Property BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS As Nullable(Of Boolean)
   Public Property VALIDATEBATCH As Nullable(Of Boolean)
   Public Property CREATECONTROLREPORT As Nullable(Of Boolean)
   Public Property BATCHTYPECATALOGID As Nullable(Of Guid)
   Public Property IMPORTONLY As Nullable(Of Boolean)

   ''' <summary>
   ''' Not nullable, so a new instance starts at 0 (Batch_Entry_And_Import), and the field is always
   ''' present in the saved item; the wrapper properties below read and write it.
   ''' </summary>
   <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
   Public Property TEMPLATEUSECODE As BatchTemplateEditFormData.TEMPLATEUSECODEVALUES

   Public Property BATCHFIELDS As String
   ''' <summary>
   ''' Public array fields rather than properties; Nothing means the rows were never loaded or
   ''' assigned, and SetValues replaces the whole array rather than merging rows.
   ''' </summary>
   Public TEMPLATEPERMISSIONS As TEMPLATEPERMISSIONS_DATAITEM()
   Public CUSTOMIZEPERMISSIONS As CUSTOMIZEPERMISSIONS_DATAITEM()
   Public Property SITEID As Nullable(Of Guid)
   ''' <summary>
   ''' The four row data form IDs and DEFAULTTEMPLATE are filled by SetValues but left out of
   ''' BuildDataFormItemForSave.
   ''' </summary>
   Public Property ADDROWDATAFORMINSTANCEID As Nullable(Of Guid)
   Public Property EDITROWDATAFORMINSTANCEID As Nullable(Of Guid)
   Public Property COMMITROWADDDATAFORMINSTANCEID As Nullable(Of Guid)
   Public Property COMMITROWEDITDATAFORMINSTANCEID As Nullable(Of Guid)
   Public Property DEFAULTTEMPLATE As Nullable(Of Boolean)
   ''' <summary>
   ''' The thresholds accept either string or numeric values on load; see the matching blocks in
   ''' SetValues.
   ''' </summary>
   Public Property AUTOMATCHTHRESHOLD As Nullable(Of Integer)
   Public Property OVERALLMATCHTHRESHOLD As Nullable(Of Integer)
   Public Property PARAMETERSXML As String

#End Region

#Region " Enums "

   ''' <summary>
   ''' Converts between the two enum types by their underlying integer, so the numbers in
   ''' BatchTemplateEditFormEnums.TEMPLATEUSECODE must line up with TEMPLATEUSECODEVALUES.
   ''' </summary>
   Public Property TEMPLATEUSECODE_IDVALUE As BatchTemplateEditFormEnums.TEMPLATEUSECODE
      Get
         Return CType(Me.TEMPLATEUSECODE, BatchTemplateEditFormEnums.TEMPLATEUSECODE)
      End Get
      Set(Value As BatchTemplateEditFormEnums.TEMPLATEUSECODE)
         Me.TEMPLATEUSECODE = CType(Value,BatchTemplateEditFormData.TEMPLATEUSECODEVALUES)
      End Set
   End Property
   Public Property TEMPLATEUSECODE_IDVALUE_TRANSLATION As String
      Get
         ' Maps the stored code 0 to 3 to display text, e.g. Import_Only is 2 and reads back as
         ' "Import only"; any other number yields an empty string instead of an error.
         Select Case CType(Me.TEMPLATEUSECODE, Integer) 
            Case 0
               Return "Batch entry and import"
            Case 1
               Return "Batch entry only"
            Case 2
               Return "Import only"
            Case 3
               Return "System-defined"
            Case Else
               Return String.Empty
         End Select
      End Get
      Set(Value As String)
         ' Exact text is tried first, so the usual display strings resolve without extra work.
         Select Case value
             Case "Batch entry and import"
                Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
             Case "Batch entry only"
                Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
             Case "Import only"
                Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Import_Only
             Case "System-defined"
                Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.SystemDefined
            Case Else
                ' Falls back to a case-insensitive match by upper-casing the input, e.g. "import
                ' ONLY" becomes "IMPORT ONLY" and sets Import_Only (2).
                Dim temp As String = UCase(value)
                Select Case temp
                   Case "BATCH ENTRY AND IMPORT"
                      Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                   Case "BATCH ENTRY ONLY"
                      Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                   Case "IMPORT ONLY"
                      Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.Import_Only
                   Case "SYSTEM-DEFINED"
                      Me.TEMPLATEUSECODE = BatchTemplateEditFormData.TEMPLATEUSECODEVALUES.SystemDefined
                   Case Else
                       ' Nothing, empty or unknown text matches no case in either list and ends
                       ' here; TEMPLATEUSECODE is left unchanged.
                       Throw New ArgumentOutOfRangeException("value", String.Format("Invalid TEMPLATEUSECODE_IDVALUE_TRANSLATION: {0}", value))
                End Select
            End Select
      End Set
   End Property

#End Region

#Region " Constructors "

   ''' <summary>
   ''' A typed Nothing picks the String overload of the base constructor, giving a new record with
   ''' no ID and default field values.
   ''' </summary>
   Public Sub New()
      MyBase.New(CType(Nothing, String))
   End Sub

   ''' <summary>
   ''' The record ID comes from the request, so request must not be Nothing; a missing reply or
   ''' DataFormItem leaves every field at its default.
   ''' </summary>
   Friend Sub New(ByVal reply As DataFormLoadReply, ByVal request As DataFormLoadRequest)
      MyBase.New(request.RecordID)
      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
         Me.SetValues(reply.DataFormItem)
      End If
   End Sub

   ''' <summary>
   ''' Here dfi may be Nothing, in which case all fields stay at their defaults.
   ''' </summary>
   Public Sub New(ByVal dfi As DataFormItem)
      If dfi IsNot Nothing Then
         Me.SetValues(dfi)
      End If
   End Sub

   ''' <summary>
   ''' Hands the XML text to the inherited String overload of SetValuesFromDataFormItem, which is
   ''' separate from the DataFormItem override further down.
   ''' </summary>
   Public Sub New(ByVal dataFormItemXml As String)
      Me.SetValuesFromDataFormItem(dataFormItemXml)
   End Sub

#End Region

#Region " Properties "

   ''' <summary>
   ''' Every instance reports the spec ID of BatchTemplateEditForm, so the web API knows which edit
   ''' form this data belongs to.
   ''' </summary>
   Public Overrides ReadOnly Property DataFormInstanceID As Guid
      Get
         Return BatchTemplateEditForm.SpecID
      End Get
   End Property

#End Region

#Region " DataFormItem "

   ''' <summary>
   ''' Saving goes through the private builder, so the field list in BuildDataFormItemForSave
   ''' decides what is sent.
   ''' </summary>
   Public Overrides Function ToDataFormItem() As DataFormItem
      Return Me.BuildDataFormItemForSave()
   End Function

   ''' <summary>
   ''' Copies each field present in dfi onto this object; fields the item lacks keep their current
   ''' values, so calling this on a used instance merges rather than resets.
   ''' </summary>
   Friend Sub SetValues(ByVal dfi As DataFormItem)
      Dim value As Object = Nothing

      Dim dffv As DataFormFieldValue = Nothing
      Dim sVal As String = Nothing
      Dim gVal As Guid

      'NAME 
      sVal = Nothing
      If dfi.TryGetValueForPropertyAssignment("NAME", sVal) Then
         Me.NAME = sVal
      End If

      'DESCRIPTION 
      sVal = Nothing
      If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", sVal) Then
         Me.DESCRIPTION = sVal
      End If

      'BATCHWORKFLOWID 
      gVal = Guid.Empty
      ' The scratch variable is reset before each lookup so every field starts from a known
      ' default, and the property is assigned only when the lookup succeeds.
      If dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWID", gVal) Then
         Me.BATCHWORKFLOWID = gVal
      End If

      'NUMBERINGSCHEMEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("NUMBERINGSCHEMEID", gVal) Then
         Me.NUMBERINGSCHEMEID = gVal
      End If

      'AUTOSAVEONROWCHANGE 
      Dim boolVal As Boolean = False
      If dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", boolVal) Then
         Me.AUTOSAVEONROWCHANGE = boolVal
      End If

      'CREATEEXCEPTIONBATCH 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", boolVal) Then
         Me.CREATEEXCEPTIONBATCH = boolVal
      End If

      'PURGEBATCH 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("PURGEBATCH", boolVal) Then
         Me.PURGEBATCH = boolVal
      End If

      'CHECKFORDUPLICATERECORDS 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATERECORDS", boolVal) Then
         Me.CHECKFORDUPLICATERECORDS = boolVal
      End If

      'BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS", boolVal) Then
         Me.BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = boolVal
      End If

      'VALIDATEBATCH 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("VALIDATEBATCH", boolVal) Then
         Me.VALIDATEBATCH = boolVal
      End If

      'CREATECONTROLREPORT 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", boolVal) Then
         Me.CREATECONTROLREPORT = boolVal
      End If

      'BATCHTYPECATALOGID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("BATCHTYPECATALOGID", gVal) Then
         Me.BATCHTYPECATALOGID = gVal
      End If

      'IMPORTONLY 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("IMPORTONLY", boolVal) Then
         Me.IMPORTONLY = boolVal
      End If

      'TEMPLATEUSECODE 
      Dim bt As Byte = 0
      ' Read as a Byte and cast to the enum without a range check, so a stored 3 becomes
      ' SystemDefined, while an unlisted number is kept as is and later translates to empty text.
      If dfi.TryGetValueForPropertyAssignment("TEMPLATEUSECODE", bt) Then
         Me.TEMPLATEUSECODE = CType(bt, BatchTemplateEditFormData.TEMPLATEUSECODEVALUES)
      End If

      'BATCHFIELDS 
      sVal = Nothing
      If dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", sVal) Then
         Me.BATCHFIELDS = sVal
      End If

      'TEMPLATEPERMISSIONS 
      value = Nothing
      dffv = Nothing
      ' Collection fields need TryGetValue and manual unpacking, because the value holds a list of
      ' row items rather than a single scalar.
      If dfi.TryGetValue("TEMPLATEPERMISSIONS", dffv) Then
         If (dffv IsNot Nothing) Then
            value = dffv.Value
            If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
               ' value is typed Object, so Items is resolved at run time; each element must be a
               ' DataFormItem or the cast in the loop fails.
               value = value.Items
               If value IsNot Nothing Then
                  Dim list As New List(Of TEMPLATEPERMISSIONS_DATAITEM)
                  For Each dfi1 As DataFormItem In DirectCast(value,IEnumerable)
                     Dim tempItem As New TEMPLATEPERMISSIONS_DATAITEM
                     ' Each row is filled by the nested class's own SetValues, so any row field
                     ' the item lacks stays at the row's default.
                     tempItem.SetValues(dfi1)
                     list.Add(tempItem)
                  Next
                  value = list.ToArray()
                  ' The new array replaces earlier rows; when the field is missing, null or DBNull
                  ' the existing array is kept.
                  Me.TEMPLATEPERMISSIONS = DirectCast(value, TEMPLATEPERMISSIONS_DATAITEM())
               End If
            End If
         End If
      End If

      'CUSTOMIZEPERMISSIONS 
      value = Nothing
      dffv = Nothing
      ' Same unpacking as TEMPLATEPERMISSIONS, building CUSTOMIZEPERMISSIONS_DATAITEM rows
      ' instead.
      If dfi.TryGetValue("CUSTOMIZEPERMISSIONS", dffv) Then
         If (dffv IsNot Nothing) Then
            value = dffv.Value
            If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
               value = value.Items
               If value IsNot Nothing Then
                  Dim list As New List(Of CUSTOMIZEPERMISSIONS_DATAITEM)
                  For Each dfi1 As DataFormItem In DirectCast(value,IEnumerable)
                     Dim tempItem As New CUSTOMIZEPERMISSIONS_DATAITEM
                     tempItem.SetValues(dfi1)
                     list.Add(tempItem)
                  Next
                  value = list.ToArray()
                  Me.CUSTOMIZEPERMISSIONS = DirectCast(value, CUSTOMIZEPERMISSIONS_DATAITEM())
               End If
            End If
         End If
      End If

      'SITEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("SITEID", gVal) Then
         Me.SITEID = gVal
      End If

      'ADDROWDATAFORMINSTANCEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("ADDROWDATAFORMINSTANCEID", gVal) Then
         Me.ADDROWDATAFORMINSTANCEID = gVal
      End If

      'EDITROWDATAFORMINSTANCEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("EDITROWDATAFORMINSTANCEID", gVal) Then
         Me.EDITROWDATAFORMINSTANCEID = gVal
      End If

      'COMMITROWADDDATAFORMINSTANCEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("COMMITROWADDDATAFORMINSTANCEID", gVal) Then
         Me.COMMITROWADDDATAFORMINSTANCEID = gVal
      End If

      'COMMITROWEDITDATAFORMINSTANCEID 
      gVal = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("COMMITROWEDITDATAFORMINSTANCEID", gVal) Then
         Me.COMMITROWEDITDATAFORMINSTANCEID = gVal
      End If

      'DEFAULTTEMPLATE 
      boolVal = False
      If dfi.TryGetValueForPropertyAssignment("DEFAULTTEMPLATE", boolVal) Then
         Me.DEFAULTTEMPLATE = boolVal
      End If

      'AUTOMATCHTHRESHOLD 
      value = Nothing
      dffv = Nothing
      If dfi.TryGetValue("AUTOMATCHTHRESHOLD", dffv) Then
         If (dffv IsNot Nothing) Then
            value = dffv.Value
            If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
               ' Text values go through the data list helper to become an Integer, while other
               ' values are cast straight to Nullable(Of Int32).
               If TypeOf value Is String Then
                     Me.AUTOMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(value, String))
               Else
                  Me.AUTOMATCHTHRESHOLD = CType(value, Nullable(Of Int32))
               End If
            End If
         End If
      End If

      'OVERALLMATCHTHRESHOLD 
      value = Nothing
      dffv = Nothing
      ' Handled exactly like AUTOMATCHTHRESHOLD: null and DBNull leave the property unchanged.
      If dfi.TryGetValue("OVERALLMATCHTHRESHOLD", dffv) Then
         If (dffv IsNot Nothing) Then
            value = dffv.Value
            If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
               If TypeOf value Is String Then
                     Me.OVERALLMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(value, String))
               Else
                  Me.OVERALLMATCHTHRESHOLD = CType(value, Nullable(Of Int32))
               End If
            End If
         End If
      End If

      'PARAMETERSXML 
      sVal = Nothing
      If dfi.TryGetValueForPropertyAssignment("PARAMETERSXML", sVal) Then
         Me.PARAMETERSXML = sVal
      End If

   End Sub

   ''' <summary>
   ''' Builds a fresh DataFormItem from the current values in a fixed order; it does not read back
   ''' what SetValues loaded, only the properties as they stand now.
   ''' </summary>
   Private Function BuildDataFormItemForSave() As DataFormItem

      Dim dataFormItem As New DataFormItem
      Dim value As Object = Nothing

      value = Me.NAME
      ' Each field is written through SetValueIfNotNull; Nothing values include empty Nullables
      ' and unassigned strings.
      dataFormItem.SetValueIfNotNull("NAME", value)

      value = Me.DESCRIPTION
      dataFormItem.SetValueIfNotNull("DESCRIPTION", value)

      value = Me.BATCHWORKFLOWID
      dataFormItem.SetValueIfNotNull("BATCHWORKFLOWID", value)

      value = Me.NUMBERINGSCHEMEID
      dataFormItem.SetValueIfNotNull("NUMBERINGSCHEMEID", value)

      value = Me.AUTOSAVEONROWCHANGE
      dataFormItem.SetValueIfNotNull("AUTOSAVEONROWCHANGE", value)

      value = Me.CREATEEXCEPTIONBATCH
      dataFormItem.SetValueIfNotNull("CREATEEXCEPTIONBATCH", value)

      value = Me.PURGEBATCH
      dataFormItem.SetValueIfNotNull("PURGEBATCH", value)

      value = Me.CHECKFORDUPLICATERECORDS
      dataFormItem.SetValueIfNotNull("CHECKFORDUPLICATERECORDS", value)

      value = Me.VALIDATEBATCH
      dataFormItem.SetValueIfNotNull("VALIDATEBATCH", value)

      value = Me.CREATECONTROLREPORT
      dataFormItem.SetValueIfNotNull("CREATECONTROLREPORT", value)

      value = Me.BATCHTYPECATALOGID
      dataFormItem.SetValueIfNotNull("BATCHTYPECATALOGID", value)

      value = Me.IMPORTONLY
      dataFormItem.SetValueIfNotNull("IMPORTONLY", value)

      ' Being a plain enum, TEMPLATEUSECODE boxes to a non-null value, so it is written on every
      ' save, even when never set.
      value = Me.TEMPLATEUSECODE
      dataFormItem.SetValueIfNotNull("TEMPLATEUSECODE", value)

      value = Me.BATCHFIELDS
      dataFormItem.SetValueIfNotNull("BATCHFIELDS", value)

      ' Rows are turned back into DataFormItems one by one and stored as an array; a Nothing array
      ' skips the loop and is passed on as Nothing.
      value = Me.TEMPLATEPERMISSIONS
      If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
         Dim dfiList As New List(Of DataFormItem)
         For Each item As TEMPLATEPERMISSIONS_DATAITEM In DirectCast(value, IEnumerable) 
            Dim dfi As DataFormItem = item.BuildDataFormItemForSave() 
            dfiList.Add(dfi)
         Next
         value = dfiList.ToArray()
      End If
      dataFormItem.SetValueIfNotNull("TEMPLATEPERMISSIONS", value)

      value = Me.CUSTOMIZEPERMISSIONS
      If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
         Dim dfiList As New List(Of DataFormItem)
         For Each item As CUSTOMIZEPERMISSIONS_DATAITEM In DirectCast(value, IEnumerable) 
            Dim dfi As DataFormItem = item.BuildDataFormItemForSave() 
            dfiList.Add(dfi)
         Next
         value = dfiList.ToArray()
      End If
      dataFormItem.SetValueIfNotNull("CUSTOMIZEPERMISSIONS", value)

      ' After SITEID the builder goes straight to the thresholds, so the row data form IDs and
      ' DEFAULTTEMPLATE are not written.
      value = Me.SITEID
      dataFormItem.SetValueIfNotNull("SITEID", value)

       value = Me.AUTOMATCHTHRESHOLD
      dataFormItem.SetValueIfNotNull("AUTOMATCHTHRESHOLD", value)
       value = Me.OVERALLMATCHTHRESHOLD
      dataFormItem.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", value)

      value = Me.PARAMETERSXML
      dataFormItem.SetValueIfNotNull("PARAMETERSXML", value)

      Return dataFormItem
   End Function

   ''' <summary>
   ''' Routes the base class's DataFormItem load path into SetValues, so both constructors and
   ''' outside callers share one loading routine.
   ''' </summary>
   Public Overloads Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
      Me.SetValues(dataFormItem) 
   End Sub
      
#End Region

#Region " SubEntity Definitions "

   ''' <summary>
   ''' One row of template permissions: a role and whether it is granted, denied or left as the
   ''' third value.
   ''' </summary>
   Public NotInheritable Class TEMPLATEPERMISSIONS_DATAITEM

   Public Property ID As Nullable(Of Guid)
   Public Property SYSTEMROLEID As Nullable(Of Guid)
   Public Property NAME As String

   ''' <summary>
   ''' Nullable, so a row with no stored value is left out of the saved item; the wrapper properties
   ''' below read and write it.
   ''' </summary>
   <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.Browsable(False)> _
   Public Property GRANTORDENY As Nullable(Of TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)

   <System.Diagnostics.DebuggerNonUserCode()> _
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Converts by underlying integer to the matching enum in BatchTemplateEditFormEnums.
   ''' </summary>
   Public Property GRANTORDENY_IDVALUE As BatchTemplateEditFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY
      Get
         Return CType(Me.GRANTORDENY, BatchTemplateEditFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY)
      End Get
      Set(Value As BatchTemplateEditFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY)
         Me.GRANTORDENY = CType(Value,TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
      End Set
   End Property
   Public Property GRANTORDENY_IDVALUE_TRANSLATION As String
      Get
         ' 0 reads as "Denied" and 1 as "Granted"; both 2 (Value2) and any unlisted number read as
         ' empty text, so the two cannot be told apart here.
         Select Case CType(Me.GRANTORDENY, Integer) 
            Case 0
               Return "Denied"
            Case 1
               Return "Granted"
            Case 2
               Return ""
            Case Else
               Return String.Empty
         End Select
      End Get
      Set(Value As String)
         ' VB string comparison treats Nothing as equal to "", so both Nothing and empty text set
         ' Value2 (2).
         Select Case value
             Case ""
                Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Value2
             Case "Granted"
                Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Granted
             Case "Denied"
                Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Denied
            Case Else
                Dim temp As String = UCase(value)
                Select Case temp
                   Case ""
                      Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Value2
                   Case "GRANTED"
                      Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Granted
                   Case "DENIED"
                      Me.GRANTORDENY = TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Denied
                   Case Else
                       ' Text other than empty, "granted" or "denied" in any letter case ends
                       ' here, leaving GRANTORDENY unchanged.
                       Throw New ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
                End Select
            End Select
      End Set
   End Property

      ''' <summary>
      ''' Loads one permission row; as in the parent, only fields found in dfi are assigned.
      ''' </summary>
      Friend Sub SetValues(ByVal dfi As DataFormItem)
         Dim value As Object = Nothing

         Dim dffv As DataFormFieldValue = Nothing
         Dim sVal As String = Nothing
         Dim gVal As Guid

         'ID 
         gVal = Guid.Empty
         If dfi.TryGetValueForPropertyAssignment("ID", gVal) Then
            Me.ID = gVal
         End If

         'SYSTEMROLEID 
         gVal = Guid.Empty
         If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", gVal) Then
            Me.SYSTEMROLEID = gVal
         End If

         'NAME 
         sVal = Nothing
         If dfi.TryGetValueForPropertyAssignment("NAME", sVal) Then
            Me.NAME = sVal
         End If

         'GRANTORDENY 
         value = Nothing
         dffv = Nothing
         If dfi.TryGetValue("GRANTORDENY", dffv) Then
            If (dffv IsNot Nothing) Then
               value = dffv.Value
               If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
                  If TypeOf value Is String Then
                        ' Text is converted with VB rules, so "1" becomes Granted (1); text that
                        ' is not a number raises an InvalidCastException.
                        Me.GRANTORDENY = CType(CType(value, Integer), Nullable(Of GRANTORDENYVALUES))
                  ElseIf TypeOf value Is Integer Then
                        Me.GRANTORDENY = CType(CType(value, Integer), Nullable(Of GRANTORDENYVALUES))
                  Else
                     ' Any other boxed type is cast straight to the nullable enum.
                     Me.GRANTORDENY = CType(value, Nullable(Of GRANTORDENYVALUES))
                  End If
               End If
            End If
         End If

      End Sub

      ''' <summary>
      ''' Writes ID, SYSTEMROLEID and GRANTORDENY only; NAME is loaded by SetValues but not sent
      ''' back.
      ''' </summary>
      Friend Function BuildDataFormItemForSave() As DataFormItem

         Dim dataFormItem As New DataFormItem
         Dim value As Object = Nothing

         value = Me.ID
         dataFormItem.SetValueIfNotNull("ID", value)

         value = Me.SYSTEMROLEID
         dataFormItem.SetValueIfNotNull("SYSTEMROLEID", value)

         value = Me.GRANTORDENY
         dataFormItem.SetValueIfNotNull("GRANTORDENY", value)

         Return dataFormItem
      End Function

      ''' <summary>
      ''' The value 2 has no name of its own and translates to empty text.
      ''' </summary>
      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      Public Enum GRANTORDENYVALUES As Integer
         Value2 = 2
         Granted = 1
         Denied = 0
      End Enum

   End Class

   ''' <summary>
   ''' Same layout and conversions as TEMPLATEPERMISSIONS_DATAITEM, with its own enum so the two
   ''' lists stay separate types.
   ''' </summary>
   Public NotInheritable Class CUSTOMIZEPERMISSIONS_DATAITEM

   Public Property ID As Nullable(Of Guid)
   Public Property SYSTEMROLEID As Nullable(Of Guid)
   Public Property NAME As String

   <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
   Public Property GRANTORDENY As Nullable(Of CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)

   <System.Diagnostics.DebuggerNonUserCode()> _
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Relies on BatchTemplateEditFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY sharing the same
   ''' numbers as GRANTORDENYVALUES.
   ''' </summary>
   Public Property GRANTORDENY_IDVALUE As BatchTemplateEditFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY
      Get
         Return CType(Me.GRANTORDENY, BatchTemplateEditFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
      End Get
      Set(Value As BatchTemplateEditFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
         Me.GRANTORDENY = CType(Value,CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
      End Set
   End Property
   Public Property GRANTORDENY_IDVALUE_TRANSLATION As String
      Get
         Select Case CType(Me.GRANTORDENY, Integer) 
            Case 0
               Return "Denied"
            Case 1
               Return "Granted"
            Case 2
               Return ""
            Case Else
               Return String.Empty
         End Select
      End Get
      Set(Value As String)
         ' As in the template rows, Nothing and empty text both set Value2 (2), and matching falls
         ' back to upper case before the exception.
         Select Case value
             Case ""
                Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Value2
             Case "Granted"
                Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Granted
             Case "Denied"
                Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Denied
            Case Else
                Dim temp As String = UCase(value)
                Select Case temp
                   Case ""
                      Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Value2
                   Case "GRANTED"
                      Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Granted
                   Case "DENIED"
                      Me.GRANTORDENY = CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES.Denied
                   Case Else
                       Throw New ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
                End Select
            End Select
      End Set
   End Property

      ''' <summary>
      ''' Fills one customize permission row; fields absent from dfi are left as they are.
      ''' </summary>
      Friend Sub SetValues(ByVal dfi As DataFormItem)
         Dim value As Object = Nothing

         Dim dffv As DataFormFieldValue = Nothing
         Dim sVal As String = Nothing
         Dim gVal As Guid

         'ID 
         gVal = Guid.Empty
         If dfi.TryGetValueForPropertyAssignment("ID", gVal) Then
            Me.ID = gVal
         End If

         'SYSTEMROLEID 
         gVal = Guid.Empty
         If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", gVal) Then
            Me.SYSTEMROLEID = gVal
         End If

         'NAME 
         sVal = Nothing
         If dfi.TryGetValueForPropertyAssignment("NAME", sVal) Then
            Me.NAME = sVal
         End If

         'GRANTORDENY 
         value = Nothing
         dffv = Nothing
         If dfi.TryGetValue("GRANTORDENY", dffv) Then
            If (dffv IsNot Nothing) Then
               value = dffv.Value
               If (value IsNot Nothing) AndAlso (value IsNot System.DBNull.Value) Then
                  If TypeOf value Is String Then
                        ' Numeric text such as "0" becomes Denied; text that is not a number
                        ' raises an InvalidCastException.
                        Me.GRANTORDENY = CType(CType(value, Integer), Nullable(Of GRANTORDENYVALUES))
                  ElseIf TypeOf value Is Integer Then
                        Me.GRANTORDENY = CType(CType(value, Integer), Nullable(Of GRANTORDENYVALUES))
                  Else
                     Me.GRANTORDENY = CType(value, Nullable(Of GRANTORDENYVALUES))
                  End If
               End If
            End If
         End If

      End Sub

      ''' <summary>
      ''' Writes ID, SYSTEMROLEID and GRANTORDENY; NAME stays out of the saved row.
      ''' </summary>
      Friend Function BuildDataFormItemForSave() As DataFormItem

         Dim dataFormItem As New DataFormItem
         Dim value As Object = Nothing

         value = Me.ID
         dataFormItem.SetValueIfNotNull("ID", value)

         value = Me.SYSTEMROLEID
         dataFormItem.SetValueIfNotNull("SYSTEMROLEID", value)

         value = Me.GRANTORDENY
         dataFormItem.SetValueIfNotNull("GRANTORDENY", value)

         Return dataFormItem
      End Function

      <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
      Public Enum GRANTORDENYVALUES As Integer
         Value2 = 2
         Granted = 1
         Denied = 0
      End Enum

   End Class

   ''' <summary>
   ''' The numbers match the cases in TEMPLATEUSECODE_IDVALUE_TRANSLATION and the Byte read in
   ''' SetValues, so renumbering here changes both the stored codes and the text mapping.
   ''' </summary>
   <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
   Public Enum TEMPLATEUSECODEVALUES As Integer
      Batch_Entry_And_Import = 0
      Batch_Entry_Only = 1
      Import_Only = 2
      SystemDefined = 3
   End Enum

#End Region


End Class
End Namespace
