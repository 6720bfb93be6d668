Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx

Namespace RecordOperations.BatchDesign
	''' <summary>
	''' Record operation to mark a batch design as inactive.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
	Public NotInheritable Class BatchMakeInactive
		''' <summary>
		''' The private constructor means only the shared members are usable.
		''' </summary>
		Private Sub New()
		End Sub
		''' <summary>
		''' This ID ties the class to one server-side record operation. Every request built here
		''' carries it, so it alone decides which operation runs.
		''' </summary>
		Private Shared _specId As System.Guid = New System.Guid("{69167A62-FE84-49A7-8535-9EC527E23359}")
		''' <summary>
		''' The spec instance ID for the record operation, as defined in the Blackbaud Metadata Services API utility.
		''' </summary>
		Public Shared ReadOnly Property SpecId() As System.Guid
			Get
				Return _specId
			End Get
		End Property
		''' <summary>
		''' Creates a base service request for perform for the record operation.
		''' </summary>
		''' <param name="provider">An Application Framework Web service provider.</param>
		Public Shared Function CreateRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.RecordOperationPerformRequest
			' The request is returned unsent so callers can set further fields before handing it
			' to ExecuteOperation.
			Return RecordOpServices.CreateRecordOperationPerformRequest(provider, SpecId)
		End Function
		''' <summary>
		''' Executes the record operation against a single record.
		''' </summary>
		''' <param name="provider">An Application Framework Web service provider.</param>
		''' <param name="recordID">The ID of the record against which to perform the operation.</param>
		Public Shared Sub ExecuteOperation(ByVal provider As AppFxWebServiceProvider, ByVal recordID As System.String)
			Dim request As ServiceProxy.RecordOperationPerformRequest = CreateRequest(provider)
			' Only the ID is filled in. The record ID goes on exactly as given, with no check at
			' this level.
			request.ID = recordID
			ExecuteOperation(provider, request)
		End Sub
		''' <summary>
		''' Executes the record operation against a single record.
		''' </summary>
		''' <param name="provider">An Application Framework Web service provider.</param>
		''' <param name="request">The record operation request to send to the Web server. Use one of the CreateRequest() methods to create the request.</param>
		Public Shared Sub ExecuteOperation(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.RecordOperationPerformRequest)
			RecordOpServices.ExecuteOperation(provider, request)
		End Sub
		''' <summary>
		''' Gets the information that is displayed to the user when the record operation is attempted for a single record.
		''' </summary>
		''' <param name="provider">An Application Framework Web service provider.</param>
		''' <param name="recordID">The ID of the record against which to perform the operation.</param>
		Public Shared Function GetPrompt(ByVal provider As AppFxWebServiceProvider, ByVal recordID As System.String) As System.String
			' Fetching the prompt uses its own get-prompt request and does not perform the
			' operation.
			Dim request As ServiceProxy.RecordOperationGetPromptRequest = RecordOpServices.CreateGetPromptRequest(provider, SpecId)
			request.ID = recordID
			Return RecordOpServices.GetPrompt(provider, request)
		End Function
	End Class
End Namespace
