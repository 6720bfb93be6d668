' Loads the default field values of the import-process add form from the web service.
' CreateLoadRequest builds a request tied to the fixed spec id, and LoadData sends it through
' DataFormServices.GetFormData to get typed form data. Compiled only when COMMIT is undefined.
#If Not COMMIT Then

Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy

Namespace AddForms.ImportProcess
  
  <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class ImportProcessAddForm
    
    Private Shared ReadOnly _specId As Guid = New Guid("a8f34abc-db9b-46c0-9283-34bf31be4df1")
    
    Private Sub New
      MyBase.New
    End Sub
    
    Public Shared ReadOnly Property SpecId() As Guid
      Get
        Return _specId
      End Get
    End Property
    
    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
      Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function
    
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider) As ImportProcessAddFormData
      Dim request As DataFormLoadRequest = ImportProcessAddForm.CreateLoadRequest(provider)
      Return ImportProcessAddForm.LoadData(provider, request)
    End Function
    
    ''' <summary>
    ''' Takes a caller-built request so it can be adjusted after CreateLoadRequest and before the
    ''' call.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As ImportProcessAddFormData
      Return DataFormServices.GetFormData(Of ImportProcessAddFormData)(provider, request)
    End Function
  End Class
End Namespace
#End If
