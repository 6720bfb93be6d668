' Stand-in for the CRM client library that FirstClassLibrary imports (not to be had here):
' the web service proxy and its requests and replies. Each call posts its request as XML to Url,
' naming the operation in the SOAPAction header; the stand-in service reads the same classes.
Imports System.IO
Imports System.Net
Imports System.Threading.Tasks
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace Blackbaud.AppFx.WebAPI.ServiceProxy

    Public Class ClientAppInfoHeader
        Public Property ClientAppName As String
        Public Property REDatabaseToUse As String
    End Class

    Public Class DataFormLoadRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property FormID As Guid
        Public Property RecordID As String
        Public Property ContextRecordID As String
    End Class

    Public Class DataFormLoadReply
        Public Property DataFormItem As DataFormItem
    End Class

    Public Class DataFormSaveRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property FormID As Guid
        Public Property RecordID As String
        Public Property ContextRecordID As String
        Public Property FileUploadKey As Guid
        Public Property DataFormItem As DataFormItem
    End Class

    Public Class DataFormSaveReply
        Public Property ID As String
    End Class

    Public Class DataListLoadRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property DataListID As Guid
        Public Property ContextRecordID As String
        Public Property Parameters As DataFormItem
    End Class

    Public Class DataListResultRow
        Public Property Values As String()
    End Class

    Public Class DataListLoadReply
        Public Property Rows As DataListResultRow()
    End Class

    Public Class RecordOperationPerformRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property RecordOperationID As Guid
        Public Property ID As String
    End Class

    Public Class RecordOperationPerformReply
    End Class

    Public Class RecordOperationGetPromptRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property RecordOperationID As Guid
        Public Property ID As String
    End Class

    Public Class RecordOperationGetPromptReply
        Public Property Prompt As String
    End Class

    Public Class GetAvailableREDatabasesRequest
        Public Property HostedSiteInfoID As Guid
    End Class

    Public Class GetAvailableREDatabasesReply
        Public Property Databases As String()
    End Class

    Public Class BusinessProcessLaunchRequest
        Public Property ClientAppInfo As ClientAppInfoHeader
        Public Property BusinessProcessID As Guid
        Public Property ParameterSetID As Guid
    End Class

    Public Class BusinessProcessLaunchReply
        Public Property StatusID As Guid
    End Class

    Public Class AppFxWebService
        Public Property Url As String
        Public Property Credentials As ICredentials
        Public Property PreAuthenticate As Boolean

        Public Function DataFormLoad(ByVal request As DataFormLoadRequest) As DataFormLoadReply
            Return Invoke(Of DataFormLoadReply)("DataFormLoad", request)
        End Function

        Public Function DataFormSave(ByVal request As DataFormSaveRequest) As DataFormSaveReply
            Return Invoke(Of DataFormSaveReply)("DataFormSave", request)
        End Function

        Public Function DataListLoad(ByVal request As DataListLoadRequest) As DataListLoadReply
            Return Invoke(Of DataListLoadReply)("DataListLoad", request)
        End Function

        Public Function RecordOperationPerform(ByVal request As RecordOperationPerformRequest) As RecordOperationPerformReply
            Return Invoke(Of RecordOperationPerformReply)("RecordOperationPerform", request)
        End Function

        Public Function RecordOperationGetPrompt(ByVal request As RecordOperationGetPromptRequest) As RecordOperationGetPromptReply
            Return Invoke(Of RecordOperationGetPromptReply)("RecordOperationGetPrompt", request)
        End Function

        Public Function GetAvailableREDatabases(ByVal request As GetAvailableREDatabasesRequest) As GetAvailableREDatabasesReply
            Return Invoke(Of GetAvailableREDatabasesReply)("GetAvailableREDatabases", request)
        End Function

        Public Function BusinessProcessLaunch(ByVal request As BusinessProcessLaunchRequest) As BusinessProcessLaunchReply
            Return Invoke(Of BusinessProcessLaunchReply)("BusinessProcessLaunch", request)
        End Function

        ''' <summary>
        ''' Runs BusinessProcessLaunch on another thread; the result carries asyncState and is handed
        ''' to callback when the call ends.
        ''' </summary>
        Public Function BeginBusinessProcessLaunch(ByVal request As BusinessProcessLaunchRequest, ByVal callback As AsyncCallback, ByVal asyncState As Object) As IAsyncResult
            Dim launch = Task.Factory.StartNew(Function(state) BusinessProcessLaunch(request), asyncState)
            If callback IsNot Nothing Then launch.ContinueWith(Sub(done) callback(done))
            Return launch
        End Function

        Public Function EndBusinessProcessLaunch(ByVal asyncResult As IAsyncResult) As BusinessProcessLaunchReply
            Return CType(asyncResult, Task(Of BusinessProcessLaunchReply)).GetAwaiter().GetResult()
        End Function

        ''' <summary>
        ''' Posts the request and reads the reply. A refusal or fault from the service becomes a
        ''' SoapException carrying the text the service sent.
        ''' </summary>
        Private Function Invoke(Of TReply)(ByVal operation As String, ByVal request As Object) As TReply
            ' The request goes out as the bare XmlSerializer form of the request object, with no
            ' SOAP envelope. The generated proxy in the real library derives from
            ' SoapHttpClientProtocol, which wraps each request in a SOAP envelope.
            Dim web = CType(WebRequest.Create(Url), HttpWebRequest)
            web.Method = "POST"
            web.ContentType = "text/xml; charset=utf-8"
            web.Headers.Add("SOAPAction", operation)
            web.Credentials = Credentials
            web.PreAuthenticate = PreAuthenticate
            Using body = web.GetRequestStream()
                WriteMessage(body, request)
            End Using
            Try
                Using response = web.GetResponse(), body = response.GetResponseStream()
                    Return CType(ReadMessage(body, GetType(TReply)), TReply)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Using reader As New StreamReader(ex.Response.GetResponseStream())
                    Throw New SoapException(reader.ReadToEnd(), SoapException.ServerFaultCode, ex)
                End Using
            End Try
        End Function

        Public Shared Sub WriteMessage(ByVal stream As Stream, ByVal message As Object)
            Dim serializer As New XmlSerializer(message.GetType())
            serializer.Serialize(stream, message)
        End Sub

        Public Shared Function ReadMessage(ByVal stream As Stream, ByVal messageType As Type) As Object
            Return New XmlSerializer(messageType).Deserialize(stream)
        End Function
    End Class

End Namespace
