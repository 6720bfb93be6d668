' Holds the field values of the batch template add form as typed properties and converts them to
' and from AppFx DataFormItem objects. Loading goes through SetValues, which the DataFormItem and
' load-reply constructors and the SetValuesFromDataFormItem override call. Saving goes through
' ToDataFormItem, which builds a fresh item with BuildDataFormItemForSave. The two permission
' collections are arrays of nested item classes, each with its own SetValues and
' BuildDataFormItemForSave, so the parent converts every child in turn. Code fields are stored as
' nested enums and also exposed as the BatchTemplateAddFormEnums types and as display strings.
' Several fields start with non-null defaults, so a new instance saves those values unless they
' are changed or overwritten by a load.
Imports FirstClassLibrary.AddForms
Imports System
Imports System.CodeDom.Compiler
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel

Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI

Namespace AddForms.BatchInstance


  ''' <summary>
  ''' Typed form data for adding a batch template, built on AddFormData. The base class is given an
  ''' item builder through ToDataFormItem, a form identity through DataFormInstanceID, and a loader
  ''' through SetValuesFromDataFormItem. Each public property is backed by one private field, and
  ''' only SetValues and BuildDataFormItemForSave move those fields to or from the form's field
  ''' names.
  ''' </summary>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class BatchTemplateAddFormData
    Inherits Blackbaud.AppFx.WebAPI.AddFormData

    ''' <summary>
    ''' Numeric codes for how a template may be used. The numbers matter more than the names:
    ''' SetValues casts a raw Byte straight to this enum, and TEMPLATEUSECODE_IDVALUE casts it to
    ''' and from BatchTemplateAddFormEnums.TEMPLATEUSECODE by number. A stored 2 is therefore
    ''' Import_Only in both enums.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Public Enum TEMPLATEUSECODEVALUES
      ''' <summary>
      ''' Default code for a new instance, because _TEMPLATEUSECODE is initialised to this member.
      ''' </summary>
      Batch_Entry_And_Import = 0
      Batch_Entry_Only = 1
      Import_Only = 2
      ''' <summary>
      ''' Highest code that the translation property names; any larger number reads back as an empty
      ''' string.
      ''' </summary>
      SystemDefined = 3
    End Enum
    ''' <summary>
    ''' Child data item class for TEMPLATEPERMISSIONS.
    ''' </summary>
    Public NotInheritable Class TEMPLATEPERMISSIONS_DATAITEM
      ''' <summary>
      ''' Row key of the permission entry. It is copied in by SetValues and sent back by
      ''' BuildDataFormItemForSave.
      ''' </summary>
      Private _ID As System.Nullable(Of Guid)
      Private _SYSTEMROLEID As System.Nullable(Of Guid)
      ''' <summary>
      ''' Filled on load only. BuildDataFormItemForSave does not write NAME, so changing it has no
      ''' effect on the saved item.
      ''' </summary>
      Private _NAME As String
      ''' <summary>
      ''' Nullable, so an entry whose GRANTORDENY field is missing, Nothing or DBNull keeps no
      ''' value, and the field is left out of the saved item.
      ''' </summary>
      Private _GRANTORDENY As System.Nullable(Of GRANTORDENYVALUES)

      ''' <summary>
      ''' View of the same _GRANTORDENY field through the external enum. The conversion is by
      ''' underlying number in both directions, so it relies on both enums using 0, 1 and 2 for the
      ''' same meanings.
      ''' </summary>
      Public Property [GRANTORDENY_IDVALUE]() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY
        Get
          Return CType(_GRANTORDENY, FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY)
        End Get
        Set(ByVal value As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY)
          _GRANTORDENY = CType(value, GRANTORDENYVALUES)
        End Set
      End Property

      ''' <summary>
      ''' Display-string view of _GRANTORDENY. Reading maps 0 to "Denied", 1 to "Granted", and 2 or
      ''' any other number to an empty string.
      ''' </summary>
      Public Property GRANTORDENY_IDVALUE_TRANSLATION() As String
        Get
          Dim intValue As Integer
          intValue = CType(_GRANTORDENY, Integer)
          Select Case intValue
            ' A stored number outside 0–2 also reads as empty. Writing that empty string back
            ' stores Value2, so such a value does not survive a read-write round trip.
            Case 0 ' Denied
              Return "Denied"
            Case 1 ' Granted
              Return "Granted"
            Case 2 ' Value2
              Return ""
            Case Else
              Return String.Empty
          End Select
        End Get
        Set(ByVal value As String)
          ' An exact match is tried first and a case-insensitive match second. Example: "granted"
          ' misses every exact case, UCase turns it into "GRANTED", and Granted (1) is stored.
          Select Case value
            ' VB string comparison treats Nothing as equal to "", so assigning Nothing also lands
            ' here and stores Value2 rather than clearing the field.
            Case ""
              _GRANTORDENY = GRANTORDENYVALUES.Value2
            Case "Granted"
              _GRANTORDENY = GRANTORDENYVALUES.Granted
            Case "Denied"
              _GRANTORDENY = GRANTORDENYVALUES.Denied
            Case Else
              Select Case UCase(value)
                Case ""
                  _GRANTORDENY = GRANTORDENYVALUES.Value2
                Case "GRANTED"
                  _GRANTORDENY = GRANTORDENYVALUES.Granted
                Case "DENIED"
                  _GRANTORDENY = GRANTORDENYVALUES.Denied
                Case Else
                  ' Any other text, such as "Allow", is rejected and leaves _GRANTORDENY
                  ' unchanged.
                  Throw New System.ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
              End Select
          End Select
        End Set
      End Property

      Public Property [ID]() As System.Nullable(Of Guid)
        Get
          Return Me._ID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
          Me._ID = value
        End Set
      End Property


      Public Property [SYSTEMROLEID]() As System.Nullable(Of Guid)
        Get
          Return Me._SYSTEMROLEID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
          Me._SYSTEMROLEID = value
        End Set
      End Property


      Public Property [NAME]() As String
        Get
          Return Me._NAME
        End Get
        Set(ByVal value As String)
          Me._NAME = value
        End Set
      End Property


      ''' <summary>
      ''' Raw nullable enum behind GRANTORDENY_IDVALUE and GRANTORDENY_IDVALUE_TRANSLATION. It is
      ''' hidden from designers and editor lists so that callers use those two views, but it is the
      ''' member that SetValues and BuildDataFormItemForSave read and write.
      ''' </summary>
      <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)> _
      Public Property [GRANTORDENY]() As System.Nullable(Of GRANTORDENYVALUES)
        Get
          Return Me._GRANTORDENY
        End Get
        Set(ByVal value As System.Nullable(Of GRANTORDENYVALUES))
          Me._GRANTORDENY = value
        End Set
      End Property


      ''' <summary>
      ''' Copies one child DataFormItem into this entry. Each field is assigned only when the item
      ''' supplies it, so absent fields keep their current values. The parent's SetValues calls this
      ''' once per child of TEMPLATEPERMISSIONS.
      ''' </summary>
      Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        Dim dffv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
        Dim tempGuid As Guid = Guid.Empty
        Dim tempString As String = Nothing
        Dim tempObject As Object = Nothing

        ' tempGuid is shared by ID and SYSTEMROLEID. Each property is written only on a successful
        ' lookup, so a value from the first lookup never reaches the second property.
        If dfi.TryGetValueForPropertyAssignment("ID", tempGuid) Then
          Me.ID = tempGuid
        End If


        If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", tempGuid) Then
          Me.SYSTEMROLEID = tempGuid
        End If


        If dfi.TryGetValueForPropertyAssignment("NAME", tempString) Then
          Me.NAME = tempString
        End If


        tempObject = Nothing
        dffv = Nothing
        ' GRANTORDENY is read as a raw field value instead of a typed lookup, because the value
        ' may arrive as a String, an Integer or another type.
        If dfi.TryGetValue("GRANTORDENY", dffv) Then
          If dffv IsNot Nothing Then
            tempObject = dffv.Value

            ' Nothing and DBNull both mean "no value" here, and GRANTORDENY is left as it was.
            If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
              If TypeOf tempObject Is String Then
                Me.GRANTORDENY = tempObject
              ElseIf TypeOf tempObject Is Integer Then
                ' An Integer is cast by number. Example: 1 becomes Granted. A number outside 0–2
                ' is stored as it is, without any check.
                Me.GRANTORDENY = CType(tempObject, GRANTORDENYVALUES)
              Else
                ' Any other type is assigned through a late-bound conversion to the nullable enum.
                Me.GRANTORDENY = tempObject
              End If
            End If
          End If
        End If


      End Sub 'SetValues

      ''' <summary>
      ''' Builds a new child DataFormItem holding ID, SYSTEMROLEID and GRANTORDENY, the fields the
      ''' parent's save sends for each entry. Values that are Nothing are skipped by
      ''' SetValueIfNotNull, so an unset GRANTORDENY produces no field at all.
      ''' </summary>
      Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim tempObject As Object = Nothing

        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        tempObject = Me.ID
        dfi.SetValueIfNotNull("ID", tempObject)
        tempObject = Me.SYSTEMROLEID
        dfi.SetValueIfNotNull("SYSTEMROLEID", tempObject)
        tempObject = Me.GRANTORDENY
        dfi.SetValueIfNotNull("GRANTORDENY", tempObject)

        Return dfi
      End Function 'BuildDataFormItemForSave

      ''' <summary>
      ''' Denied is 0, Granted is 1 and Value2 is 2. GRANTORDENY_IDVALUE_TRANSLATION shows Value2 as
      ''' an empty string, and these numbers are what cross to and from the DataFormItem.
      ''' </summary>
      <EditorBrowsable(EditorBrowsableState.Never)> _
      Public Enum GRANTORDENYVALUES
        Value2 = 2
        Granted = 1
        Denied = 0
      End Enum

    End Class 'TEMPLATEPERMISSIONS_DATAITEM

    ''' <summary>
    ''' Child data item class for CUSTOMIZEPERMISSIONS.
    ''' </summary>
    Public NotInheritable Class CUSTOMIZEPERMISSIONS_DATAITEM
      ''' <summary>
      ''' Fields of a CUSTOMIZEPERMISSIONS entry. This class repeats TEMPLATEPERMISSIONS_DATAITEM
      ''' member for member, including the load, save and translation logic. Because the classes
      ''' share no code, a change to one mapping must be made separately in the other.
      ''' </summary>
      Private _ID As System.Nullable(Of Guid)
      Private _SYSTEMROLEID As System.Nullable(Of Guid)
      Private _NAME As String
      Private _GRANTORDENY As System.Nullable(Of GRANTORDENYVALUES)

      ''' <summary>
      ''' Converts by underlying number to and from
      ''' BatchTemplateAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY. It relies on equal numbers for
      ''' Denied, Granted and Value2.
      ''' </summary>
      Public Property [GRANTORDENY_IDVALUE]() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY
        Get
          Return CType(_GRANTORDENY, FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
        End Get
        Set(ByVal value As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
          _GRANTORDENY = CType(value, GRANTORDENYVALUES)
        End Set
      End Property

      ''' <summary>
      ''' Reading gives "Denied" for 0, "Granted" for 1, and an empty string otherwise. Writing
      ''' accepts exact or case-insensitive names, and an empty string or Nothing stores Value2.
      ''' </summary>
      Public Property GRANTORDENY_IDVALUE_TRANSLATION() As String
        Get
          Dim intValue As Integer
          intValue = CType(_GRANTORDENY, Integer)
          Select Case intValue
            Case 0 ' Denied
              Return "Denied"
            Case 1 ' Granted
              Return "Granted"
            Case 2 ' Value2
              Return ""
            Case Else
              Return String.Empty
          End Select
        End Get
        Set(ByVal value As String)
          Select Case value
            Case ""
              _GRANTORDENY = GRANTORDENYVALUES.Value2
            Case "Granted"
              _GRANTORDENY = GRANTORDENYVALUES.Granted
            Case "Denied"
              _GRANTORDENY = GRANTORDENYVALUES.Denied
            Case Else
              Select Case UCase(value)
                Case ""
                  _GRANTORDENY = GRANTORDENYVALUES.Value2
                Case "GRANTED"
                  _GRANTORDENY = GRANTORDENYVALUES.Granted
                Case "DENIED"
                  _GRANTORDENY = GRANTORDENYVALUES.Denied
                Case Else
                  ' Unknown text throws and leaves the stored value unchanged.
                  Throw New System.ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
              End Select
          End Select
        End Set
      End Property

      Public Property [ID]() As System.Nullable(Of Guid)
        Get
          Return Me._ID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
          Me._ID = value
        End Set
      End Property


      Public Property [SYSTEMROLEID]() As System.Nullable(Of Guid)
        Get
          Return Me._SYSTEMROLEID
        End Get
        Set(ByVal value As System.Nullable(Of Guid))
          Me._SYSTEMROLEID = value
        End Set
      End Property


      ''' <summary>
      ''' Read by SetValues but not written by BuildDataFormItemForSave, so it flows only from a
      ''' loaded item into this object.
      ''' </summary>
      Public Property [NAME]() As String
        Get
          Return Me._NAME
        End Get
        Set(ByVal value As String)
          Me._NAME = value
        End Set
      End Property


      <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
      Public Property [GRANTORDENY]() As System.Nullable(Of GRANTORDENYVALUES)
        Get
          Return Me._GRANTORDENY
        End Get
        Set(ByVal value As System.Nullable(Of GRANTORDENYVALUES))
          Me._GRANTORDENY = value
        End Set
      End Property


      ''' <summary>
      ''' Fills the entry from one child item of CUSTOMIZEPERMISSIONS. Missing fields leave current
      ''' values alone, and a GRANTORDENY of Nothing or DBNull is ignored.
      ''' </summary>
      Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
        Dim dffv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
        Dim tempGuid As Guid = Guid.Empty
        Dim tempString As String = Nothing
        Dim tempObject As Object = Nothing

        If dfi.TryGetValueForPropertyAssignment("ID", tempGuid) Then
          Me.ID = tempGuid
        End If


        If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", tempGuid) Then
          Me.SYSTEMROLEID = tempGuid
        End If


        If dfi.TryGetValueForPropertyAssignment("NAME", tempString) Then
          Me.NAME = tempString
        End If


        tempObject = Nothing
        dffv = Nothing
        If dfi.TryGetValue("GRANTORDENY", dffv) Then
          If dffv IsNot Nothing Then
            tempObject = dffv.Value

            If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
              If TypeOf tempObject Is String Then
                Me.GRANTORDENY = tempObject
              ElseIf TypeOf tempObject Is Integer Then
                ' An Integer is cast by number. Example: 0 becomes Denied.
                Me.GRANTORDENY = CType(tempObject, GRANTORDENYVALUES)
              Else
                Me.GRANTORDENY = tempObject
              End If
            End If
          End If
        End If


      End Sub 'SetValues

      ''' <summary>
      ''' Emits ID, SYSTEMROLEID and GRANTORDENY for the parent's CUSTOMIZEPERMISSIONS array. NAME
      ''' is not included.
      ''' </summary>
      Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim tempObject As Object = Nothing

        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        tempObject = Me.ID
        dfi.SetValueIfNotNull("ID", tempObject)
        tempObject = Me.SYSTEMROLEID
        dfi.SetValueIfNotNull("SYSTEMROLEID", tempObject)
        tempObject = Me.GRANTORDENY
        dfi.SetValueIfNotNull("GRANTORDENY", tempObject)

        Return dfi
      End Function 'BuildDataFormItemForSave

      ''' <summary>
      ''' Same numbering as the template-permission enum: Denied 0, Granted 1, Value2 2.
      ''' </summary>
      <EditorBrowsable(EditorBrowsableState.Never)> _
      Public Enum GRANTORDENYVALUES
        Value2 = 2
        Granted = 1
        Denied = 0
      End Enum

    End Class 'CUSTOMIZEPERMISSIONS_DATAITEM

    ''' <summary>
    ''' The fields below that carry initial values, such as CREATEEXCEPTIONBATCH = True and
    ''' AUTOMATCHTHRESHOLD = 0, are not Nothing on a new instance. BuildDataFormItemForSave
    ''' therefore writes them even if no caller ever set them.
    ''' </summary>
    Private _NAME As String
    Private _DESCRIPTION As String
    ''' <summary>
    ''' Nullable Guid fields are omitted from the saved item while they are Nothing.
    ''' </summary>
    Private _BATCHWORKFLOWID As System.Nullable(Of Guid)
    Private _NUMBERINGSCHEMEID As System.Nullable(Of Guid)
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _AUTOSAVEONROWCHANGE As System.Nullable(Of Boolean) = False
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _CREATEEXCEPTIONBATCH As System.Nullable(Of Boolean) = True
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _PURGEBATCH As System.Nullable(Of Boolean) = False
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _CHECKFORDUPLICATERECORDS As System.Nullable(Of Boolean) = True
    'End Custom Code - Set default not null value
    Private _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS As System.Nullable(Of Boolean)
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _VALIDATEBATCH As System.Nullable(Of Boolean) = False
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _CREATECONTROLREPORT As System.Nullable(Of Boolean) = False
    'End Custom Code - Set default not null value
    Private _BATCHTYPECATALOGID As System.Nullable(Of Guid)
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _IMPORTONLY As System.Nullable(Of Boolean) = False
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _TEMPLATEUSECODE As TEMPLATEUSECODEVALUES = TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
    'End Custom Code - Set default not null value
    Private _BATCHFIELDS As String
    ''' <summary>
    ''' Nothing until a load supplies the field or a caller assigns an array. SetValues replaces the
    ''' whole array rather than merging entries, and an empty array is still saved as an empty list
    ''' of child items.
    ''' </summary>
    Public TEMPLATEPERMISSIONS As TEMPLATEPERMISSIONS_DATAITEM()
    Public CUSTOMIZEPERMISSIONS As CUSTOMIZEPERMISSIONS_DATAITEM()
    ''' <summary>
    ''' Saved only when it holds a value.
    ''' </summary>
    Private _SITEID As System.Nullable(Of Guid)
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _AUTOMATCHTHRESHOLD As System.Nullable(Of Integer) = 0
    'End Custom Code - Set default not null value
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Set default not null value
    Private _OVERALLMATCHTHRESHOLD As System.Nullable(Of Integer) = 0
    'End Custom Code - Set default not null value

    Public Property [TEMPLATEUSECODE_IDVALUE]() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEUSECODE
      Get
        ' Converts by number between the nested TEMPLATEUSECODEVALUES and the external
        ' TEMPLATEUSECODE enum. Example: external value 3 is stored as SystemDefined.
        Return CType(_TEMPLATEUSECODE, FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEUSECODE)
      End Get
      Set(ByVal value As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddFormEnums.TEMPLATEUSECODE)
        _TEMPLATEUSECODE = CType(value, TEMPLATEUSECODEVALUES)
      End Set
    End Property

    ''' <summary>
    ''' Display-string view of _TEMPLATEUSECODE. Codes 0–3 read as their labels, and any other
    ''' number reads as an empty string.
    ''' </summary>
    Public Property TEMPLATEUSECODE_IDVALUE_TRANSLATION() As String
      Get
        Dim intValue As Integer
        intValue = CType(_TEMPLATEUSECODE, Integer)
        Select Case intValue
          Case 0 ' Batch entry and import
            Return "Batch entry and import"
          Case 1 ' Batch entry only
            Return "Batch entry only"
          Case 2 ' Import only
            Return "Import only"
          Case 3 ' System-defined
            Return "System-defined"
          Case Else
            Return String.Empty
        End Select
      End Get
      Set(ByVal value As String)
        ' An exact label match is tried first, then a case-insensitive match. Example: "import
        ' only" misses every exact case, becomes "IMPORT ONLY", and stores Import_Only (2).
        Select Case value
          Case "Batch entry and import"
            _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
          Case "Batch entry only"
            _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Batch_Entry_Only
          Case "Import only"
            _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Import_Only
          Case "System-defined"
            _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.SystemDefined
          Case Else
            Select Case UCase(value)
              Case "BATCH ENTRY AND IMPORT"
                _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
              Case "BATCH ENTRY ONLY"
                _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Batch_Entry_Only
              Case "IMPORT ONLY"
                _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.Import_Only
              Case "SYSTEM-DEFINED"
                _TEMPLATEUSECODE = TEMPLATEUSECODEVALUES.SystemDefined
              Case Else
                ' Unlike the permission translations, an empty string or Nothing is not accepted
                ' here. UCase of either gives "", which matches no label, so the setter throws and
                ' the code is left unchanged.
                Throw New System.ArgumentOutOfRangeException("value", String.Format("Invalid TEMPLATEUSECODE_IDVALUE_TRANSLATION: {0}", value))
            End Select

        End Select
      End Set
    End Property

    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - Default constructor
    Public Sub New()

      ' Fields keep their declared defaults, and both permission arrays stay Nothing.
      MyBase.New()

    End Sub
    'End Custom Code - Default constructor

    ''<summary>
    ''Used by AddForm instance class to create DataForm instance
    ''</summary>
    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - constructor
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)

      'Pass dfi to get values
      If Not reply Is Nothing AndAlso Not reply.DataFormItem Is Nothing Then
        ' A missing reply or reply item is skipped silently, so the instance keeps its field
        ' defaults.
        SetValues(reply.DataFormItem)
      End If

    End Sub 'New
    'End Custom Code - constructor

    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - constructor
    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

      ' SetValues returns at once for a Nothing item, so passing Nothing gives an instance with
      ' default values.
      MyBase.New()

      'Pass dfi to get values
      SetValues(dfi)

    End Sub
    'End Custom Code - constructor

    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - constructor
    Public Sub New(ByVal dataFormItemXml As String)

      'Pass dfiXml to FormData class to get dfi
      MyBase.SetValuesFromDataFormItem(dataFormItemXml)

    End Sub 'New
    'End Custom Code - constructor

    Public Property [NAME]() As String
      Get
        Return Me._NAME
      End Get
      Set(ByVal value As String)
        Me._NAME = value
      End Set
    End Property


    Public Property [DESCRIPTION]() As String
      Get
        Return Me._DESCRIPTION
      End Get
      Set(ByVal value As String)
        Me._DESCRIPTION = value
      End Set
    End Property


    Public Property [BATCHWORKFLOWID]() As System.Nullable(Of Guid)
      Get
        Return Me._BATCHWORKFLOWID
      End Get
      Set(ByVal value As System.Nullable(Of Guid))
        Me._BATCHWORKFLOWID = value
      End Set
    End Property


    Public Property [NUMBERINGSCHEMEID]() As System.Nullable(Of Guid)
      Get
        Return Me._NUMBERINGSCHEMEID
      End Get
      Set(ByVal value As System.Nullable(Of Guid))
        Me._NUMBERINGSCHEMEID = value
      End Set
    End Property


    ''' <summary>
    ''' Setting this or any other nullable property to Nothing removes its field from the next saved
    ''' item.
    ''' </summary>
    Public Property [AUTOSAVEONROWCHANGE]() As System.Nullable(Of Boolean)
      Get
        Return Me._AUTOSAVEONROWCHANGE
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._AUTOSAVEONROWCHANGE = value
      End Set
    End Property

    ''<summary>
    '' Flag that indicates if the Exception Batch will be created with the Batch.
    ''</summary>
    Public Property [CREATEEXCEPTIONBATCH]() As System.Nullable(Of Boolean)
      Get
        Return Me._CREATEEXCEPTIONBATCH
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._CREATEEXCEPTIONBATCH = value
      End Set
    End Property


    Public Property [PURGEBATCH]() As System.Nullable(Of Boolean)
      Get
        Return Me._PURGEBATCH
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._PURGEBATCH = value
      End Set
    End Property


    Public Property [CHECKFORDUPLICATERECORDS]() As System.Nullable(Of Boolean)
      Get
        Return Me._CHECKFORDUPLICATERECORDS
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._CHECKFORDUPLICATERECORDS = value
      End Set
    End Property


    ''' <summary>
    ''' SetValues fills this property from the loaded item, but BuildDataFormItemForSave never
    ''' writes it, so assigning it does not change what is saved.
    ''' </summary>
    Public Property [BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS]() As System.Nullable(Of Boolean)
      Get
        Return Me._BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = value
      End Set
    End Property

    ''<summary>
    '' Indicates if Batch Validate is enabled by the User.
    ''</summary>
    Public Property [VALIDATEBATCH]() As System.Nullable(Of Boolean)
      Get
        Return Me._VALIDATEBATCH
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._VALIDATEBATCH = value
      End Set
    End Property

    ''<summary>
    '' Determines if the generation of the Batch Control Report has been selected for Template.
    ''</summary>
    Public Property [CREATECONTROLREPORT]() As System.Nullable(Of Boolean)
      Get
        Return Me._CREATECONTROLREPORT
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._CREATECONTROLREPORT = value
      End Set
    End Property


    Public Property [BATCHTYPECATALOGID]() As System.Nullable(Of Guid)
      Get
        Return Me._BATCHTYPECATALOGID
      End Get
      Set(ByVal value As System.Nullable(Of Guid))
        Me._BATCHTYPECATALOGID = value
      End Set
    End Property


    Public Property [IMPORTONLY]() As System.Nullable(Of Boolean)
      Get
        Return Me._IMPORTONLY
      End Get
      Set(ByVal value As System.Nullable(Of Boolean))
        Me._IMPORTONLY = value
      End Set
    End Property


    ''' <summary>
    ''' Raw enum behind the TEMPLATEUSECODE views, hidden from designers and editor lists. It is not
    ''' nullable, so it always holds a code and is always written on save, even when a load omitted
    ''' it.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> _
    Public Property [TEMPLATEUSECODE]() As TEMPLATEUSECODEVALUES
      Get
        Return Me._TEMPLATEUSECODE
      End Get
      Set(ByVal value As TEMPLATEUSECODEVALUES)
        Me._TEMPLATEUSECODE = value
      End Set
    End Property


    Public Property [BATCHFIELDS]() As String
      Get
        Return Me._BATCHFIELDS
      End Get
      Set(ByVal value As String)
        Me._BATCHFIELDS = value
      End Set
    End Property


    Public Property [SITEID]() As System.Nullable(Of Guid)
      Get
        Return Me._SITEID
      End Get
      Set(ByVal value As System.Nullable(Of Guid))
        Me._SITEID = value
      End Set
    End Property


    ''' <summary>
    ''' The initial 0 is saved unless it is changed. Assigning Nothing drops the field from the
    ''' saved item.
    ''' </summary>
    Public Property [AUTOMATCHTHRESHOLD]() As System.Nullable(Of Integer)
      Get
        Return Me._AUTOMATCHTHRESHOLD
      End Get
      Set(ByVal value As System.Nullable(Of Integer))
        Me._AUTOMATCHTHRESHOLD = value
      End Set
    End Property


    Public Property [OVERALLMATCHTHRESHOLD]() As System.Nullable(Of Integer)
      Get
        Return Me._OVERALLMATCHTHRESHOLD
      End Get
      Set(ByVal value As System.Nullable(Of Integer))
        Me._OVERALLMATCHTHRESHOLD = value
      End Set
    End Property


    Public Overrides ReadOnly Property [DataFormInstanceID]() As System.Guid
      Get
        ' Ties this data to its form by returning the SpecId shared with BatchTemplateAddForm.
        Return BatchTemplateAddForm.SpecId
      End Get
    End Property

    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - implement abstract function ToDataFormItem
    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      ' Each call builds a new DataFormItem from the current property values, so later property
      ' changes are not reflected in an item returned earlier.
      Return BuildDataFormItemForSave()
    End Function
    'End Custom Code - implement abstract function ToDataFormItem

    Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      ' With no item there is nothing to copy, and every field keeps its current value.
      If dfi Is Nothing Then Return

      Dim tempObject As Object = Nothing
      Dim dffv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
      Dim tempString As String = Nothing
      Dim tempGuid As Guid
      Dim tempBoolean As Boolean
      Dim tempByte As Byte

      tempString = Nothing
      ' Each lookup overwrites its property only when it succeeds. A partial item therefore
      ' updates only the fields it carries and leaves the rest, including the declared defaults,
      ' untouched.
      If dfi.TryGetValueForPropertyAssignment("NAME", tempString) Then
        Me.NAME = tempString
      End If


      tempString = Nothing
      If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", tempString) Then
        Me.DESCRIPTION = tempString
      End If


      ' The temporary is reset before each lookup. The assignment happens only on success, so a
      ' reset value is never written.
      tempGuid = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWID", tempGuid) Then
        Me.BATCHWORKFLOWID = tempGuid
      End If


      tempGuid = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("NUMBERINGSCHEMEID", tempGuid) Then
        Me.NUMBERINGSCHEMEID = tempGuid
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", tempBoolean) Then
        Me.AUTOSAVEONROWCHANGE = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", tempBoolean) Then
        Me.CREATEEXCEPTIONBATCH = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("PURGEBATCH", tempBoolean) Then
        Me.PURGEBATCH = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATERECORDS", tempBoolean) Then
        Me.CHECKFORDUPLICATERECORDS = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS", tempBoolean) Then
        Me.BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("VALIDATEBATCH", tempBoolean) Then
        Me.VALIDATEBATCH = tempBoolean
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", tempBoolean) Then
        Me.CREATECONTROLREPORT = tempBoolean
      End If


      tempGuid = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("BATCHTYPECATALOGID", tempGuid) Then
        Me.BATCHTYPECATALOGID = tempGuid
      End If


      tempBoolean = False
      If dfi.TryGetValueForPropertyAssignment("IMPORTONLY", tempBoolean) Then
        Me.IMPORTONLY = tempBoolean
      End If


      ' The code is read as a Byte and cast by number to TEMPLATEUSECODEVALUES. Example: 1 becomes
      ' Batch_Entry_Only. A number above 3 is stored without a check.
      tempByte = 0
      If dfi.TryGetValueForPropertyAssignment("TEMPLATEUSECODE", tempByte) Then
        Me.TEMPLATEUSECODE = CType(tempByte, TEMPLATEUSECODEVALUES)
      End If


      tempString = Nothing
      If dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", tempString) Then
        Me.BATCHFIELDS = tempString
      End If


      tempObject = Nothing
      dffv = Nothing
      ' The collection value is read raw, and its Items member is reached through late binding, so
      ' the value must expose Items at run time.
      If dfi.TryGetValue("TEMPLATEPERMISSIONS", dffv) Then
        If dffv IsNot Nothing Then
          tempObject = dffv.Value

          If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
            tempObject = tempObject.Items

            ' When Items is Nothing, TEMPLATEPERMISSIONS keeps its previous array rather than
            ' being cleared.
            If tempObject IsNot Nothing Then
              Dim dataList As New List(Of TEMPLATEPERMISSIONS_DATAITEM)
              ' Each child item becomes a new TEMPLATEPERMISSIONS_DATAITEM filled by that class's
              ' SetValues, and the source order is kept.
              For Each dfiChild As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In tempObject
                Dim dataItem As New TEMPLATEPERMISSIONS_DATAITEM
                dataItem.SetValues(dfiChild)
                dataList.Add(dataItem)
              Next
              tempObject = dataList.ToArray
              Me.TEMPLATEPERMISSIONS = CType(tempObject, TEMPLATEPERMISSIONS_DATAITEM())
            End If
          End If
        End If
      End If


      tempObject = Nothing
      dffv = Nothing
      ' Handled in the same way as TEMPLATEPERMISSIONS, using CUSTOMIZEPERMISSIONS_DATAITEM for
      ' each child.
      If dfi.TryGetValue("CUSTOMIZEPERMISSIONS", dffv) Then
        If dffv IsNot Nothing Then
          tempObject = dffv.Value

          If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
            tempObject = tempObject.Items

            If tempObject IsNot Nothing Then
              Dim dataList As New List(Of CUSTOMIZEPERMISSIONS_DATAITEM)
              For Each dfiChild As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In tempObject
                Dim dataItem As New CUSTOMIZEPERMISSIONS_DATAITEM
                dataItem.SetValues(dfiChild)
                dataList.Add(dataItem)
              Next
              tempObject = dataList.ToArray
              Me.CUSTOMIZEPERMISSIONS = CType(tempObject, CUSTOMIZEPERMISSIONS_DATAITEM())
            End If
          End If
        End If
      End If


      tempGuid = Guid.Empty
      If dfi.TryGetValueForPropertyAssignment("SITEID", tempGuid) Then
        Me.SITEID = tempGuid
      End If


      tempObject = Nothing
      dffv = Nothing
      ' The threshold is read raw because it may arrive as text. A string is converted with
      ' DataListUtility.DataListStringValueToInt, and any other type is assigned through
      ' late-bound conversion.
      If dfi.TryGetValue("AUTOMATCHTHRESHOLD", dffv) Then
        If dffv IsNot Nothing Then
          tempObject = dffv.Value

          ' Nothing and DBNull leave the threshold as it was, which is 0 on a new instance.
          If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
            If TypeOf tempObject Is String Then
              Me.AUTOMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(tempObject))
            Else
              Me.AUTOMATCHTHRESHOLD = tempObject
            End If
          End If
        End If
      End If


      tempObject = Nothing
      dffv = Nothing
      ' Handled in the same way as AUTOMATCHTHRESHOLD.
      If dfi.TryGetValue("OVERALLMATCHTHRESHOLD", dffv) Then
        If dffv IsNot Nothing Then
          tempObject = dffv.Value

          If tempObject IsNot Nothing AndAlso tempObject IsNot DBNull.Value Then
            If TypeOf tempObject Is String Then
              Me.OVERALLMATCHTHRESHOLD = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(tempObject))
            Else
              Me.OVERALLMATCHTHRESHOLD = tempObject
            End If
          End If
        End If
      End If

    End Sub 'SetValues


    ''' <summary>
    ''' Writes the form fields in a fixed order, skipping values that are Nothing. NAME, DESCRIPTION
    ''' and the other scalars are copied directly, while each permission array is turned into an
    ''' array of child items. BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS is not among the written
    ''' fields.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim tempObject As Object = Nothing

      Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      tempObject = Me.NAME
      dfi.SetValueIfNotNull("NAME", tempObject)
      tempObject = Me.DESCRIPTION
      dfi.SetValueIfNotNull("DESCRIPTION", tempObject)
      tempObject = Me.BATCHWORKFLOWID
      dfi.SetValueIfNotNull("BATCHWORKFLOWID", tempObject)
      tempObject = Me.NUMBERINGSCHEMEID
      dfi.SetValueIfNotNull("NUMBERINGSCHEMEID", tempObject)
      tempObject = Me.AUTOSAVEONROWCHANGE
      dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", tempObject)
      tempObject = Me.CREATEEXCEPTIONBATCH
      dfi.SetValueIfNotNull("CREATEEXCEPTIONBATCH", tempObject)
      tempObject = Me.PURGEBATCH
      dfi.SetValueIfNotNull("PURGEBATCH", tempObject)
      tempObject = Me.CHECKFORDUPLICATERECORDS
      dfi.SetValueIfNotNull("CHECKFORDUPLICATERECORDS", tempObject)
      tempObject = Me.VALIDATEBATCH
      dfi.SetValueIfNotNull("VALIDATEBATCH", tempObject)
      tempObject = Me.CREATECONTROLREPORT
      dfi.SetValueIfNotNull("CREATECONTROLREPORT", tempObject)
      tempObject = Me.BATCHTYPECATALOGID
      dfi.SetValueIfNotNull("BATCHTYPECATALOGID", tempObject)
      tempObject = Me.IMPORTONLY
      dfi.SetValueIfNotNull("IMPORTONLY", tempObject)
      ' The non-nullable enum is boxed here, so it is never Nothing and is always written.
      tempObject = Me.TEMPLATEUSECODE
      dfi.SetValueIfNotNull("TEMPLATEUSECODE", tempObject)
      tempObject = Me.BATCHFIELDS
      dfi.SetValueIfNotNull("BATCHFIELDS", tempObject)
      tempObject = Me.TEMPLATEPERMISSIONS
      ' A Nothing array skips the conversion. tempObject then stays Nothing, and the
      ' TEMPLATEPERMISSIONS field is omitted from the item.
      If Not tempObject Is Nothing AndAlso Not tempObject Is DBNull.Value Then
        Dim dfiChildrenArray As Generic.List(Of DataFormItem) = New Generic.List(Of DataFormItem)
        For Each dataItem As TEMPLATEPERMISSIONS_DATAITEM In tempObject
          ' Each entry builds its own child item, holding ID, SYSTEMROLEID and GRANTORDENY.
          Dim dfiChild As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = dataItem.BuildDataFormItemForSave()
          dfiChildrenArray.Add(dfiChild)
        Next
        tempObject = dfiChildrenArray.ToArray
      End If

      dfi.SetValueIfNotNull("TEMPLATEPERMISSIONS", tempObject)
      tempObject = Me.CUSTOMIZEPERMISSIONS
      ' Same conversion for CUSTOMIZEPERMISSIONS. A Nothing array means no field is written.
      If Not tempObject Is Nothing AndAlso Not tempObject Is DBNull.Value Then
        Dim dfiChildrenArray As Generic.List(Of DataFormItem) = New Generic.List(Of DataFormItem)
        For Each dataItem As CUSTOMIZEPERMISSIONS_DATAITEM In tempObject
          Dim dfiChild As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = dataItem.BuildDataFormItemForSave()
          dfiChildrenArray.Add(dfiChild)
        Next
        tempObject = dfiChildrenArray.ToArray
      End If

      dfi.SetValueIfNotNull("CUSTOMIZEPERMISSIONS", tempObject)
      tempObject = Me.SITEID
      dfi.SetValueIfNotNull("SITEID", tempObject)
      tempObject = Me.AUTOMATCHTHRESHOLD
      dfi.SetValueIfNotNull("AUTOMATCHTHRESHOLD", tempObject)
      tempObject = Me.OVERALLMATCHTHRESHOLD
      dfi.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", tempObject)
      Return dfi
    End Function 'BuildDataFormItemForSave

    '--BlackbaudTag - Add custom code here
    'Begin Custom Code - override SetValuesFromDataFormItem
    Public Overloads Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      ' Sends the base class's DataFormItem entry point through SetValues, so the same
      ' field-by-field rules apply however a load is started.
      SetValues(dataFormItem)
    End Sub

    'End Custom Code - override SetValuesFromDataFormItem

  End Class 'BatchTemplateAddFormData

End Namespace
