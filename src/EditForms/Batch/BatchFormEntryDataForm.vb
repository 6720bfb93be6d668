Option Strict Off
Option Explicit On

Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.CodeDom.Compiler

Namespace EditForms.Batch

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

    ''' <summary>
    ''' Shared so callers can build requests without an instance; the data class's
    ''' DataFormInstanceID returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property SpecId As System.Guid
      Get
        Return _specId
      End Get
    End Property

    ''' <summary>
    ''' Sets only the spec ID on the new request, so a caller can add more settings and then pass
    ''' the request to the request overload of LoadData.
    ''' </summary>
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

      ' The request is created first because the record ID is written onto the object this call
      ' returns.
      req = BatchFormEntryDataForm.CreateLoadRequest(provider)
      req.RecordID = recordID

      ' Delegates to the request overload so both entry points load through the same GetFormData
      ' call.
      Return BatchFormEntryDataForm.LoadData(provider, req)
    End Function

    Public Shared Function LoadData(
        ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
        ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) _
        As BatchFormEntryDataFormData

      ' No check is made on the request here, so whichever spec ID the caller's request names is
      ' what gets loaded into this type.
      Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchFormEntryDataFormData)(provider, request)
    End Function
  End Class
  
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> Partial Public NotInheritable Class BatchFormEntryDataFormData
    Inherits Blackbaud.AppFx.WebAPI.EditFormData

    ''' <summary>
    ''' Nullable, so "never set" stays distinct from Guid.Empty; that difference decides whether the
    ''' field goes into the saved item.
    ''' </summary>
    Private _CONTEXTID As System.Nullable (Of System.Guid)

    Public Sub New()
      ' Passes no record ID, unlike the reply constructor, which passes request.RecordID.
      MyBase.New(CStr(Nothing))
    End Sub

    ''' <summary>
    ''' The request must not be Nothing; a missing reply leaves CONTEXTID unset.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      MyBase.New(request.RecordID)

      ' Both checks matter because SetValues reads its item without a null test, so a reply with
      ' no DataFormItem would fail inside it.
      If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
        Me.SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
      MyBase.New()
      ' Same guard as the reply constructor: a Nothing item gives an empty object instead of an
      ' exception from SetValues.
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


    ''' <summary>
    ''' Ties this data object to the same spec ID that the shared load helpers put on their
    ''' requests.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
      Get
        Return BatchFormEntryDataForm.SpecId
      End Get
    End Property

    ''' <summary>
    ''' A new item is built on each call, so changes to the returned item do not flow back into this
    ''' object.
    ''' </summary>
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

      ' guidVal starts as Guid.Empty but is copied only when the lookup returns True, so a failed
      ' lookup never writes Guid.Empty into CONTEXTID.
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
      ' Routes the base DataFormItem entry point to the same SetValues the constructors use, so
      ' every load path shares one field mapping.
      Me.SetValues (dataFormItem)
    End Sub
  End Class
  
End Namespace
