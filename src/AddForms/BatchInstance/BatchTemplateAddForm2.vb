' Converts between the display strings of the Template_Use_Code list and their enum members, and
' loads this add form's data through the AppFx web API. The string-based LoadData builds a request
' with CreateLoadRequest and sets its context record. It then passes that request to the
' request-based LoadData, which fetches and returns the typed data. Both loading paths identify
' the form by the same fixed spec id.
Imports System.CodeDom.Compiler
Imports Blackbaud

Namespace AddForms.BatchInstance
    Public NotInheritable Class BatchTemplateAddForm2Codes

    Private Sub New()

        MyBase.New()
    End Sub

    ''' <summary>
    ''' Retrieves the strings that represent all of the values in the Template_Use_Code constant list.
    ''' </summary>
    Public Shared Function TEMPLATEUSECODEVALUES_GetList() As String()

        ' Each string here is matched by exactly one Case in GetId and returned by GetDescription,
        ' so a new list value must be added in all three places to keep the round trip working.
        Return New String() {"Batch entry and import", "Batch entry only", "Import only", "System-defined"}
    End Function

    ''' <summary>
    ''' Retrieves the member field id associated with the provided description based on the Template_Use_Code constant list.
    ''' </summary>
    ''' <param name="description">A description defined in the Template_Use_Code constant list</param>
    Public Shared Function TEMPLATEUSECODEVALUES_GetId(ByVal description As String) As BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES
        ' Only the four strings from GetList match. For example, "Import only" returns
        ' Import_Only.
        Select Case description
            Case "Batch entry and import"
                Return BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
            Case "Batch entry only"
                Return BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Batch_Entry_Only
            Case "Import only"
                Return BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Import_Only
            Case "System-defined"
                Return BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.SystemDefined
        End Select

        ' Any description outside the list, including an empty string, ends here and raises an
        ' error rather than returning a default member.
        Throw New ArgumentOutOfRangeException("description")
    End Function

    ''' <summary>
    ''' Retrieves the description associated with the member field id based on the Template_Use_Code constant list.
    ''' </summary>
    ''' <param name="id">A member field id defined in the Template_Use_Code constant list</param>
    Public Shared Function TEMPLATEUSECODEVALUES_GetDescription(ByVal id As BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES) As String
        Select Case id
            Case BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import
                Return "Batch entry and import"
            Case BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Batch_Entry_Only
                Return "Batch entry only"
            Case BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Import_Only
                Return "Import only"
            Case BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.SystemDefined
                Return "System-defined"
        End Select

        ' An id that matches no listed member, such as an integer cast to the enum, yields an
        ' empty string instead of throwing, unlike GetId.
        Return String.Empty
    End Function

End Class

<GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
Public NotInheritable Class BatchTemplateAddForm2

    ''' <summary>
    ''' Both CreateLoadRequest and the loading overloads use this fixed id to tell the service which
    ''' form to load.
    ''' </summary>
    Private Shared ReadOnly _specId As New Guid("B96505D3-759D-4B1B-9DC4-01F5936018F5")

    ''' <summary>
    ''' The private constructor blocks instances, so callers use only the shared members.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    Public Shared ReadOnly Property SpecId() As Guid
        Get
            Return BatchTemplateAddForm2._specId
        End Get
    End Property

    Public Overloads Shared Function CreateLoadRequest(ByVal provider As AppFx.WebAPI.AppFxWebServiceProvider) As AppFx.WebAPI.ServiceProxy.DataFormLoadRequest
        Return AppFx.WebAPI.DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function

    Public Overloads Shared Function LoadData(ByVal provider As AppFx.WebAPI.AppFxWebServiceProvider, ByVal contextRecordId As String) As BatchTemplateAddForm2Data

        Dim request As AppFx.WebAPI.ServiceProxy.DataFormLoadRequest = BatchTemplateAddForm2.CreateLoadRequest(provider)
        ' The context record is set on the request before delegating, so the load targets that
        ' record.
        request.ContextRecordID = contextRecordId

        Return BatchTemplateAddForm2.LoadData(provider, request)
    End Function

    Public Overloads Shared Function LoadData(ByVal provider As AppFx.WebAPI.AppFxWebServiceProvider, ByVal request As AppFx.WebAPI.ServiceProxy.DataFormLoadRequest) As BatchTemplateAddForm2Data
        ' The service response is returned as a typed BatchTemplateAddForm2Data object.
        Return AppFx.WebAPI.DataFormServices.GetFormData(Of BatchTemplateAddForm2Data)(provider, request)
    End Function

End Class
End Namespace
