' Stand-in for the CRM web service that FirstClassLibrary calls. It keeps records in memory,
' seeded from an XML file, and serves /AppFxWebService.asmx and /Upload/FileUpload.ashx on
' 127.0.0.1 with Basic authentication. It does no business logic beyond storing, returning and
' logging what it is sent, and writing a status record when a business process is launched.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms

''' <summary>
''' Answers SOAP calls and chunked file uploads from an in-memory record store seeded from an XML
''' file. Start runs a listener thread that hands each request to the thread pool, Handle checks
''' Basic credentials and routes by path, and Dispatch picks the operation from the SOAPAction
''' header. Records and uploads are read and written under one lock, so SOAP calls are served one at
''' a time, and GetRecord and GetRecordFile take the same lock. Upload chunks accumulate per
''' FileUploadKey, and DataFormSave copies the accumulated bytes onto the saved record.
''' </summary>
Public Class StandInService

    Private Class StoredRecord
        Public Item As New DataFormItem
        Public File As Byte()
    End Class

    Private ReadOnly _user As String
    Private ReadOnly _password As String
    Private ReadOnly _seed As XElement
    Private ReadOnly _records As New Dictionary(Of String, StoredRecord)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _uploads As New Dictionary(Of String, MemoryStream)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _lock As New Object
    Private _listener As HttpListener
    Private _thread As Thread

    ''' <summary>
    ''' One line per call served, as printed.
    ''' </summary>
    Public ReadOnly Property Log As New List(Of String)

    Public Sub New(ByVal seedFile As String, ByVal user As String, ByVal password As String)
        _user = user
        _password = password
        _seed = XElement.Load(seedFile)
        For Each record In _seed.Elements("Record")
            _records(record.@ID) = New StoredRecord With {.Item = DataFormItem.FromXml(record.Element("DataFormItem").ToString())}
        Next
    End Sub

    Public Sub Start(ByVal port As Integer)
        _listener = New HttpListener
        _listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        _listener.Start()
        _thread = New Thread(AddressOf Serve) With {.IsBackground = True}
        _thread.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    ''' <summary>
    ''' The values a record holds now, or Nothing for an unknown ID.
    ''' </summary>
    Public Function GetRecord(ByVal id As String) As DataFormItem
        SyncLock _lock
            Return If(_records.ContainsKey(id), _records(id).Item, Nothing)
        End SyncLock
    End Function

    ''' <summary>
    ''' The file kept with a record, or Nothing.
    ''' </summary>
    Public Function GetRecordFile(ByVal id As String) As Byte()
        SyncLock _lock
            Return If(_records.ContainsKey(id), _records(id).File, Nothing)
        End SyncLock
    End Function

    Private Sub Serve()
        While _listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = _listener.GetContext()
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Handle(context))
        End While
    End Sub

    Private Sub Handle(ByVal context As HttpListenerContext)
        Dim response = context.Response
        Try
            If Not Authorized(context.Request) Then
                Write(context.Request.Url.AbsolutePath & ": refused (401)")
                response.AddHeader("WWW-Authenticate", "Basic realm=""AppFx""")
                Reply(response, 401, "Unauthorized: the user name or password was refused.")
                Return
            End If
            Dim path = context.Request.Url.AbsolutePath
            If path.EndsWith("/Upload/FileUpload.ashx", StringComparison.OrdinalIgnoreCase) Then
                Upload(context.Request)
                Reply(response, 200, String.Empty)
            ElseIf path.EndsWith("/AppFxWebService.asmx", StringComparison.OrdinalIgnoreCase) Then
                Using buffer As New MemoryStream
                    SyncLock _lock
                        AppFxWebService.WriteMessage(buffer, Dispatch(context.Request.Headers("SOAPAction"), context.Request.InputStream))
                    End SyncLock
                    response.ContentType = "text/xml; charset=utf-8"
                    response.ContentLength64 = buffer.Length
                    buffer.WriteTo(response.OutputStream)
                End Using
                response.Close()
            Else
                Reply(response, 404, "Not found: " & path)
            End If
        Catch ex As Exception
            Write("fault: " & ex.Message)
            Try
                Reply(response, 500, ex.Message)
            Catch gone As Exception When TypeOf gone Is ObjectDisposedException OrElse TypeOf gone Is HttpListenerException OrElse TypeOf gone Is InvalidOperationException
                ' The service was stopped or the caller went away; there is no one left to answer.
            End Try
        End Try
    End Sub

    Private Function Authorized(ByVal request As HttpListenerRequest) As Boolean
        Dim header = request.Headers("Authorization")
        If header Is Nothing OrElse Not header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim()))
        Dim colon = pair.IndexOf(":"c)
        If colon < 0 Then Return False
        Dim user = pair.Substring(0, colon)
        If user.Contains("\") Then user = user.Substring(user.IndexOf("\"c) + 1)
        Return user = _user AndAlso pair.Substring(colon + 1) = _password
    End Function

    Private Shared Sub Reply(ByVal response As HttpListenerResponse, ByVal status As Integer, ByVal text As String)
        Dim bytes = Encoding.UTF8.GetBytes(text)
        response.StatusCode = status
        response.ContentType = "text/plain; charset=utf-8"
        response.ContentLength64 = bytes.Length
        response.OutputStream.Write(bytes, 0, bytes.Length)
        response.Close()
    End Sub

    Private Sub Write(ByVal line As String)
        SyncLock Log
            Log.Add(line)
        End SyncLock
        Console.WriteLine(line)
    End Sub

    Private Sub Upload(ByVal request As HttpListenerRequest)
        Dim key = request.QueryString("FileUploadKey")
        Dim initial = String.Equals(request.QueryString("InitialRequest"), "True", StringComparison.OrdinalIgnoreCase)
        Dim length As Long
        SyncLock _lock
            If initial OrElse Not _uploads.ContainsKey(key) Then _uploads(key) = New MemoryStream
            request.InputStream.CopyTo(_uploads(key))
            length = _uploads(key).Length
        End SyncLock
        Write(String.Format("Upload key {0} field {1} initial {2}: {3} bytes held", key, request.QueryString("FieldID"), initial, length))
    End Sub

    Private Function Dispatch(ByVal operation As String, ByVal body As Stream) As Object
        Select Case operation
            Case "DataFormLoad"
                Return Load(CType(AppFxWebService.ReadMessage(body, GetType(DataFormLoadRequest)), DataFormLoadRequest))
            Case "DataFormSave"
                Return Save(CType(AppFxWebService.ReadMessage(body, GetType(DataFormSaveRequest)), DataFormSaveRequest))
            Case "DataListLoad"
                Return ListLoad(CType(AppFxWebService.ReadMessage(body, GetType(DataListLoadRequest)), DataListLoadRequest))
            ' Only logs the call and returns an empty reply: no record operation is carried out,
            ' unlike the real AppFx service, which performs it.
            Case "RecordOperationPerform"
                Dim request = CType(AppFxWebService.ReadMessage(body, GetType(RecordOperationPerformRequest)), RecordOperationPerformRequest)
                Write(String.Format("RecordOperationPerform spec {0} record {1}", request.RecordOperationID, request.ID))
                Return New RecordOperationPerformReply
            Case "RecordOperationGetPrompt"
                Dim request = CType(AppFxWebService.ReadMessage(body, GetType(RecordOperationGetPromptRequest)), RecordOperationGetPromptRequest)
                Dim prompt = _seed.Elements("Prompt").FirstOrDefault(Function(p) SameId(p.@RecordOperationID, request.RecordOperationID.ToString()))
                If prompt Is Nothing Then Throw New InvalidOperationException("No prompt for record operation " & request.RecordOperationID.ToString())
                Write(String.Format("RecordOperationGetPrompt spec {0} record {1}: {2}", request.RecordOperationID, request.ID, prompt.Value))
                Return New RecordOperationGetPromptReply With {.Prompt = prompt.Value}
            Case "GetAvailableREDatabases"
                Dim databases = _seed.Elements("Database").Select(Function(d) d.Value).ToArray()
                Write(String.Format("GetAvailableREDatabases: {0} databases", databases.Length))
                Return New GetAvailableREDatabasesReply With {.Databases = databases}
            Case "BusinessProcessLaunch"
                Return Launch(CType(AppFxWebService.ReadMessage(body, GetType(BusinessProcessLaunchRequest)), BusinessProcessLaunchRequest))
            ' Only these seven operations are answered here; any other operation the real service
            ' supports throws, and Handle turns that into a 500 reply.
            Case Else
                Throw New InvalidOperationException("Unknown operation: " & operation)
        End Select
    End Function

    Private Shared Function SameId(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(If(a, String.Empty), If(b, String.Empty), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function Load(ByVal request As DataFormLoadRequest) As DataFormLoadReply
        Dim item As DataFormItem
        If Not String.IsNullOrEmpty(request.RecordID) Then
            If Not _records.ContainsKey(request.RecordID) Then Throw New InvalidOperationException(String.Format("Record {0} was not found for form {1}.", request.RecordID, request.FormID))
            item = _records(request.RecordID).Item
        Else
            Dim defaults = _seed.Elements("Form").FirstOrDefault(Function(f) SameId(f.@ID, request.FormID.ToString()) AndAlso (f.@Context Is Nothing OrElse SameId(f.@Context, request.ContextRecordID)))
            item = If(defaults Is Nothing, New DataFormItem, DataFormItem.FromXml(defaults.Element("DataFormItem").ToString()))
        End If
        Write(String.Format("DataFormLoad form {0} record {1} context {2}: {3} values", request.FormID, request.RecordID, request.ContextRecordID, item.Values.Count))
        Return New DataFormLoadReply With {.DataFormItem = item}
    End Function

    Private Function Save(ByVal request As DataFormSaveRequest) As DataFormSaveReply
        Dim id = request.RecordID
        If String.IsNullOrEmpty(id) Then
            id = Guid.NewGuid().ToString()
            _records(id) = New StoredRecord
        ElseIf Not _records.ContainsKey(id) Then
            Throw New InvalidOperationException(String.Format("Record {0} was not found for form {1}.", id, request.FormID))
        End If
        Dim record = _records(id)
        If request.DataFormItem IsNot Nothing Then
            For Each value In request.DataFormItem.Values
                record.Item.SetValue(value.ID, If(TypeOf value.Value Is Guid, value.Value.ToString(), value.Value))
            Next
        End If
        Dim key = request.FileUploadKey.ToString()
        If _uploads.ContainsKey(key) Then record.File = _uploads(key).ToArray()
        Write(String.Format("DataFormSave form {0} record {1} database {2}: {3} values, file {4} bytes", request.FormID, id, request.ClientAppInfo?.REDatabaseToUse, If(request.DataFormItem Is Nothing, 0, request.DataFormItem.Values.Count), If(record.File Is Nothing, 0, record.File.Length)))
        Return New DataFormSaveReply With {.ID = id}
    End Function

    Private Function ListLoad(ByVal request As DataListLoadRequest) As DataListLoadReply
        Dim list = _seed.Elements("List").FirstOrDefault(Function(l) SameId(l.@ID, request.DataListID.ToString()) AndAlso (l.@Context Is Nothing OrElse SameId(l.@Context, request.ContextRecordID)))
        Dim rows = If(list Is Nothing, New DataListResultRow() {}, list.Elements("Row").Select(Function(r) New DataListResultRow With {.Values = r.Elements("V").Select(Function(v) v.Value).ToArray()}).ToArray())
        Write(String.Format("DataListLoad list {0} context {1} parameters {2}: {3} rows", request.DataListID, request.ContextRecordID, If(request.Parameters Is Nothing, "none", request.Parameters.ToXml()), rows.Length))
        Return New DataListLoadReply With {.Rows = rows}
    End Function

    ''' <summary>
    ''' Writes the status record under the parameter set ID: counts from the data rows (all lines
    ''' but the header) of the file kept with that record, and a new batch that keeps the file.
    ''' </summary>
    Private Function Launch(ByVal request As BusinessProcessLaunchRequest) As BusinessProcessLaunchReply
        Dim id = request.ParameterSetID.ToString()
        If Not _records.ContainsKey(id) Then _records(id) = New StoredRecord
        Dim record = _records(id)
        ' Nothing is imported or committed: the status is Completed at once with zero exceptions,
        ' while a real business process does the work and can still be running or report failures.
        Dim started = DateTime.Now
        Dim rows As Integer = 0
        If record.File IsNot Nothing Then
            rows = Math.Max(0, Encoding.UTF8.GetString(record.File).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Length - 1)
        End If
        Dim batchId = Guid.NewGuid()
        _records(batchId.ToString()) = New StoredRecord With {.File = record.File}
        Dim status = record.Item
        status.SetValue("STATUS", "Completed")
        status.SetValue("MESSAGE", String.Format("Business process {0} completed.", request.BusinessProcessID))
        status.SetValue("ISRUNNING", False)
        status.SetValue("STARTEDON", started.ToString("s"))
        status.SetValue("ENDEDON", DateTime.Now.ToString("s"))
        status.SetValue("DURATION", (DateTime.Now - started).ToString())
        status.SetValue("TOTALNUMBERPROCESSED", rows)
        status.SetValue("SUCCESSCOUNT", rows)
        status.SetValue("EXCEPTIONCOUNT", 0)
        status.SetValue("VALIDATIONEXCEPTIONCOUNT", 0)
        status.SetValue("BATCHCREATEDID", batchId)
        status.SetValue("BATCHCREATED", batchId.ToString())
        Write(String.Format("BusinessProcessLaunch process {0} parameter set {1}: {2} rows, batch {3}", request.BusinessProcessID, id, rows, batchId))
        Return New BusinessProcessLaunchReply With {.StatusID = batchId}
    End Function

End Class
