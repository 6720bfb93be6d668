' Wraps one add form, identified by a fixed spec id, for callers that load its default data over
' the AppFx web API. CreateLoadRequest builds a request for that spec. The one-argument LoadData
' builds the request and then calls the two-argument overload, which returns the reply as a typed
' ModelingAndPropensityImportProcessAddFormData. The private constructor leaves only shared
' members, so the class is never instantiated.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace AddForms.ImportProcess

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Strongly-typed wrapper class for the ModelingAndPropensityImportProcess class.
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class ModelingAndPropensityImportProcessAddForm
    Private Shared ReadOnly _specId As Guid = New Guid("3db9c016-bf5b-42fe-9114-e9dc00484679")

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property SpecId As Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
      Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function

    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider) As ModelingAndPropensityImportProcessAddFormData
      Dim request As DataFormLoadRequest = CreateLoadRequest(provider)

      Return LoadData(provider, request)
    End Function

    ''' <summary>
    ''' Taking the request as a parameter lets a caller adjust a request from CreateLoadRequest
    ''' before the data is fetched.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As ModelingAndPropensityImportProcessAddFormData
      Return DataFormServices.GetFormData(Of ModelingAndPropensityImportProcessAddFormData)(provider, request)
    End Function

  End Class

End Namespace
