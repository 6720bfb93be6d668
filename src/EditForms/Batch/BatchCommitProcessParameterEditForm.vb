Option Explicit On
Option Strict On

Imports Blackbaud.AppFx.EditForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes

Namespace EditForms.Batch
''' <summary>
''' This class contains all of the methods for loading data from the BatchCommitProcessParameterEditForm form.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchCommitProcessParameterEditForm

    ''' <summary>
    ''' Specification ID used by every load request this class builds and by
    ''' BatchCommitProcessParameterEditFormData.DataFormInstanceID.
    ''' </summary>
    Private Shared ReadOnly _specId As Guid = New Guid("d2708206-2c63-4ac7-a51e-191913337b46")

    ''' <summary>
    ''' Private so the class is never instantiated; it only exposes shared members.
    ''' </summary>
    Private Sub New()
    End Sub

	#Region " Properties "

    ''' <summary>The DataForm Specification ID for the BatchCommitProcessParameterEditForm form.</summary>
    Public Shared ReadOnly Property SpecId As Guid
        Get
            Return _specId
        End Get
    End Property

#End Region

    #Region " CreateLoadRequest functions "

    ''' <summary>
    ''' Creates a new Data Form load request.
    ''' </summary>
    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
        ' The request names the form but not the record; set RecordID before sending it.
        Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function
#End Region

    #Region " LoadData functions "

    ''' <summary>
    ''' Loads the Data Form data.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchCommitProcessParameterEditFormData
        Dim request As ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
        ' The record ID picks which batch's commit options are loaded.
        request.RecordID = recordID
        Return LoadData(provider, request)
    End Function

    ''' <summary>
    ''' Loads the Data Form data.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As BatchCommitProcessParameterEditFormData
        ' Returns typed data for this form. LoadData(provider, recordID) also ends here.
        Return DataFormServices.GetFormData(Of BatchCommitProcessParameterEditFormData)(provider, request)
    End Function


#End Region

End Class

End Namespace
