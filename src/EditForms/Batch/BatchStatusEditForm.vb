Imports System
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace EditForms.Batch

  ''' <summary>
  ''' Holds only shared members bound to one spec ID; the private constructor prevents instances.
  ''' </summary>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class BatchStatusEditForm
  
    ''' <summary>
    ''' CreateLoadRequest puts this ID on its requests, and BatchStatusEditFormData reports it as
    ''' DataFormInstanceID.
    ''' </summary>
    Private Shared ReadOnly _specId As Guid = New Guid("75708380-c4c5-4b20-9ed5-53dcdc24b850")

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property SpecId() As Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
      ' Reads the field directly; SpecId returns the same value.
      Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function

    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchStatusEditFormData
      Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
      ' The record ID is the only setting this overload changes after the request is built.
      request.RecordID = recordID
      ' Both LoadData overloads end in the same GetFormData call.
      Return LoadData(provider, request)
    End Function

    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As BatchStatusEditFormData
      ' The request is used as given, so the caller controls which spec ID and record ID it names.
      Return DataFormServices.GetFormData(Of BatchStatusEditFormData)(provider, request)
    End Function

  End Class

  ''' <summary>
  ''' Loads seven fields from the form but writes back only three of them.
  ''' </summary>
  <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class BatchStatusEditFormData
    Inherits Blackbaud.AppFx.WebAPI.EditFormData
  
    Private _OWNERID As System.Nullable(Of System.Guid)
    Private _BATCHWORKFLOWSTATENAME As System.String
    Private _BATCHWORKFLOWSTATEID As System.Nullable(Of System.Guid)
    Private _PREVIOUSOWNER As System.String
    Private _NEXTBATCHWORKFLOWTASKID As System.Nullable(Of System.Guid)
    Private _COMMENTS As System.String
    Private _CURRENTBATCHID As System.Nullable(Of System.Guid)
    
    Public Sub New()
      ' Passes Nothing as the record ID, for an object not yet bound to a stored record.
      MyBase.New(Nothing)
    End Sub

    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
      ' request.RecordID is read before reply is checked, so a Nothing request throws here.
      MyBase.New(request.RecordID)
      ' SetValues has no null test of its own, so a missing reply or DataFormItem is screened out
      ' here and leaves every property unset.
      If Not reply Is Nothing AndAlso Not reply.DataFormItem Is Nothing Then
        SetValues(reply.DataFormItem)
      End If
    End Sub

    Public Sub New(ByVal dfi As DataFormItem)
      ' The base's parameterless constructor runs implicitly; a Nothing item gives an empty
      ' object.
      If dfi Is Nothing = False Then Me.SetValues(dfi)
    End Sub

    Public Sub New(ByVal dataFormItemXml As String)
      ' MyBase picks the inherited String overload that takes XML text; this class overrides only
      ' the DataFormItem overload.
      MyBase.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub

    
    Public Property OWNERID() As System.Nullable(Of System.Guid)
      Get
        Return _OWNERID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._OWNERID = Value
      End Set
    End Property

    
    Public Property BATCHWORKFLOWSTATENAME() As System.String
      Get
        Return _BATCHWORKFLOWSTATENAME
      End Get
      Set(ByVal Value As System.String)
        Me._BATCHWORKFLOWSTATENAME = Value
      End Set
    End Property

    
    Public Property BATCHWORKFLOWSTATEID() As System.Nullable(Of System.Guid)
      Get
        Return _BATCHWORKFLOWSTATEID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._BATCHWORKFLOWSTATEID = Value
      End Set
    End Property

    
    Public Property PREVIOUSOWNER() As System.String
      Get
        Return _PREVIOUSOWNER
      End Get
      Set(ByVal Value As System.String)
        Me._PREVIOUSOWNER = Value
      End Set
    End Property

    
    Public Property NEXTBATCHWORKFLOWTASKID() As System.Nullable(Of System.Guid)
      Get
        Return _NEXTBATCHWORKFLOWTASKID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._NEXTBATCHWORKFLOWTASKID = Value
      End Set
    End Property

    
    Public Property COMMENTS() As System.String
      Get
        Return _COMMENTS
      End Get
      Set(ByVal Value As System.String)
        Me._COMMENTS = Value
      End Set
    End Property

    
    Public Property CURRENTBATCHID() As System.Nullable(Of System.Guid)
      Get
        Return _CURRENTBATCHID
      End Get
      Set(ByVal Value As System.Nullable(Of System.Guid))
        Me._CURRENTBATCHID = Value
      End Set
    End Property

    Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
      Get
        ' Matches the spec ID the shared helpers use, so loaded and saved data name the same form.
        Return BatchStatusEditForm.SpecId
      End Get
    End Property

    Public Overrides Function ToDataFormItem() As DataFormItem
      ' Each call builds a new item from the current property values.
      Return Me.BuildDataFormItemForSave
    End Function

    Friend Sub SetValues(ByVal dfi As DataFormItem)
      Dim rawValue As Object = Nothing
      Dim dfv As DataFormFieldValue = Nothing
      Dim tmpGuid As Guid = Nothing
      Dim tmpDateTime As DateTime = Nothing
      Dim tmpString As String = Nothing
      tmpGuid = Nothing
      ' Lookups run in field order, and each one assigns only on True, so fields missing from the
      ' item keep their current values.
      If dfi.TryGetValueForPropertyAssignment("OWNERID", tmpGuid) Then
        ' A found Guid, Guid.Empty included, gives OWNERID a value, so it will be written on save.
        OWNERID = tmpGuid
      End If
      tmpString = Nothing
      ' tmpString is reset before each string lookup so one field's text cannot carry into the
      ' next.
      If dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWSTATENAME", tmpString) Then
        BATCHWORKFLOWSTATENAME = tmpString
      End If
      tmpGuid = Nothing
      If dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWSTATEID", tmpGuid) Then
        BATCHWORKFLOWSTATEID = tmpGuid
      End If
      tmpString = Nothing
      If dfi.TryGetValueForPropertyAssignment("PREVIOUSOWNER", tmpString) Then
        PREVIOUSOWNER = tmpString
      End If
      tmpGuid = Nothing
      If dfi.TryGetValueForPropertyAssignment("NEXTBATCHWORKFLOWTASKID", tmpGuid) Then
        NEXTBATCHWORKFLOWTASKID = tmpGuid
      End If
      tmpString = Nothing
      If dfi.TryGetValueForPropertyAssignment("COMMENTS", tmpString) Then
        COMMENTS = tmpString
      End If
      tmpGuid = Nothing
      If dfi.TryGetValueForPropertyAssignment("CURRENTBATCHID", tmpGuid) Then
        CURRENTBATCHID = tmpGuid
      End If
    End Sub

    ''' <summary>
    ''' Only OWNERID, NEXTBATCHWORKFLOWTASKID and COMMENTS are written; the state name, state ID,
    ''' previous owner and current batch ID come in through SetValues but are not put into the saved
    ''' item.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As DataFormItem
      Dim dfi As New DataFormItem()
      Dim ValueForSave As Object = Nothing
      ' Boxing an unset Nullable gives Nothing, so SetValueIfNotNull omits it; a set value, even
      ' Guid.Empty, is written.
      ValueForSave = Me.OWNERID
      dfi.SetValueIfNotNull("OWNERID", ValueForSave)
      ValueForSave = Me.NEXTBATCHWORKFLOWTASKID
      dfi.SetValueIfNotNull("NEXTBATCHWORKFLOWTASKID", ValueForSave)
      ValueForSave = Me.COMMENTS
      dfi.SetValueIfNotNull("COMMENTS", ValueForSave)
      Return dfi
    End Function

    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
      ' Keeps the base DataFormItem path on the same SetValues mapping as the constructors.
      Me.SetValues(dataFormItem)
    End Sub

  End Class

End Namespace
