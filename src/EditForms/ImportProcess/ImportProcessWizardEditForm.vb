' Loads the stored values of one data form, fixed by the spec GUID below, through the AppFx web
' API and returns them typed as ImportProcessWizardEditFormData. CreateLoadRequest builds a
' request bound to that spec. The record-ID overload of LoadData fills that request in before
' handing it to the request overload, which does the actual fetch.
#Region "Framework Namespaces"
Imports System
#End Region

Imports System.CodeDom.Compiler
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports System.Xml.Serialization

Namespace EditForms.ImportProcess
'''<summary>
'''Represents a generated edit form spec.
'''</summary>
<GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class ImportProcessWizardEditForm
	
	''' <summary>
	''' The constructor is private and every member is Shared, so the class only groups these calls
	''' and is never instantiated.
	''' </summary>
	Private Sub New()
		
		MyBase.New
	End Sub
	
	Private Shared ReadOnly _specId As System.Guid = New System.Guid("9FAAB9D0-B2F3-4BCF-9915-6B2A87F8B6F2")
	
	Public Shared ReadOnly Property SpecId() As System.Guid
		Get
			Return _specId
		End Get
	End Property
	
	Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
		Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
	End Function
	
	Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal recordID As String) As ImportProcessWizardEditFormData
		Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
        ' The record ID is the only field set here; callers needing other request settings should
        ' build the request themselves with CreateLoadRequest and call the other LoadData
        ' overload.
        request.RecordID = recordID
		Return LoadData(provider, request)
	End Function
	
	Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As ImportProcessWizardEditFormData
		Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of ImportProcessWizardEditFormData)(provider, request)
	End Function
End Class
End Namespace
