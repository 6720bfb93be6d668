' Loads data for one data form, identified by a fixed spec GUID, through the AppFx web service
' API. The record-ID overload of LoadData builds a request with CreateLoadRequest, sets the record
' on it, and hands it to the request overload, which returns the result typed as
' RE7IntegrationGivingSummaryImportProcessEditFormData.
Option Strict On

Namespace EditForms.ImportProcess

    '''<summary>Provides methods for retrieving instances of the RE7IntegrationGivingSummaryImportProcessEditForm edit form.</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class RE7IntegrationGivingSummaryImportProcessEditForm
        
        ''' <summary>
        ''' Every request built by this class carries this form spec ID.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("5f48ee5c-3133-430c-b3ad-6220745a3109")
        
        Private Sub New()
            'this class is not created or extended. it just holds static items
        End Sub
        
        Public Shared ReadOnly Property SpecId As Guid
            Get
                Return _specId
            End Get
        End Property
        
        ''' <summary>
        ''' The returned request has only the provider and spec ID applied, so callers must set
        ''' RecordID before passing it to LoadData.
        ''' </summary>
        Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
            Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
        End Function
        
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal recordID As String) As RE7IntegrationGivingSummaryImportProcessEditFormData
            Dim dfrt As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
            ' The record ID is set here so the request names which record to load.
            dfrt.RecordID = recordID
            Return LoadData(provider, dfrt)
        End Function
        
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As RE7IntegrationGivingSummaryImportProcessEditFormData
            Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of RE7IntegrationGivingSummaryImportProcessEditFormData)(provider, request)
        End Function
        
    End Class
    
End Namespace
