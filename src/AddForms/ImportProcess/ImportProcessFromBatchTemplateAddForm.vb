' Loads the starting field values of one add form, identified by a fixed spec GUID, through the
' supplied web service provider. Callers either pass a context record ID, which is placed on a
' fresh load request, or build and adjust a request themselves with CreateLoadRequest and hand it
' to the second LoadData overload, so both paths end in the same typed fetch.
Imports System.CodeDom.Compiler
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy

Namespace AddForms.ImportProcess
<GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")>  _
Public NotInheritable Class ImportProcessFromBatchTemplateAddForm
    Private Shared ReadOnly _specId As System.Guid = New System.Guid("f37341d4-87b8-49af-845c-5b481c0fe1d1")
    
    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, since every member is
    ''' shared.
    ''' </summary>
    Private Sub New()
        
    End Sub
    
    Public Shared ReadOnly Property SpecId() As System.Guid
        Get
            Return _specId
        End Get
    End Property
    
    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
        Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function
    
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal contextRecordId As String) As ImportProcessFromBatchTemplateAddFormData
        Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
        
        request.ContextRecordID = contextRecordId
        
        Return LoadData(provider, request)
    End Function
    
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As ImportProcessFromBatchTemplateAddFormData
        Return DataFormServices.GetFormData(Of ImportProcessFromBatchTemplateAddFormData)(provider, request)
    End Function
End Class
End Namespace
