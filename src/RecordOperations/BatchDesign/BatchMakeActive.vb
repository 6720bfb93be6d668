Option Strict On

Namespace RecordOperations.BatchDesign

    '''<summary>Provides methods for executing the BatchMakeActive record operation of the Batch business object.</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchMakeActive
        
        ''' <summary>
        ''' The spec ID for this record operation. CreateRequest and GetPrompt both read it through
        ''' SpecId, so a change here retargets both the operation and its prompt.
        ''' </summary>
        Private Shared _specId As Guid = New Guid("9d2a94d0-8c79-4637-a364-375d6e467497")
        
        ''' <summary>
        ''' The private constructor blocks instances, since every member is Shared.
        ''' </summary>
        Private Sub New()
            'this class is not created or extended. it just holds static items
        End Sub
        
        Public Shared ReadOnly Property SpecId As Guid
            Get
                Return _specId
            End Get
        End Property
        
        Public Shared Function CreateRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.RecordOperationPerformRequest
            ' The returned request carries only the spec ID. The caller must set its ID before
            ' passing it to ExecuteOperation.
            Return Blackbaud.AppFx.WebAPI.RecordOpServices.CreateRecordOperationPerformRequest(provider, SpecId)
        End Function
        
        Public Shared Sub ExecuteOperation(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal recordID As String)
            Dim rpr As Blackbaud.AppFx.WebAPI.ServiceProxy.RecordOperationPerformRequest = CreateRequest(provider)
            ' Only ID is filled here. Every other field keeps what CreateRequest gave it.
            rpr.ID = recordID
            ExecuteOperation(provider, rpr)
        End Sub
        
        ''' <summary>
        ''' The string overload also ends here, so both paths make the same service call. Callers
        ''' that need request fields beyond ID build the request themselves and call this overload.
        ''' </summary>
        Public Shared Sub ExecuteOperation(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.RecordOperationPerformRequest)
            Blackbaud.AppFx.WebAPI.RecordOpServices.ExecuteOperation(provider, request)
        End Sub
        
        '''<summary>Loads prompt information for executing the record operation against a particular record.</summary>
        Public Shared Function GetPrompt(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal recordID As String) As String
            ' The prompt uses its own request type, keyed by the same spec ID as the operation.
            Dim roggpr As Blackbaud.AppFx.WebAPI.ServiceProxy.RecordOperationGetPromptRequest = Blackbaud.AppFx.WebAPI.RecordOpServices.CreateGetPromptRequest(provider, SpecId)
            roggpr.ID = recordID
            Dim reply As String = Blackbaud.AppFx.WebAPI.RecordOpServices.GetPrompt(provider, roggpr)
            Return reply
        End Function
        
    End Class
End Namespace
