' Stand-in for the CRM client library that FirstClassLibrary imports (not to be had here):
' the provider, the services that build and send the generated wrappers' requests, and the
' base classes of the wrappers' data classes.
Imports System.Globalization
Imports System.Net
Imports System.Reflection
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace Blackbaud.AppFx.WebAPI

    Public Class AppFxWebServiceProvider
        Public Sub New(ByVal url As String, ByVal databaseName As String, ByVal applicationName As String)
            Me.Url = url
            Me.Database = databaseName
            Me.ApplicationName = applicationName
        End Sub

        Public Property Url As String
        Public Property Database As String
        Public Property ApplicationName As String
        Public Property Credentials As ICredentials

        Public Function CreateWebService() As AppFxWebService
            Return New AppFxWebService With {.Url = Url, .Credentials = Credentials, .PreAuthenticate = True}
        End Function

        Public Function CreateClientAppInfoHeader() As ClientAppInfoHeader
            Return New ClientAppInfoHeader With {.ClientAppName = ApplicationName, .REDatabaseToUse = Database}
        End Function
    End Class

    Public Delegate Function DataListRowFactoryDelegate(Of T)(ByVal rowValues As String()) As T

    Public NotInheritable Class DataFormServices
        Private Sub New()
        End Sub

        Public Shared Function CreateDataFormLoadRequest(ByVal provider As AppFxWebServiceProvider, ByVal formId As Guid) As DataFormLoadRequest
            Return New DataFormLoadRequest With {.ClientAppInfo = provider.CreateClientAppInfoHeader(), .FormID = formId}
        End Function

        ''' <summary>
        ''' Loads the form and builds T through its (reply, request) constructor, or through its
        ''' (reply) constructor where it has no such one, as view form data.
        ''' </summary>
        Public Shared Function GetFormData(Of T)(ByVal provider As AppFxWebServiceProvider, ByVal request As DataFormLoadRequest) As T
            Dim reply = provider.CreateWebService().DataFormLoad(request)
            Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
            Dim args As Object() = {reply, request}
            If GetType(T).GetConstructor(Flags, Nothing, {GetType(DataFormLoadReply), GetType(DataFormLoadRequest)}, Nothing) Is Nothing Then args = {reply}
            Return CType(Activator.CreateInstance(GetType(T), Flags, Nothing, args, CultureInfo.InvariantCulture), T)
        End Function

        Public Shared Sub ValidateRecordId(ByVal recordId As String)
            If String.IsNullOrEmpty(recordId) Then Throw New ArgumentException("A record ID is required.", NameOf(recordId))
        End Sub
    End Class

    Public NotInheritable Class DataListServices
        Private Sub New()
        End Sub

        Public Shared Function CreateDataListLoadRequest(ByVal provider As AppFxWebServiceProvider, ByVal dataListId As Guid) As DataListLoadRequest
            Return New DataListLoadRequest With {.ClientAppInfo = provider.CreateClientAppInfoHeader(), .DataListID = dataListId}
        End Function

        Public Shared Function LoadResults(ByVal provider As AppFxWebServiceProvider, ByVal request As DataListLoadRequest) As DataListLoadReply
            Return provider.CreateWebService().DataListLoad(request)
        End Function

        Public Shared Function LoadResults(Of T)(ByVal rows As DataListResultRow(), ByVal factory As DataListRowFactoryDelegate(Of T)) As T()
            If rows Is Nothing Then Return New T() {}
            Return rows.Select(Function(row) factory(row.Values)).ToArray()
        End Function

        Public Shared Function GetListRows(Of T)(ByVal provider As AppFxWebServiceProvider, ByVal factory As DataListRowFactoryDelegate(Of T), ByVal request As DataListLoadRequest) As T()
            Return LoadResults(LoadResults(provider, request).Rows, factory)
        End Function

        ''' <summary>
        ''' lastIndex is the highest column index the row class reads.
        ''' </summary>
        Public Shared Sub ValidateDataListOutputColumnCount(ByVal lastIndex As Integer, ByVal values As String(), ByVal dataListId As Guid)
            Dim count As Integer = If(values Is Nothing, 0, values.Length)
            If count <= lastIndex Then
                Throw New InvalidOperationException(String.Format(CultureInfo.InvariantCulture, "Data list {0} returned {1} columns; {2} were expected.", dataListId, count, lastIndex + 1))
            End If
        End Sub
    End Class

    Public NotInheritable Class RecordOpServices
        Private Sub New()
        End Sub

        Public Shared Function CreateRecordOperationPerformRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordOperationId As Guid) As RecordOperationPerformRequest
            Return New RecordOperationPerformRequest With {.ClientAppInfo = provider.CreateClientAppInfoHeader(), .RecordOperationID = recordOperationId}
        End Function

        Public Shared Sub ExecuteOperation(ByVal provider As AppFxWebServiceProvider, ByVal request As RecordOperationPerformRequest)
            provider.CreateWebService().RecordOperationPerform(request)
        End Sub

        Public Shared Function CreateGetPromptRequest(ByVal provider As AppFxWebServiceProvider, ByVal recordOperationId As Guid) As RecordOperationGetPromptRequest
            Return New RecordOperationGetPromptRequest With {.ClientAppInfo = provider.CreateClientAppInfoHeader(), .RecordOperationID = recordOperationId}
        End Function

        Public Shared Function GetPrompt(ByVal provider As AppFxWebServiceProvider, ByVal request As RecordOperationGetPromptRequest) As String
            Return provider.CreateWebService().RecordOperationGetPrompt(request).Prompt
        End Function
    End Class

    ''' <summary>
    ''' What add, edit and view form data classes share: the form's ID and loading from an item.
    ''' </summary>
    Public MustInherit Class FormData
        Public MustOverride ReadOnly Property DataFormInstanceID As Guid

        Public MustOverride Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)

        Public Sub SetValuesFromDataFormItem(ByVal dataFormItemXml As String)
            SetValuesFromDataFormItem(DataFormItem.FromXml(dataFormItemXml))
        End Sub
    End Class

    Public MustInherit Class ViewFormData
        Inherits FormData
    End Class

    Public MustInherit Class AddFormData
        Inherits FormData

        Public MustOverride Function ToDataFormItem() As DataFormItem

        ''' <summary>
        ''' Saves a new record from ToDataFormItem and returns its ID.
        ''' </summary>
        Public Overridable Function Save(ByVal provider As AppFxWebServiceProvider) As String
            Return SaveItem(provider, Nothing)
        End Function

        Protected Function SaveItem(ByVal provider As AppFxWebServiceProvider, ByVal recordId As String) As String
            Dim request As New DataFormSaveRequest With {.ClientAppInfo = provider.CreateClientAppInfoHeader(), .FormID = DataFormInstanceID, .RecordID = recordId, .DataFormItem = ToDataFormItem()}
            Return provider.CreateWebService().DataFormSave(request).ID
        End Function
    End Class

    Public MustInherit Class EditFormData
        Inherits AddFormData

        Protected Sub New()
        End Sub

        Protected Sub New(ByVal recordId As String)
            Me.RecordID = recordId
        End Sub

        Public Property RecordID As String

        ''' <summary>
        ''' Saves the values into the record this data was loaded for and returns its ID.
        ''' </summary>
        Public Overrides Function Save(ByVal provider As AppFxWebServiceProvider) As String
            Return SaveItem(provider, RecordID)
        End Function
    End Class

