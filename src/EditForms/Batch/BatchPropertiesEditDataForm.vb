#Region " Generated Code "

#End Region

Imports System
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace EditForms.Batch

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

    ''' <summary>
    ''' Exposed so outside callers and the data class's DataFormInstanceID read the same value the
    ''' load helpers use.
    ''' </summary>
    Public Shared ReadOnly Property SpecId As System.Guid
      Get
        Return _specId
      End Get
    End Property

    ''' <summary>
    ''' Only the spec is set here; the record ID is left for the caller or for the recordID overload
    ''' of LoadData to fill in.
    ''' </summary>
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

      ' Created first because RecordID is set on this request object before the load runs.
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

      ' The request is used as given, so a caller-built request decides which spec ID and record
      ' ID are loaded.
      Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchPropertiesEditDataFormData)(provider, request)
    End Function
  End Class
  
  
  <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class BatchPropertiesEditDataFormData
    Inherits Blackbaud.AppFx.WebAPI.EditFormData
  
    ''' <summary>
    ''' String fields have no Nullable wrapper; Nothing serves as their unset state.
    ''' </summary>
    Private _BATCHNUMBER As System.String
    Private _DESCRIPTION As System.String
    ''' <summary>
    ''' Nullable value fields have no value until set, which lets the save step leave them out.
    ''' </summary>
    Private _OWNERID As System.Nullable(Of System.Guid)
    Private _PROJECTEDNUMBEROFRECORDS As System.Nullable(Of Int32)
    Private _PROJECTEDTOTALAMOUNT As System.Nullable(Of Decimal)
    Private _BATCHTEMPLATEID As System.Nullable(Of System.Guid)
    Private _DISPLAYTOTALAMOUNT As System.Nullable(Of Boolean)
    Private _CANCHANGEBATCHNUMBERS As System.Nullable(Of Boolean)
    Private _AUTOSAVEONROWCHANGE As System.Nullable(Of Boolean)
    Private _DISABLEADDNEWROW As System.Nullable(Of Boolean)
    
    Public Sub New()
      ' Passes Nothing as the record ID, for an object not yet tied to a stored record.
      MyBase.New(Nothing)
    End Sub

    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      ' request.RecordID is read before reply is checked, so request must not be Nothing even when
      ' reply is.
      MyBase.New(request.RecordID)
      ' SetValues dereferences its item without a check, so both a missing reply and a missing
      ' DataFormItem must be screened here.
      If Not reply Is Nothing AndAlso Not reply.DataFormItem Is Nothing Then
        SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As DataFormItem)
      ' With no explicit MyBase call, the base's parameterless constructor runs; a Nothing item
      ' leaves every property unset.
      If dfi Is Nothing = False Then Me.SetValues(dfi)
    End Sub

    Public Sub New(ByVal dataFormItemXml As String)
      ' MyBase selects the inherited String overload that takes XML text; this class overrides
      ' only the DataFormItem overload, which runs SetValues.
      MyBase.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub

    
    Public Property BATCHNUMBER() As System.String
      Get
        Return _BATCHNUMBER
      End Get
      Set(ByVal Value As System.String)
        Me._BATCHNUMBER = Value
      End Set
    End Property

    
    Public Property DESCRIPTION() As System.String
      Get
        Return _DESCRIPTION
      End Get
      Set(ByVal Value As System.String)
        Me._DESCRIPTION = Value
      End Set
    End Property

    
    Public Property OWNERID() As System.Nullable(Of System.Guid)
      Get
        Return _OWNERID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._OWNERID = Value
      End Set
    End Property

    
    ''' <summary>
    ''' Filled by SetValues through a raw-value branch rather than TryGetValueForPropertyAssignment,
    ''' so it accepts the count as text or as a typed value.
    ''' </summary>
    Public Property PROJECTEDNUMBEROFRECORDS() As System.Nullable(Of Int32)
      Get
        Return _PROJECTEDNUMBEROFRECORDS
      End Get
      Set(ByVal Value As System.Nullable(Of Int32))
        Me._PROJECTEDNUMBEROFRECORDS = Value
      End Set
    End Property

    
    Public Property PROJECTEDTOTALAMOUNT() As System.Nullable(Of Decimal)
      Get
        Return _PROJECTEDTOTALAMOUNT
      End Get
      Set(ByVal Value As System.Nullable(Of Decimal))
        Me._PROJECTEDTOTALAMOUNT = Value
      End Set
    End Property

    
    Public Property BATCHTEMPLATEID() As System.Nullable(Of System.Guid)
      Get
        Return _BATCHTEMPLATEID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._BATCHTEMPLATEID = Value
      End Set
    End Property

    
    Public Property DISPLAYTOTALAMOUNT() As System.Nullable(Of Boolean)
      Get
        Return _DISPLAYTOTALAMOUNT
      End Get
      Set(ByVal Value As System.Nullable(Of Boolean))
        Me._DISPLAYTOTALAMOUNT = Value
      End Set
    End Property

    
    Public Property CANCHANGEBATCHNUMBERS() As System.Nullable(Of Boolean)
      Get
        Return _CANCHANGEBATCHNUMBERS
      End Get
      Set(ByVal Value As System.Nullable(Of Boolean))
        Me._CANCHANGEBATCHNUMBERS = Value
      End Set
    End Property

    
    Public Property AUTOSAVEONROWCHANGE() As System.Nullable(Of Boolean)
      Get
        Return _AUTOSAVEONROWCHANGE
      End Get
      Set(ByVal Value As System.Nullable(Of Boolean))
        Me._AUTOSAVEONROWCHANGE = Value
      End Set
    End Property

    
    Public Property DISABLEADDNEWROW() As System.Nullable(Of Boolean)
      Get
        Return _DISABLEADDNEWROW
      End Get
      Set(ByVal Value As System.Nullable(Of Boolean))
        Me._DISABLEADDNEWROW = Value
      End Set
    End Property

    ''' <summary>
    ''' Reports BatchPropertiesEditDataForm.SpecId, matching the spec the shared helpers put on load
    ''' requests.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
      Get
        Return BatchPropertiesEditDataForm.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As DataFormItem
      ' A fresh item is built on every call, so edits to the returned item do not change this
      ' object.
      Return Me.BuildDataFormItemForSave
    End Function

    Friend Sub SetValues(ByVal dfi As DataFormItem)
      Dim tmpBool As Boolean = Nothing
      Dim rawValue As Object = Nothing
      Dim dfv As DataFormFieldValue = Nothing
      Dim tmpGuid As Guid = Nothing
      Dim tmpDateTime As DateTime = Nothing
      Dim tmpString As String = Nothing
      ' Each temp is reset just before its lookup, so every field starts from its type's default
      ' and no earlier field's value is reused.
      tmpString = Nothing
      ' A property is assigned only when its lookup returns True; fields absent from the item keep
      ' their current values, so a second SetValues call merges rather than replaces.
      If dfi.TryGetValueForPropertyAssignment("BATCHNUMBER", tmpString) Then
        BATCHNUMBER = tmpString
      End If
      tmpString = Nothing
      If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", tmpString) Then
        DESCRIPTION = tmpString
      End If
      tmpGuid = Nothing
      If dfi.TryGetValueForPropertyAssignment("OWNERID", tmpGuid) Then
        ' A found Guid, Guid.Empty included, becomes a Nullable with a value, so the save step
        ' will send it.
        OWNERID = tmpGuid
      End If
      rawValue = Nothing
      dfv = Nothing
      ' TryGetValue yields the field wrapper, so the raw value can be inspected before any
      ' conversion.
      If dfi.TryGetValue("PROJECTEDNUMBEROFRECORDS", dfv) Then
        If Not (dfv Is Nothing) Then
          rawValue = dfv.Value
          ' Nothing and DBNull both leave the property unchanged; for example, a stored 100 stays
          ' 100 when the item holds DBNull.Value.
          If rawValue IsNot Nothing AndAlso rawValue IsNot DBNull.Value Then
            If TypeOf rawValue Is String Then
              ' Text is converted with DataListUtility.DataListStringValueToInt; every other
              ' non-null value takes the cast in the Else branch.
              PROJECTEDNUMBEROFRECORDS = DataListUtility.DataListStringValueToInt(CType(rawValue, String))
            Else
              ' rawValue is known to be non-null here, so the inner If always takes the
              ' CType(rawValue, Int32?) branch.
              PROJECTEDNUMBEROFRECORDS = CType(If(rawValue Is Nothing, CType(Nothing, Int32?), CType(rawValue, Int32?)), Int32?)
            End If
          End If
        End If
      End If
      rawValue = Nothing
      dfv = Nothing
      ' Same raw-value handling as PROJECTEDNUMBEROFRECORDS, with DataListStringValueToDec and
      ' Decimal? in place of the integer conversions.
      If dfi.TryGetValue("PROJECTEDTOTALAMOUNT", dfv) Then
        If Not (dfv Is Nothing) Then
          rawValue = dfv.Value
          If rawValue IsNot Nothing AndAlso rawValue IsNot DBNull.Value Then
            If TypeOf rawValue Is String Then
              PROJECTEDTOTALAMOUNT = DataListUtility.DataListStringValueToDec(CType(rawValue, String))
            Else
              PROJECTEDTOTALAMOUNT = CType(If(rawValue Is Nothing, CType(Nothing, [Decimal]?), CType(rawValue, [Decimal]?)), [Decimal]?)
            End If
          End If
        End If
      End If
      tmpGuid = Nothing
      If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", tmpGuid) Then
        BATCHTEMPLATEID = tmpGuid
      End If
      tmpBool = Nothing
      ' tmpBool is a plain Boolean reset to False, so a found value is stored as a Nullable
      ' holding True or False.
      If dfi.TryGetValueForPropertyAssignment("DISPLAYTOTALAMOUNT", tmpBool) Then
        DISPLAYTOTALAMOUNT = tmpBool
      End If
      tmpBool = Nothing
      If dfi.TryGetValueForPropertyAssignment("CANCHANGEBATCHNUMBERS", tmpBool) Then
        CANCHANGEBATCHNUMBERS = tmpBool
      End If
      tmpBool = Nothing
      If dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", tmpBool) Then
        AUTOSAVEONROWCHANGE = tmpBool
      End If
      tmpBool = Nothing
      If dfi.TryGetValueForPropertyAssignment("DISABLEADDNEWROW", tmpBool) Then
        DISABLEADDNEWROW = tmpBool
      End If
    End Sub

    ''' <summary>
    ''' Seven of the ten properties are written; BATCHTEMPLATEID, DISPLAYTOTALAMOUNT and
    ''' CANCHANGEBATCHNUMBERS are filled by SetValues but never put into the saved item.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As DataFormItem
      Dim dfi As New DataFormItem()
      Dim ValueForSave As Object = Nothing
      ' ValueForSave is Object, so each Nullable is boxed; one without a value boxes to Nothing,
      ' and SetValueIfNotNull leaves that field out, as it does for a String that is Nothing.
      ValueForSave = Me.BATCHNUMBER
      dfi.SetValueIfNotNull("BATCHNUMBER", ValueForSave)
      ValueForSave = Me.DESCRIPTION
      dfi.SetValueIfNotNull("DESCRIPTION", ValueForSave)
      ValueForSave = Me.OWNERID
      dfi.SetValueIfNotNull("OWNERID", ValueForSave)
      ' A count set to 0 boxes to a real Int32 and is written, unlike a count that was never set.
      ValueForSave = Me.PROJECTEDNUMBEROFRECORDS
      dfi.SetValueIfNotNull("PROJECTEDNUMBEROFRECORDS", ValueForSave)
      ValueForSave = Me.PROJECTEDTOTALAMOUNT
      dfi.SetValueIfNotNull("PROJECTEDTOTALAMOUNT", ValueForSave)
      ValueForSave = Me.AUTOSAVEONROWCHANGE
      dfi.SetValueIfNotNull("AUTOSAVEONROWCHANGE", ValueForSave)
      ValueForSave = Me.DISABLEADDNEWROW
      dfi.SetValueIfNotNull("DISABLEADDNEWROW", ValueForSave)
      Return dfi
    End Function

    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
      ' Sends the base DataFormItem entry point to SetValues, the same mapping the constructors
      ' use.
      Me.SetValues(dataFormItem)
    End Sub

  End Class

End Namespace
