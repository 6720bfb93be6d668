' Loads data for one fixed data form spec through the AppFx web service: a load request is built
' for that spec, optionally given a context record ID, and passed to DataFormServices, which
' returns typed BatchDesignAddFormData.
Option Explicit On
Option Strict On

Imports System
Imports System.CodeDom.Compiler
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy

Namespace AddForms.BatchInstance
  <GeneratedCode("BBMetalWeb", "2011.8.2.0")> _
  Public NotInheritable Class BatchDesignAddForm
    ''' <summary>
    ''' The private constructor keeps the class from being instantiated, since all its members are
    ''' shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Every request built by this class targets this spec ID.
    ''' </summary>
    Private Shared ReadOnly _specId As Guid = New Guid("c256c315-0f95-4cac-bc81-c243956aa2c4")

    Public Shared ReadOnly Property SpecId() As Guid
      Get
        Return _specId
      End Get
    End Property

    Public Shared Function CreateLoadRequest(ByVal provider As AppFxWebServiceProvider) As DataFormLoadRequest
      Return DataFormServices.CreateDataFormLoadRequest(provider, _specId)
    End Function

    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal contextRecordId As String) As BatchDesignAddFormData
      Dim request As DataFormLoadRequest = CreateLoadRequest(provider)
      ' The context record ID goes onto the request before it is sent.
      request.ContextRecordID = contextRecordId
      Return LoadData(provider, request)
    End Function

    ''' <summary>
    ''' Callers can build a request with CreateLoadRequest, adjust it, and then pass it here.
    ''' </summary>
    Public Shared Function LoadData(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As BatchDesignAddFormData
      Return DataFormServices.GetFormData(Of BatchDesignAddFormData)(provider, request)
    End Function
  End Class
End Namespace
