Imports Blackbaud.AppFx.WebAPI
Namespace EditForms.ImportProcess
<System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>
Public NotInheritable Class ImportProcessEditForm3
	
	Private Shared ReadOnly _specId As Guid
	
	Public Shared ReadOnly Property SpecId() As Guid
		Get
			Return ImportProcessEditForm3._specId
		End Get
	End Property
	
	Shared Sub New()
		' Fixed spec ID that every load request built by this class carries to name the edit form;
		' changing it sends loads to a different form.
		ImportProcessEditForm3._specId = New Guid("{dd17358c-6d31-4db7-b4cf-7f12c5d000ff}")
	End Sub
	
	Private Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''Creates a new <see cref="T:Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest"/> object for the ImportProcessEditForm3 edit form.
	'''</summary>
	Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
		Return DataFormServices.CreateDataFormLoadRequest(provider, ImportProcessEditForm3._specId)
	End Function
	
	'''<summary>
	'''Loads the edit form data for the ImportProcessEditForm3 edit form for the specified record ID and returns it.
	'''</summary>
	Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As ImportProcessEditForm3Data
		Dim ServiceProxyDataFormLoadRequest1 As ServiceProxy.DataFormLoadRequest = ImportProcessEditForm3.CreateLoadRequest(provider)
		' The record ID picks which record's saved form data is loaded.
		ServiceProxyDataFormLoadRequest1.RecordID = recordID
		Return ImportProcessEditForm3.LoadData(provider, ServiceProxyDataFormLoadRequest1)
	End Function
	
	'''<summary>
	'''Executes a data form load request for the ImportProcessEditForm3 edit form and returns the loaded data.
	'''</summary>
	Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As ImportProcessEditForm3Data
		' Requests built elsewhere should come from CreateLoadRequest so they carry this form's
		' spec ID.
		Return DataFormServices.GetFormData(Of ImportProcessEditForm3Data)(provider, request)
	End Function
	
End Class
End Namespace