End Namespace

Namespace Blackbaud.AppFx

    ''' <summary>
    ''' Converts a data list's text values; an empty value gives the type's default.
    ''' </summary>
    Public NotInheritable Class DataListUtility
        Private Sub New()
        End Sub

        Public Shared Function DataListStringValueToGuid(ByVal value As String) As Guid
            If String.IsNullOrEmpty(value) Then Return Guid.Empty
            Return New Guid(value)
        End Function

        Public Shared Function DataListStringValueToBool(ByVal value As String) As Boolean
            If String.IsNullOrEmpty(value) OrElse value = "0" Then Return False
            If value = "1" Then Return True
            Return Boolean.Parse(value)
        End Function

        Public Shared Function DataListStringValueToByte(ByVal value As String) As Byte
            If String.IsNullOrEmpty(value) Then Return 0
            Return Byte.Parse(value, CultureInfo.InvariantCulture)
        End Function

        Public Shared Function DataListStringValueToInt(ByVal value As String) As Integer
            If String.IsNullOrEmpty(value) Then Return 0
            Return Integer.Parse(value, CultureInfo.InvariantCulture)
        End Function

        Public Shared Function DataListStringValueToDec(ByVal value As String) As Decimal
            If String.IsNullOrEmpty(value) Then Return 0
            Return Decimal.Parse(value, CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace

Namespace Blackbaud.AppFx.Server
End Namespace

Namespace Blackbaud.AppFx.Common
End Namespace

Namespace Blackbaud.AppFx.EditForms
End Namespace
