Option Explicit On
Option Strict On

Namespace EditForms.Batch

    ''' <summary>
    ''' Static entry point for edit form 4. It holds the spec ID and builds load requests whose
    ''' replies are read as BatchCommitProcessParameterEditForm4Data.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchCommitProcessParameterEditForm4

        ''' <summary>
        ''' Identifies form 4 on the server. It differs from the IDs of forms 2 and 3, so each
        ''' wrapper loads its own form.
        ''' </summary>
        Private Shared ReadOnly _specId As Guid = New Guid("336fa4e4-2fc9-4869-b338-e1c75a83c43c")

        ''' <summary>
        ''' Private so the class is never instantiated; every member is Shared.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary> 
        ''' The data form ID associated with this data form.
        ''' </summary> 
        Public Shared ReadOnly Property SpecId() As Guid
            Get
                Return _specId
            End Get
        End Property

        ''' <summary>
        ''' Creates a new DataFormLoadRequest for the BatchCommitProcessParameterEditForm4 data form.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <returns>a new DataFormLoadRequest instance</returns>
        Public Shared Function CreateLoadRequest(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider) _
            As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest

            Return Blackbaud.AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)

        End Function

        ''' <summary>
        ''' Loads a BatchCommitProcessParameterEditForm4Data object with data from the Blackbaud server.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <param name="recordID">The ID of a particular CommitProcessParameter record to load, or null to load the form with default values.</param>
        ''' <returns>A BatchCommitProcessParameterEditForm4Data object.</returns>
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
            ByVal recordID As String) As BatchCommitProcessParameterEditForm4Data

            Dim request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = CreateLoadRequest(provider)
            ' A null recordID loads the form's default values instead of a stored record.
            request.RecordID = recordID
            Return LoadData(provider, request)

        End Function

        ''' <summary>
        ''' Loads a BatchCommitProcessParameterEditForm4Data object using the specified DataFormLoadRequest instance.
        ''' </summary>
        ''' <param name="provider">The AppFxWebServiceProvider instance to be used for this request.</param>
        ''' <param name="request">A DataFormLoadRequest instance.</param>
        ''' <returns>A BatchCommitProcessParameterEditForm4Data object.</returns>
        Public Shared Function LoadData(ByVal provider As Blackbaud.AppFx.WebAPI.AppFxWebServiceProvider, _
            ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As BatchCommitProcessParameterEditForm4Data

            Return Blackbaud.AppFx.WebAPI.DataFormServices.GetFormData(Of BatchCommitProcessParameterEditForm4Data)(provider, request)
        End Function

    End Class

End Namespace
