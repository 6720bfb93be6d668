Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace EditForms.BatchInstance
    ''' <summary>
    ''' This class provides utility methods you can use to load and save data using the data form defined by the
    ''' following metadata specification: BG Batch Template
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchTemplateEditForm
        Private Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Identifies the BG Batch Template form specification. Load requests built below are bound
        ''' to it.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("{6C699A9B-2606-4A68-8EF0-0487BE02E83C}")
        ''' <summary>
        ''' Use this property to get the ID used to identify the specification for this data form design.
        ''' </summary>
        Public Shared ReadOnly Property SpecId() As Guid
            Get
                Return _specId
            End Get
        End Property

        ''' <summary>
        '''Use this method to create a load request that is pre-set with information required to load the form data 
        '''by  using the data form defined by the specification with the id: {6C699A9B-2606-4A68-8EF0-0487BE02E83C}
        '''</summary>
        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As ServiceProxy.DataFormLoadRequest
            ' The request carries this form's SpecId, so it loads only BG Batch Template data.
            Return DataFormServices.CreateDataFormLoadRequest(provider, Global.FirstClassLibrary.EditForms.BatchInstance.BatchTemplateEditForm.SpecId)
        End Function

        ''' <summary>
        '''Use this method to load the form data when no data form instance has been created yet.
        '''</summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchTemplateEditFormData
            Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
            ' The record ID is the only value this overload sets. Use the request overload to send
            ' other settings.
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        ''' <summary>
        ''' Lets a caller load with a request it has prepared itself. The reply is typed as
        ''' BatchTemplateEditFormData.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As ServiceProxy.DataFormLoadRequest) As BatchTemplateEditFormData
            Return DataFormServices.GetFormData(Of BatchTemplateEditFormData)(provider, request)
        End Function

    End Class

End Namespace
