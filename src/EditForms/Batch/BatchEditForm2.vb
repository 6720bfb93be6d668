' Provides Shared access to one more AppFx edit form: it holds the form's spec ID, builds load
' requests for it and returns BatchEditForm2Data through DataFormServices.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms
Namespace EditForms.Batch

    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class BatchEditForm2

        Private Sub New()
            ' Do not allow insatnces of this class to be created.
        End Sub

        ''' <summary>
        ''' Guid parsing ignores letter case, so the lowercase text here works the same as
        ''' uppercase.
        ''' </summary>
        Private Shared ReadOnly _specId As New System.Guid("6b7cd4b4-abec-417d-86bf-02cb46ec86b6")

        Public Shared ReadOnly Property SpecId() As System.Guid
            Get
                Return BatchEditForm2._specId
            End Get
        End Property

        Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
            Return DataFormServices.CreateDataFormLoadRequest(provider, BatchEditForm2._specId)
        End Function

        ''' <summary>
        ''' The request is created for the spec ID first, then given the record ID, and passed to
        ''' the request-based overload.
        ''' </summary>
        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal recordID As String) As BatchEditForm2Data
            Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
            request.RecordID = recordID
            Return LoadData(provider, request)
        End Function

        Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As BatchEditForm2Data
            Return DataFormServices.GetFormData(Of BatchEditForm2Data)(provider, request)
        End Function
    End Class

End Namespace
