' Loads data for one data form, identified by a fixed spec GUID, through the AppFx web API and
' returns it as ImportProcessWizardAddFormData. The string overload builds a request with
' CreateLoadRequest, sets the context record, and passes it to the request overload. Callers who
' need other request settings can build and adjust the request themselves, then call that
' overload.
Option Explicit On

Imports Blackbaud.AppFx.WebAPI

Namespace AddForms.ImportProcess
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class ImportProcessWizardAddForm
	''' <summary>
	''' The private constructor stops instances being created, so callers use only the shared
	''' members.
	''' </summary>
	Private Sub New()
	End Sub
	
	Private Shared ReadOnly _specId As Guid = new Guid("10aacdf4-aa1a-4e29-9f4d-0a4eb23ff3db")
	Public Shared ReadOnly Property SpecId() As Guid
		Get
			Return _specId
		End Get
	End Property
	
	Public Shared Function CreateLoadRequest(provider as AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
		Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
	End Function
	
	Public Shared Function LoadData(provider as AppFxWebServiceProvider, contextRecordId as String) As ImportProcessWizardAddFormData
		Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
		' The context record ID goes on the request before it is sent, so the form data loads for
		' that record.
		request.ContextRecordID = contextRecordId

		Return LoadData(provider, request)
	End Function

	Public Shared Function LoadData(provider as AppFxWebServiceProvider, request as Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest ) As ImportProcessWizardAddFormData
		Return DataFormServices.GetFormData(Of ImportProcessWizardAddFormData)(provider, request)
	End Function
	
End Class
End Namespace
