' Loads and holds the batch field options edit form over the AppFx web service, using two
' cooperating classes. The shared helper class builds a load request tagged with the spec ID, sets
' the record ID and asks DataFormServices.GetFormData for a typed BatchFieldOptionsEditFormData.
' The data class fills its six nullable fields from a DataFormItem through SetValues, whichever
' constructor or override is used. Saving goes the other way through ToDataFormItem, which writes
' back only BATCHFIELDS and CREATECUSTOMBATCH. Both classes report the same spec ID, through
' SpecId and DataFormInstanceID.
Option Strict Off
Option Explicit On

Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.CodeDom.Compiler

Namespace EditForms.Batch

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFieldOptionsEditForm

    ''' <summary>
    ''' Load requests carry this spec ID and DataFormInstanceID reports it, so the request and the
    ''' data class always name the same form.
    ''' </summary>
    Private Shared ReadOnly _specId As System.Guid = New System.Guid("9c9f3bf2-37d4-4fe9-a418-d9735dfb2970")

    ''' <summary>
    ''' The constructor is private and every member is Shared, so the class cannot be instantiated.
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

      ' The returned request names the form but has no record ID yet; LoadData sets it before
      ' sending.
      Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, BatchFieldOptionsEditForm.SpecId)
    End Function

    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal recordID As String) _
        As BatchFieldOptionsEditFormData

      Dim req As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

      req = BatchFieldOptionsEditForm.CreateLoadRequest(provider)
      ' This overload does no validation of its own, so whatever ID is given, including Nothing,
      ' goes into the request as it stands.
      req.RecordID = recordID

      Return BatchFieldOptionsEditForm.LoadData(provider, req)
    End Function

    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) _
        As BatchFieldOptionsEditFormData

      ' The provider carries the request to the service, and the reply comes back as the typed
      ' data class.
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
      ' CStr(Nothing) ties the call to the base constructor that takes a String record ID. A blank
      ' form therefore starts with no record ID and all six properties set to Nothing.
      MyBase.New(CStr(Nothing))
    End Sub

    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      ' The record ID comes from the request, so request must not be Nothing. A Nothing reply or a
      ' reply with no item leaves every property Nothing and raises no error.
      MyBase.New(request.RecordID)

      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      If dfi IsNot Nothing Then Me.SetValues(dfi)
    End Sub

    Public Sub New(ByVal dataFormItemXml As String)
      MyBase.New()
      ' The XML string goes to the inherited string overload of SetValuesFromDataFormItem, not
      ' directly to SetValues.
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
      ' The save path builds a fresh item from the current property values; it does not reuse any
      ' item the form was loaded from.
      Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' Each field is read on its own, and its property is assigned only when the read succeeds, so
    ''' a field missing from dfi keeps the value the property already had. dfi must not be Nothing.
    ''' </summary>
    Friend Sub SetValues(dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Dim _val As Object = Nothing
      Dim fldVal As DataFormFieldValue = Nothing
      Dim blnVal As Boolean
      Dim guidVal As Guid
      Dim strVal As String = Nothing

      Dim isSet As Boolean

      ' Each local is reset to a default before its read, so a value from an earlier field cannot
      ' carry into a later one.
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

      ' TEMPLATEUSECODE is read as a raw field value rather than through typed assignment, because
      ' it may arrive either as a string or as a boxed number.
      isSet = dfi.TryGetValue("TEMPLATEUSECODE", fldVal)

      If isSet Then
        If fldVal IsNot Nothing Then
          _val = fldVal.Value
          ' A Nothing or DBNull value leaves TEMPLATEUSECODE unchanged.
          If _val IsNot Nothing AndAlso _val IsNot DBNull.Value Then
            If TypeOf _val Is String Then
              Me.TEMPLATEUSECODE = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CStr(_val))
            else
              ' A boxed Integer 3 gives 3. A boxed Long 3 fails the Integer test and sets Nothing,
              ' which clears any earlier value.
              Me.TEMPLATEUSECODE = If(TypeOf _val Is Integer, CType(_val, Integer?), Nothing)
            End If
          End If
        End If
      End If

    End Sub

    Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
      Dim dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem()
      Dim _val As Object = Nothing

      _val = Me.BATCHFIELDS
      ' An empty Nullable boxes to Nothing, so an unset CREATECUSTOMBATCH reaches
      ' SetValueIfNotNull as Nothing. The other four properties are loaded but never written back
      ' here.
      dfi.SetValueIfNotNull("BATCHFIELDS", _val)
      _val = Me.CREATECUSTOMBATCH
      dfi.SetValueIfNotNull("CREATECUSTOMBATCH", _val)

      Return dfi
    End Function


    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
End Namespace
