Option Strict Off
Option Explicit On

Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.CodeDom.Compiler

Namespace EditForms.Batch


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchEditForm2Data
    Inherits Blackbaud.AppFx.WebAPI.EditFormData

    Private _BATCHNUMBER As String
    Private _DESCRIPTION As String
    Private _OWNERID As System.Nullable (Of System.Guid)
    Private _PROJECTEDNUMBEROFRECORDS As System.Nullable (Of Integer)
    Private _PROJECTEDTOTALAMOUNT As System.Nullable (Of Decimal)
    Private _BATCHTEMPLATEID As System.Nullable (Of System.Guid)
    Private _DISPLAYTOTALAMOUNT As System.Nullable (Of Boolean)
    Private _CANCHANGEBATCHNUMBERS As System.Nullable (Of Boolean)
    Private _PROJECTEDTOTALAMOUNTDECIMAL As Decimal
    Private _AUTOSAVEONROWCHANGE As System.Nullable (Of Boolean)

    ''' <summary>
    ''' Creates an empty form with no record ID. CStr(Nothing) is a typed null string, which makes
    ''' the call bind to the String-taking base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New(CStr(Nothing))
    End Sub

    ''' <summary>
    ''' The request must not be Nothing, because RecordID is read before any check. A missing reply
    ''' or form item leaves every property at its default.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      MyBase.New(request.RecordID)

      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    ''' <summary>
    ''' A null item gives an empty form instead of an exception.
    ''' </summary>
    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      If dfi IsNot Nothing Then Me.SetValues(dfi)
    End Sub

    Public Sub New(ByVal dataFormItemXml As String)
      MyBase.New()
      ' A String argument binds to the XML overload inherited from EditFormData, not to the
      ' DataFormItem override below.
      Me.SetValuesFromDataFormItem (dataFormItemXml)
    End Sub

    Public Property BATCHNUMBER As String
      Get
      return Me._BATCHNUMBER
      End Get
      Set(value As String)
        Me._BATCHNUMBER = value
      End Set
    End Property
    
    Public Property DESCRIPTION As String
      Get
      return Me._DESCRIPTION
      End Get
      Set(value As String)
        Me._DESCRIPTION = value
      End Set
    End Property
    
    Public Property OWNERID As System.Nullable (Of System.Guid)
      Get
      return Me._OWNERID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._OWNERID = value
      End Set
    End Property
    
    Public Property PROJECTEDNUMBEROFRECORDS As System.Nullable (Of Integer)
      Get
      return Me._PROJECTEDNUMBEROFRECORDS
      End Get
      Set(value As System.Nullable (Of Integer))
        Me._PROJECTEDNUMBEROFRECORDS = value
      End Set
    End Property
    
    Public Property PROJECTEDTOTALAMOUNT As System.Nullable (Of Decimal)
      Get
      return Me._PROJECTEDTOTALAMOUNT
      End Get
      Set(value As System.Nullable (Of Decimal))
        Me._PROJECTEDTOTALAMOUNT = value
      End Set
    End Property
    
    Public Property BATCHTEMPLATEID As System.Nullable (Of System.Guid)
      Get
      return Me._BATCHTEMPLATEID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._BATCHTEMPLATEID = value
      End Set
    End Property
    
    Public Property DISPLAYTOTALAMOUNT As System.Nullable (Of Boolean)
      Get
      return Me._DISPLAYTOTALAMOUNT
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._DISPLAYTOTALAMOUNT = value
      End Set
    End Property
    
    Public Property CANCHANGEBATCHNUMBERS As System.Nullable (Of Boolean)
      Get
      return Me._CANCHANGEBATCHNUMBERS
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._CANCHANGEBATCHNUMBERS = value
      End Set
    End Property
    
    Public Property PROJECTEDTOTALAMOUNTDECIMAL() As Decimal
      Get
      return Me._PROJECTEDTOTALAMOUNTDECIMAL
      End Get
      Set(value As Decimal)
        Me._PROJECTEDTOTALAMOUNTDECIMAL = value
      End Set
    End Property

    
    Public Property AUTOSAVEONROWCHANGE As System.Nullable (Of Boolean)
      Get
      return Me._AUTOSAVEONROWCHANGE
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._AUTOSAVEONROWCHANGE = value
      End Set
    End Property


    ''' <summary>
    ''' Ties this data class to the BatchEditForm2 spec, so a save goes to that form.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
      Get
        Return BatchEditForm2.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' Copies only the fields found in the item. A field that is absent keeps its current value and
    ''' is not cleared, so calling this on a filled object merges the values.
    ''' </summary>
    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Dim _val As Object = Nothing
      Dim fldVal As DataFormFieldValue = Nothing
      Dim blnVal As Boolean
      Dim guidVal As Guid
      Dim strVal As String = Nothing

      Dim isSet As Boolean

      ' Reset before each lookup so a result from the previous field cannot carry over.
      strVal = Nothing
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", _
                                               strVal)
      If isSet Then
        Me.BATCHNUMBER = strVal
      End If


      strVal = Nothing
      isSet = dfi.TryGetValueForPropertyAssignment("DESCRIPTION", _
                                               strVal)
      If isSet Then
        Me.DESCRIPTION = strVal
      End If

      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("OWNERID", _
                                               guidVal)
      If isSet Then
        Me.OWNERID = guidVal
      End If

      _val = Nothing
      fldVal = Nothing

      ' Integer and decimal fields are read as raw values because the item may hold either text or
      ' a typed value.
      isSet = dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          ' A null or DBNull value leaves the property unchanged; it does not set it to Nothing.
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            ' Text values are parsed with the data list helpers, and typed values are unboxed
            ' directly.
            If TypeOf _val Is String Then
              Me.PROJECTEDNUMBEROFRECORDS = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(_val))
            else
              ' TryCast only unboxes an exact Integer. For example, a boxed Integer 12 gives 12,
              ' but a boxed Long 12 gives Nothing and clears the property.
              Me.PROJECTEDNUMBEROFRECORDS = If(TypeOf _val Is Integer, CType(_val, Integer?), Nothing)
            End If
          End If
        End If
      End If

      _val = Nothing
      fldVal = Nothing

      isSet = dfi.TryGetValue("PROJECTEDTOTALAMOUNT", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.PROJECTEDTOTALAMOUNT = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CStr(_val))
            else
              ' As above, only a boxed Decimal survives; a boxed Double 10.5 gives Nothing.
              Me.PROJECTEDTOTALAMOUNT = If(TypeOf _val Is Decimal, CType(_val, Decimal?), Nothing)
            End If
          End If
        End If
      End If

      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", _
                                               guidVal)
      If isSet Then
        Me.BATCHTEMPLATEID = guidVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", _
                                               blnVal)
      If isSet Then
        Me.DISPLAYTOTALAMOUNT = blnVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("CANCHANGEBATCHNUMBERS", _
                                               blnVal)
      If isSet Then
        Me.CANCHANGEBATCHNUMBERS = blnVal
      End If

      _val = Nothing
      fldVal = Nothing

      ' This property is a plain Decimal, so an absent or null value leaves it at 0.
      isSet = dfi.TryGetValue("PROJECTEDTOTALAMOUNTDECIMAL", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.PROJECTEDTOTALAMOUNTDECIMAL = Blackbaud.AppFx.DataListUtility.DataListStringValueToDec(CStr(_val))
            else
              ' CType uses Visual Basic conversion here, so a boxed Integer 5 becomes 5D. A value
              ' that cannot convert throws InvalidCastException instead of giving Nothing.
              Me.PROJECTEDTOTALAMOUNTDECIMAL = CType(_val, Decimal)
            End If
          End If
        End If
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", _
                                               blnVal)
      If isSet Then
        Me.AUTOSAVEONROWCHANGE = blnVal
      End If

    End Sub

    ''' <summary>
    ''' Only these six fields are written back. BATCHTEMPLATEID, DISPLAYTOTALAMOUNT,
    ''' CANCHANGEBATCHNUMBERS and PROJECTEDTOTALAMOUNTDECIMAL are loaded but never sent on save.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
      ' Assigning a Nullable with no value to an Object gives Nothing, so SetValueIfNotNull omits
      ' unset fields. An empty string is not Nothing and is still sent.
      Dim _val As Object = Nothing

      _val = Me.BATCHNUMBER
      dfi.SetValueIfNotNull("BATCHNUMBER", _val)
      _val = Me.DESCRIPTION
      dfi.SetValueIfNotNull("DESCRIPTION", _val)
      _val = Me.OWNERID
      dfi.SetValueIfNotNull("OWNERID", _val)
      _val = Me.PROJECTEDNUMBEROFRECORDS
      dfi.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", _val)
      _val = Me.PROJECTEDTOTALAMOUNT
      dfi.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", _val)
      _val = Me.AUTOSAVEONROWCHANGE
      dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", _val)

      Return dfi
    End Function


    ''' <summary>
    ''' Both the load paths and the base class's XML path end here, so the merge rule of SetValues
    ''' applies to all of them.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFieldOptionsEditForm

    ''' <summary>
    ''' Holds the ID of the edit form this class loads;
    ''' BatchFieldOptionsEditFormData.DataFormInstanceID returns it, so both classes always name the
    ''' same form.
    ''' </summary>
    Private Shared ReadOnly _specId As System.Guid = New System.Guid("9c9f3bf2-37d4-4fe9-a418-d9735dfb2970")

    ''' <summary>
    ''' Private so the class cannot be instantiated; it only groups shared load helpers.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property SpecId As System.Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) _
        As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, BatchFieldOptionsEditForm.SpecId)
    End Function

    ''' <summary>
    ''' Builds a load request for this form and fills in the record ID, so callers only need a
    ''' provider and a key.
    ''' </summary>
    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal recordID As String) _
        As BatchFieldOptionsEditFormData

      Dim req As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      req = BatchFieldOptionsEditForm.CreateLoadRequest(provider)
      ' The record ID is passed through unchanged; no check is made for null or empty text here.
      req.RecordID = recordID

      Return BatchFieldOptionsEditForm.LoadData(provider, req)
    End Function

    ''' <summary>
    ''' Use this overload when the request needs more settings than the record ID.
    ''' </summary>
    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) _
        As BatchFieldOptionsEditFormData

      Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchFieldOptionsEditFormData)(provider, request)
    End Function
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFieldOptionsEditFormData
    Inherits Blackbaud.AppFx.WebAPI.EditFormData

    Private _BATCHTYPECATALOGID As System.Nullable (Of System.Guid)
    Private _CUSTOMBATCH As System.Nullable (Of Boolean)
    Private _BATCHFIELDS As String
    Private _CREATECUSTOMBATCH As System.Nullable (Of Boolean)
    Private _BATCHTEMPLATEID As System.Nullable (Of System.Guid)
    Private _TEMPLATEUSECODE As System.Nullable (Of Integer)

    Public Sub New()
      MyBase.New(CStr(Nothing))
    End Sub

    ''' <summary>
    ''' The request must not be Nothing; a missing reply leaves all properties unset.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      MyBase.New(request.RecordID)

      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      If dfi IsNot Nothing Then Me.SetValues(dfi)
    End Sub

    ''' <summary>
    ''' Binds to the inherited String overload, which takes XML text.
    ''' </summary>
    Public Sub New(ByVal dataFormItemXml As String)
      MyBase.New()
      Me.SetValuesFromDataFormItem (dataFormItemXml)
    End Sub

    Public Property BATCHTYPECATALOGID As System.Nullable (Of System.Guid)
      Get
      return Me._BATCHTYPECATALOGID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._BATCHTYPECATALOGID = value
      End Set
    End Property
    
    Public Property CUSTOMBATCH As System.Nullable (Of Boolean)
      Get
      return Me._CUSTOMBATCH
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._CUSTOMBATCH = value
      End Set
    End Property
    
    Public Property BATCHFIELDS As String
      Get
      return Me._BATCHFIELDS
      End Get
      Set(value As String)
        Me._BATCHFIELDS = value
      End Set
    End Property
    
    Public Property CREATECUSTOMBATCH As System.Nullable (Of Boolean)
      Get
      return Me._CREATECUSTOMBATCH
      End Get
      Set(value As System.Nullable (Of Boolean))
        Me._CREATECUSTOMBATCH = value
      End Set
    End Property
    
    Public Property BATCHTEMPLATEID As System.Nullable (Of System.Guid)
      Get
      return Me._BATCHTEMPLATEID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._BATCHTEMPLATEID = value
      End Set
    End Property
    
    Public Property TEMPLATEUSECODE As System.Nullable (Of Integer)
      Get
      return Me._TEMPLATEUSECODE
      End Get
      Set(value As System.Nullable (Of Integer))
        Me._TEMPLATEUSECODE = value
      End Set
    End Property


    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
      Get
        Return BatchFieldOptionsEditForm.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' Only fields present in the item are copied; the others keep their current values.
    ''' </summary>
    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Dim _val As Object = Nothing
      Dim fldVal As DataFormFieldValue = Nothing
      Dim blnVal As Boolean
      Dim guidVal As Guid
      Dim strVal As String = Nothing

      Dim isSet As Boolean

      ' Reset before each lookup so a result from the previous field cannot carry over.
      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHTYPECATALOGID", _
                                               guidVal)
      If isSet Then
        Me.BATCHTYPECATALOGID = guidVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("CUSTOMBATCH", _
                                               blnVal)
      If isSet Then
        Me.CUSTOMBATCH = blnVal
      End If

      strVal = Nothing
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", _
                                               strVal)
      If isSet Then
        Me.BATCHFIELDS = strVal
      End If

      blnVal = false
      isSet = dfi.TryGetValueForPropertyAssignment("CREATECUSTOMBATCH", _
                                               blnVal)
      If isSet Then
        Me.CREATECUSTOMBATCH = blnVal
      End If

      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", _
                                               guidVal)
      If isSet Then
        Me.BATCHTEMPLATEID = guidVal
      End If

      _val = Nothing
      fldVal = Nothing

      isSet = dfi.TryGetValue("TEMPLATEUSECODE", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          ' A null or DBNull code leaves TEMPLATEUSECODE unchanged.
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.TEMPLATEUSECODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(_val))
            else
              ' TryCast only unboxes an exact Integer; any other numeric type gives Nothing and
              ' clears the property.
              Me.TEMPLATEUSECODE = If(TypeOf _val Is Integer, CType(_val, Integer?), Nothing)
            End If
          End If
        End If
      End If

    End Sub

    ''' <summary>
    ''' Only BATCHFIELDS and CREATECUSTOMBATCH are sent on save. The other four properties are
    ''' load-only, and unset Nullables are omitted.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
      Dim _val As Object = Nothing

      _val = Me.BATCHFIELDS
      dfi.SetValueIfNotNull("BATCHFIELDS", _val)
      _val = Me.CREATECUSTOMBATCH
      dfi.SetValueIfNotNull("CREATECUSTOMBATCH", _val)

      Return dfi
    End Function


    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFormEntryDataForm

    ''' <summary>
    ''' Returned by BatchFormEntryDataFormData.DataFormInstanceID, so both classes name the same
    ''' form.
    ''' </summary>
    Private Shared ReadOnly _specId As System.Guid = New System.Guid("b49e6592-da05-4c5a-ae2b-b7df321e9a6a")

    ''' <summary>
    ''' Private so only the shared members are usable.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property SpecId As System.Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) _
        As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, BatchFormEntryDataForm.SpecId)
    End Function

    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal recordID As String) _
        As BatchFormEntryDataFormData

      Dim req As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      req = BatchFormEntryDataForm.CreateLoadRequest(provider)
      req.RecordID = recordID

      Return BatchFormEntryDataForm.LoadData(provider, req)
    End Function

    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) _
        As BatchFormEntryDataFormData

      Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchFormEntryDataFormData)(provider, request)
    End Function
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFormEntryDataFormData
    Inherits Blackbaud.AppFx.WebAPI.EditFormData

    Private _CONTEXTID As System.Nullable (Of System.Guid)

    Public Sub New()
      MyBase.New(CStr(Nothing))
    End Sub

    ''' <summary>
    ''' The request must not be Nothing; a missing reply leaves CONTEXTID unset.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      MyBase.New(request.RecordID)

      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      If dfi IsNot Nothing Then Me.SetValues(dfi)
    End Sub

    ''' <summary>
    ''' Binds to the inherited String overload, which takes XML text.
    ''' </summary>
    Public Sub New(ByVal dataFormItemXml As String)
      MyBase.New()
      Me.SetValuesFromDataFormItem (dataFormItemXml)
    End Sub

    Public Property CONTEXTID As System.Nullable (Of System.Guid)
      Get
      return Me._CONTEXTID
      End Get
      Set(value As System.Nullable (Of System.Guid))
        Me._CONTEXTID = value
      End Set
    End Property


    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
      Get
        Return BatchFormEntryDataForm.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' CONTEXTID changes only when the item contains it; otherwise the current value stays.
    ''' </summary>
    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Dim _val As Object = Nothing
      Dim fldVal As DataFormFieldValue = Nothing
      Dim guidVal As Guid

      Dim isSet As Boolean

      guidVal = Guid.Empty
      isSet = dfi.TryGetValueForPropertyAssignment("CONTEXTID", _
                                               guidVal)
      If isSet Then
        Me.CONTEXTID = guidVal
      End If

    End Sub

    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
      Dim _val As Object = Nothing

      ' An unset CONTEXTID becomes Nothing when boxed, so it is left out of the saved item.
      _val = Me.CONTEXTID
      dfi.SetValueIfNotNull("CONTEXTID", _val)

      Return dfi
    End Function


    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchPropertiesEditDataForm

    ''' <summary>
    ''' Used by the shared load helpers below to choose which form the service loads.
    ''' </summary>
    Private Shared ReadOnly _specId As System.Guid = New System.Guid("1e4a21e2-2a29-44ab-8f65-83f3037c98f8")

    ''' <summary>
    ''' Private so only the shared members are usable.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property SpecId As System.Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) _
        As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, BatchPropertiesEditDataForm.SpecId)
    End Function

    ''' <summary>
    ''' Builds a request for this form's spec and sets the record ID before loading.
    ''' </summary>
    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal recordID As String) _
        As BatchPropertiesEditDataFormData

      Dim req As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      req = BatchPropertiesEditDataForm.CreateLoadRequest(provider)
      req.RecordID = recordID

      Return BatchPropertiesEditDataForm.LoadData(provider, req)
    End Function

    ''' <summary>
    ''' Use this overload when the request needs more settings than the record ID.
    ''' </summary>
    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) _
        As BatchPropertiesEditDataFormData

      Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchPropertiesEditDataFormData)(provider, request)
    End Function
  End Class
  
End Namespace
