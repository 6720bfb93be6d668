' Wraps the Blackbaud AppFx web API for a COM client that sets up batch templates, imports a file
' into a batch and commits it. Two service handles are kept. Init sets up XService, which the
' generated forms and data lists use, and InitSVC sets up the XSvc proxy, which file upload, form
' save, business process launch and the database list use; each must run before the methods that
' rely on it. An import runs as AddToCollectionFields calls that fill collectionList, then
' ImportFile, which builds the column map, uploads the file block by block and launches the
' import. GetBatchStatus polls that import, CommitBatch launches the commit and GetCommitStatus
' polls it; the template methods, ImportFile and CommitBatch catch exceptions and report them
' through a ByRef string.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Web.Services.Protocols
Imports System.Web.Services

Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.Server
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema

<ComVisible(True), ClassInterface(ClassInterfaceType.AutoDual), ProgId("FirstClassLibrary.RPIClass")> Partial Public Class RPIClass

#Region " Properties and Fields "

''' <summary>
''' Holds a single double-quote character.
''' </summary>
Private Const qt As String = """"

''' <summary>
''' Batch type ID used as the base for the constituent update templates: AddConstituentBatchTemplate
''' loads its add form, and both constituent methods take their field layout from it.
''' </summary>
Const ConstituentUpdateBatchGuid As String = "877DBC83-98F9-4008-98A0-902FDB35E819"
''' <summary>
''' Set as FormID on the save request in ImportFile, and carried into the upload URL through that
''' request, so the uploaded file and the saved import refer to the same form.
''' </summary>
Const ImportAddFormID As String = "7d673f5b-274e-45de-bc8e-94c9fc2a1c56"
''' <summary>
''' Passed to LaunchBusinessProcess by ImportFile, with the saved import's ID as the parameter set.
''' </summary>
Const ImportBusinessProcID As String = "C5B4AF35-5239-4380-A784-BF2336D9CB7C"
''' <summary>
''' Passed to LaunchBusinessProcess by CommitBatch, with the batch ID as the parameter set.
''' </summary>
Const CommitBatchProcID As String = "2D0785F5-BF9F-4e1f-81CF-D2E5FC01DC85"

Const EducationBatchGuid As String = "A9D52B88-2351-4964-B4CD-ACE37F4AA2D8"
Const ModelScoresBatchGuid As String = "85FB9C19-DDC4-4FAB-A2D4-E8B0BBB46EC6"
Const GivingSummaryBatchGuid As String = "5E1E01E1-B149-4582-A1E3-42AE8CD6129D"

''' <summary>
''' Provider for the generated forms and data lists; Init sets it, and resetXService or a failed
''' Init clears it.
''' </summary>
Public XService As AppFxWebServiceProvider
''' <summary>
''' Connection values stored by Init; ImportFile and LaunchBusinessProcess reuse appName and dbName
''' in each ClientAppInfoHeader.
''' </summary>
Public url As String
Public dbName As String
Public appName As String
Public UserName As String
Public Password As String
Public Domain As String
Public ServicesCreated As Boolean
''' <summary>
''' Written by ValidationEventHandler during ValidateXML and copied to the caller afterwards.
''' </summary>
Public xmlError As String
Public xmlValidated As Boolean

''' <summary>
''' Raw SOAP proxy set by InitSVC; ImportFile, CommitBatch and getDataBaseList call through it.
''' </summary>
Public XSvc As ServiceProxy.AppFxWebService
''' <summary>
''' Filled by AddToCollectionFields and read by MapFields inside ImportFile. It persists between
''' imports until ClearCollectionFields runs, so earlier entries carry into the next column map.
''' </summary>
Public collectionList As New List(Of collectionField)

''' <summary>
''' Raised by UploadFile after each posted block with the count so far and the total; a 10000-byte
''' file reports 1, 2 and 3 of 3.
''' </summary>
Public Event FileProgress(ByVal Parts As Integer, ByVal TotalParts As Integer)

''' <summary>
''' Chooses which login host GetEndPointURI queries.
''' </summary>
Public Enum InstanceTypes
    production = 1
    staging = 2
End Enum

''' <summary>
''' Passed as the async state of BeginBusinessProcessLaunch.
''' </summary>
Private Class BusinessProcessInfo
    Friend request As BusinessProcessLaunchRequest
    Friend processID As String
End Class

#End Region

#Region " Utilities "

''' <summary>
''' One collection to map on import: its name and its field names. The caret-separated string
''' "ADDRESSBLOCK^CITY" gives two fields, and an empty string gives one empty field name.
''' </summary>
Public Class collectionField
    Public CollectionName As String
    Public clFields As New List(Of String)

    Public Sub New(ByVal sCollectionName As String, ByVal sCollectionFields As String)
        CollectionName = sCollectionName
        Me.clFields = New List(Of String)(sCollectionFields.Split("^"c))
    End Sub
End Class

Public Sub ClearCollectionFields()
    Me.collectionList.Clear()
End Sub

''' <summary>
''' Fixed reply that needs no service, so a COM client can call it to check that the library loads.
''' </summary>
Public Function Method() As String
    Return "Connection to DLL Successful!"
End Function

''' <summary>
''' Each call appends an entry. Adding the same collection name twice makes the second entry
''' occurrence 2 in MapFields, which suffixes its file columns with "2".
''' </summary>
Public Sub AddToCollectionFields(ByVal sCollectionName As String, ByVal sData As String)

    Dim oCollection As New collectionField(sCollectionName, sData)

    Me.collectionList.Add(oCollection)

End Sub

Public Function Init(ByVal sUrl As String, ByVal sdbName As String, ByVal sAppName As String, ByVal sUserName As String, ByVal sPassword As String, ByVal sDomain As String, ByRef sError As String) As Boolean
    sError = ""
    Try
        url = sUrl
        dbName = sdbName
        appName = sAppName
        UserName = sUserName
        Password = sPassword
        Domain = sDomain

        ' The provider is built only when none exists, so a later Init with another URL, database
        ' or app name keeps the old provider and replaces only the credentials. Call resetXService
        ' first to switch.
        If XService Is Nothing Then XService = New AppFxWebServiceProvider(sUrl, sdbName, sAppName)

        XService.Credentials = New System.Net.NetworkCredential(sUserName, sPassword, sDomain)

        Init = True
    Catch ex As Exception
        ' On failure both handles are cleared, so the caller must initialize again before any
        ' service call.
        sError = ex.Message
        XService = Nothing
        XSvc = Nothing
        Init = False
    End Try
End Function

''' <summary>
''' Forces the next Init to build a new provider from its arguments.
''' </summary>
Public Sub resetXService()
    XService = Nothing
End Sub

Function InitSVC(ByVal sUrl As String, ByVal sUserName As String, ByVal sPassword As String, ByVal sDomain As String, ByRef sError As String) As Boolean
    Try

        ' An existing proxy is reused; only its URL and credentials are replaced.
        If XSvc Is Nothing Then XSvc = New ServiceProxy.AppFxWebService

        XSvc.Url = sUrl
        XSvc.Credentials = New System.Net.NetworkCredential(sUserName, sPassword, sDomain)
        ' Makes the proxy send credentials with the request instead of waiting for an
        ' authentication challenge.
        XSvc.PreAuthenticate = True
        sError = String.Empty

        Return True

    Catch ex As Exception
        XSvc = Nothing
        sError = ex.Message
        Return False
    End Try

End Function

#End Region

#Region " Batch Templates "
''' <summary>
''' Creates a template named "TA_CUB" on the constituent update batch type. The field list is empty,
''' so AddFieldsToBatch keeps every field of the type. Returns what Save returns, or String.Empty
''' with res set.
''' </summary>
Public Function AddConstituentBatchTemplate(ByRef res As String) As String
    Try
        res = String.Empty
        Dim batchAdd As AddForms.BatchInstance.BatchTemplateAddForm2Data = AddForms.BatchInstance.BatchTemplateAddForm2.LoadData(XService, ConstituentUpdateBatchGuid)

        batchAdd.NAME = "TA_CUB"
        Dim Merges As String = String.Empty
        Dim fields As String = String.Empty
        Dim mbrMaps As String = AddFieldsToBatch(ConstituentUpdateBatchGuid, fields, Merges)
        batchAdd.BATCHFIELDS = mbrMaps
        batchAdd.DESCRIPTION = "Target Analytics Constituent Update Batch from Import Wizard"

        ' Every workflow row is scanned, so the last row whose upper-cased name equals
        ' "CONSTITUENT UPDATE BATCH" wins. No match leaves the value the add form loaded.
        For Each row As DataLists.TopLevel.BatchWorkflowList2Row In DataLists.TopLevel.BatchWorkflowList2.GetRows(XService)
            If row.NAME.ToUpper = "CONSTITUENT UPDATE BATCH" Then batchAdd.BATCHWORKFLOWID = row.ID
        Next

        For Each row As DataLists.TopLevel.BatchNumberingSchemeListRow In DataLists.TopLevel.BatchNumberingSchemeList.GetRows(XService)
            If row.NAME.ToUpper = "CONSTITUENT UPDATE BATCH" Then batchAdd.NUMBERINGSCHEMEID = row.ID
        Next

        'Save template
        Return batchAdd.Save(XService)
    Catch ex As Exception
        res = "AddConstituentBatchTemplate Error: " & ex.Message
        Return String.Empty
    End Try
End Function

Public Function AddBatchTemplate(ByVal BatchTemplateName As String, ByVal TemplateDesc As String, ByVal BaseTypeGuid As String, ByVal BaseTypeName As String, ByVal BaseFields As String, ByRef res As String) As String
    Try
        res = String.Empty
        Dim batchAdd As AddForms.BatchInstance.BatchTemplateAddForm2Data = AddForms.BatchInstance.BatchTemplateAddForm2.LoadData(XService, BaseTypeGuid)

        batchAdd.NAME = BatchTemplateName
        ' Turns the caret list into the CR list that AddFieldsToBatch expects: "SEQUENCE^KEYNAME"
        ' becomes "SEQUENCE" & vbCr & "KEYNAME". An empty BaseFields splits to one empty item,
        ' leaves cleanFieldList empty and so keeps every field of the base type.
        Dim FieldList As List(Of String) = New List(Of String)(BaseFields.Split("^"c))
        Dim cleanFieldList As String = String.Empty
        For Each field As String In FieldList
            If cleanFieldList = String.Empty Then cleanFieldList = field Else cleanFieldList = cleanFieldList & vbCr & field
        Next

        Dim fields As String = String.Empty
        Dim mbrMaps As String = AddFieldsToBatch(BaseTypeGuid, cleanFieldList, fields)
        batchAdd.BATCHFIELDS = mbrMaps
        batchAdd.DESCRIPTION = TemplateDesc

        For Each row As DataLists.TopLevel.BatchWorkflowList2Row In DataLists.TopLevel.BatchWorkflowList2.GetRows(XService)
            ' BaseTypeName selects both the workflow here and, through GetBatchNumberScheme, the
            ' numbering scheme, so both must carry that name to be set.
            If row.NAME.ToUpper = BaseTypeName.ToUpper Then batchAdd.BATCHWORKFLOWID = row.ID
        Next

        batchAdd.NUMBERINGSCHEMEID = GetBatchNumberScheme(BaseTypeName)

        'Save template
        Return batchAdd.Save(XService)
    Catch ex As Exception
        res = "Add BatchTemplate Error: " & ex.Message
        Return String.Empty
    End Try
End Function

Public Function EditConstituentBatchTemplate(ByVal TemplateGuid As String, ByRef res As String) As String
    Try
        res = String.Empty
        Dim batchItem = EditForms.BatchInstance.BatchTemplateEditForm.LoadData(XService, TemplateGuid)
        ' Restricts the template to these five fields in this order; a name missing from the
        ' type's layout is dropped.
        Dim fields As String = "SEQUENCE" & vbCr & "CONSTITUENTTYPECODE" & vbCr & "KEYNAME" & vbCr & "PRIMARYRECORDID" & vbCr & "LOOKUP_ID"
        Dim Merges As String = String.Empty
        Dim mbrMaps As String = AddFieldsToBatch(ConstituentUpdateBatchGuid, fields, Merges)
        Debug.Print(mbrMaps)
        batchItem.BATCHFIELDS = mbrMaps
        Debug.Print(batchItem.BATCHFIELDS)
        batchItem.DESCRIPTION = "Target Analytics Constituent Update Batch from Import Wizard"

        For Each row As DataLists.TopLevel.BatchWorkflowList2Row In DataLists.TopLevel.BatchWorkflowList2.GetRows(XService)
            If row.NAME.ToUpper = "CONSTITUENT UPDATE BATCH" Then batchItem.BATCHWORKFLOWID = row.ID
        Next

        For Each row As DataLists.TopLevel.BatchNumberingSchemeListRow In
        DataLists.TopLevel.BatchNumberingSchemeList.GetRows(XService)
            If row.NAME.ToUpper = "CONSTITUENT UPDATE BATCH" Then batchItem.NUMBERINGSCHEMEID = row.ID
        Next

        'Save template
        Return batchItem.Save(XService)
    Catch ex As Exception
        res = "EditConstituentBatchTemplate Error: " & ex.Message
        Return String.Empty
    End Try
End Function

''' <summary>
''' Same as EditConstituentBatchTemplate, but with the base type, the caret-separated field list and
''' the workflow and numbering scheme name all supplied by the caller.
''' </summary>
Public Function EditConstituentBatchTemplateDelphi(ByVal TemplateGuid As String, ByVal BaseTemplateGUID As String, ByVal FieldString As String, ByVal BatchCategory As String, ByRef res As String) As String
    Try
        res = String.Empty
        Dim batchItem = EditForms.BatchInstance.BatchTemplateEditForm.LoadData(XService, TemplateGuid)
        Dim FieldList As List(Of String) = New List(Of String)(FieldString.Split("^"c))
        Dim cleanFieldList As String = String.Empty
        ' Upper-cased once here so both lookups below compare upper case to upper case.
        BatchCategory = BatchCategory.ToUpper
        For Each field As String In FieldList
            If cleanFieldList = String.Empty Then cleanFieldList = field Else cleanFieldList = cleanFieldList & vbCr & field
        Next

        Dim Merges As String = String.Empty
        Dim mbrMaps As String = AddFieldsToBatch(BaseTemplateGUID, cleanFieldList, Merges)
        Debug.Print(mbrMaps)
        batchItem.BATCHFIELDS = mbrMaps
        Debug.Print(batchItem.BATCHFIELDS)
        ' The description stays fixed whatever BatchCategory is.
        batchItem.DESCRIPTION = "Target Analytics Constituent Update Batch from Import Wizard"

        For Each row As DataLists.TopLevel.BatchWorkflowList2Row In DataLists.TopLevel.BatchWorkflowList2.GetRows(XService)
            If row.NAME.ToUpper = BatchCategory Then batchItem.BATCHWORKFLOWID = row.ID
        Next

        For Each row As DataLists.TopLevel.BatchNumberingSchemeListRow In
        DataLists.TopLevel.BatchNumberingSchemeList.GetRows(XService)
            If row.NAME.ToUpper = BatchCategory Then batchItem.NUMBERINGSCHEMEID = row.ID
        Next

        'Save template
        Return batchItem.Save(XService)
    Catch ex As Exception
        res = "EditConstituentBatchTemplate Error: " & ex.Message
        Return String.Empty
    End Try
End Function
''' <summary>
''' Loads the full field layout of the batch type and keeps the CR-separated fields, matched
''' case-insensitively by ID and in the order listed; an empty list keeps every field. merges is
''' set to the kept field IDs, CR-separated.
''' </summary>
Private Function AddFieldsToBatch(ByVal batchTypeId As String, ByVal fields As String, ByRef merges As String) As String
    Dim layout As XDocument = XDocument.Parse(AddForms.BatchInstance.BatchDesignAddForm.LoadData(XService, batchTypeId).BATCHFIELDS)
    Dim typeFields As List(Of XElement) = layout.Root.Elements().ToList()
    Dim kept As New List(Of XElement)

    If fields = String.Empty Then
        kept.AddRange(typeFields)
    Else
        ' Fields are taken in the caller's order, and an ID with no match adds nothing: "SEQUENCE"
        ' & vbCr & "OTHER" keeps only SEQUENCE when the type has no field OTHER.
        For Each field As String In fields.Split(CChar(vbCr))
            kept.AddRange(typeFields.Where(Function(f) String.Equals(CStr(f.Attribute("ID")), field, StringComparison.OrdinalIgnoreCase)))
        Next
    End If

    ' kept is a fully built list, so clearing the root's children does not disturb the elements
    ' being put back.
    layout.Root.ReplaceNodes(kept)
    merges = String.Join(vbCr, kept.Select(Function(f) CStr(f.Attribute("ID"))))
    Return layout.Root.ToString(SaveOptions.DisableFormatting)
End Function

''' <summary>
''' The ID of the numbering scheme named so, case-insensitively; the last match wins, and no
''' match gives Nothing.
''' </summary>
Private Function GetBatchNumberScheme(ByVal name As String) As Nullable(Of Guid)
    GetBatchNumberScheme = Nothing
    For Each row As DataLists.TopLevel.BatchNumberingSchemeListRow In DataLists.TopLevel.BatchNumberingSchemeList.GetRows(XService)
        If row.NAME.ToUpper = name.ToUpper Then GetBatchNumberScheme = row.ID
    Next
End Function

''' <summary>
''' Returns one CR-separated line per country, inactive ones included, shaped "CODE^Name - ID".
''' </summary>
Function getCountryList() As String
    Dim result As New DataLists.TopLevel.CountryListFilterData
    result.INCLUDEINACTIVE = True
    ' With VB's = operator, Nothing equals String.Empty, so the first row takes the first branch.
    ' With no rows the function returns Nothing.
    getCountryList = Nothing

    Try
        For Each row As DataLists.TopLevel.CountryListRow In DataLists.TopLevel.CountryList.GetRows(XService, result)

            If getCountryList = String.Empty Then
                getCountryList = row.COUNTRYCODE & "^" & row.Country & " - " & row.ID.ToString
            Else
                getCountryList = getCountryList & vbCr & row.COUNTRYCODE & "^" & row.Country & " - " & row.ID.ToString
            End If
        Next
    Catch ex As Exception
        ' Errors come back in the return value, prefixed with "**", instead of being thrown.
        getCountryList = "**" & ex.Message
        Exit Function
    End Try

    Return getCountryList
End Function

''' <summary>
''' Matches name and type case-insensitively. Every inactive match is made active, and the ID of the
''' last match is returned, or Nothing if none matches.
''' </summary>
Function FindBatchTemplate(ByVal templateName As String, ByVal templateType As String) As String
    Dim result As New DataLists.TopLevel.BatchTemplateListFilterData
    result.INCLUDEINACTIVE = True
    FindBatchTemplate = Nothing

    For Each row As DataLists.TopLevel.BatchTemplateListRow In DataLists.TopLevel.BatchTemplateList.GetRows(XService, result)

        If row.Name.ToUpper = templateName.ToUpper AndAlso row.Type.ToUpper = templateType.ToUpper Then

            FindBatchTemplate = row.ID.ToString
            If row.INACTIVE = True Then
                FirstClassLibrary.RecordOperations.BatchDesign.BatchMakeActive.ExecuteOperation(Me.XService, row.ID.ToString)
            End If
        End If
    Next

    Return FindBatchTemplate
End Function

''' <summary>
''' res is written only on failure; on success it keeps whatever the caller passed in.
''' </summary>
Function InactivateTemplate(ByVal sGuid As String, ByRef res As String) As Boolean
    Try
        FirstClassLibrary.RecordOperations.BatchDesign.BatchMakeInactive.ExecuteOperation(Me.XService, sGuid)
        Return True
    Catch ex As Exception
        res = "Inactivate Template Error:" & ex.Message
        Return False
    End Try
End Function

#End Region

Function testLogin2358() As Boolean
    Dim sUrl As String = "https://hosted-site.example/0000_00000000-0000-0000-0000-000000000000/AppFxWebService.asmx"
    Dim svc As New ServiceProxy.AppFxWebService()
    svc.Url = sUrl
    svc.Credentials = New NetworkCredential("ServiceUser", "<password>")
    svc.PreAuthenticate = True
    Dim r As New ServiceProxy.GetAvailableREDatabasesRequest
    r.HostedSiteInfoID = New Guid("00000000-0000-0000-0000-000000000000")
    Dim resp = svc.GetAvailableREDatabases(r)
    Dim sResults As String = String.Empty
    For Each Db As String In resp.Databases
        sResults = String.Concat(sResults, "^", Db)
    Next


End Function

''' <summary>
''' Calls through XSvc, so InitSVC must have run. The list comes back one database per line.
''' </summary>
Function getDataBaseList(ByVal sURL As String, ByVal sUserName As String, ByVal sPassword As String, ByVal sDomain As String, ByVal HostedSiteID As String, ByRef isValidLogin As Boolean) As StringBuilder
    Dim sb As New StringBuilder
    Dim getDatabaseListRequest As New GetAvailableREDatabasesRequest

    isValidLogin = False
    ' An empty HostedSiteID sends the request without a site ID.
    If HostedSiteID <> String.Empty Then getDatabaseListRequest.HostedSiteInfoID = New Guid(HostedSiteID)

    Try
        For Each dbName As String In XSvc.GetAvailableREDatabases(getDatabaseListRequest).Databases
            sb.AppendLine(dbName)
        Next
        isValidLogin = True
    Catch ex As Exception

        ' Shows a message box, then returns whatever databases were appended before the failure,
        ' with isValidLogin False.
        MsgBox(ex.Message)
        isValidLogin = False
    End Try

    Return sb

End Function

''' <summary>
''' Exceptions from loading the file or the schema are not caught and reach the caller. Only the
''' validation messages go into xmlLoadError.
''' </summary>
Function ValidateXML(ByVal xmlFile As String, ByVal xsdFile As String, ByRef xmlLoadError As String) As Boolean

    Dim XmlSetting As XmlDocument = New XmlDocument
    ' With no resolver, loading does not fetch external DTDs or entities.
    XmlSetting.XmlResolver = Nothing
    XmlSetting.Load(xmlFile)
    ' The empty target namespace binds the schema to elements that have no namespace.
    XmlSetting.Schemas.Add("", xsdFile)
    ' Cleared before validating so a message from an earlier run does not count against this one.
    xmlError = String.Empty
    Dim eventHandler As ValidationEventHandler = New ValidationEventHandler(AddressOf ValidationEventHandler)
    XmlSetting.Validate(eventHandler)
    xmlLoadError = xmlError
    If xmlLoadError = String.Empty Then xmlValidated = True Else xmlValidated = False
    Return xmlValidated

End Function

''' <summary>
''' Each event overwrites xmlError. When the document has several problems, only the last message
''' reaches ValidateXML; xmlValidated set here is recomputed by ValidateXML afterwards.
''' </summary>
Private Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)

    xmlError = ""
    xmlValidated = True

    Select Case e.Severity

        Case XmlSeverityType.Error
            xmlError = "Error: " + e.Message
        Case XmlSeverityType.Warning
            xmlError = "Warning: " + e.Message
    End Select

End Sub

#Region " Import Operations "

''' <summary>
''' Asks the login page for the site and returns the URL it finally redirects to.
''' </summary>
Public Function GetEndPointURI(ByVal siteID As String, ByVal instanceType As InstanceTypes) As String

    Dim LoginUrl As String = String.Empty

    If instanceType = InstanceTypes.production Then LoginUrl = "https://login.blackbaudondemand.com/?SiteID={0}"
    If instanceType = InstanceTypes.staging Then LoginUrl = "https://stagelogin.blackbaudondemand.com/?SiteID={0}"

    ' An instanceType other than the two enum values leaves LoginUrl empty, and creating the
    ' request from an empty URL fails.
    Dim LoginRequest As HttpWebRequest = HttpWebRequest.Create(String.Format(LoginUrl, siteID))

    LoginRequest.AllowAutoRedirect = True
    Dim LoginResponse As HttpWebResponse = LoginRequest.GetResponse()
    ' With redirects followed, ResponseUri is the last address reached, not the login URL.
    Dim EndPointUrl As String = LoginResponse.ResponseUri.AbsoluteUri
    LoginResponse.Close()

    Return EndPointUrl

End Function

''' <summary>
''' Picks "&amp;" when the URI already has a query: appending InitialRequest=True to
''' "...FileUpload.ashx?DBName=x" gives "...FileUpload.ashx?DBName=x&amp;InitialRequest=True".
''' </summary>
Private Function GetUriWithValueAppended(ByVal existingUri As Uri, ByVal parameterName As String, ByVal parameterValue As String) As Uri
    Dim Separator As String = "?"
    If existingUri.OriginalString.Contains("?") = True Then Separator = "&"
    Return New Uri(String.Format("{0}{1}{2}={3}", existingUri, Separator, parameterName, parameterValue))
End Function

Private Function GetServiceURLBasePath(ByVal serviceURL As String) As String

    ' Return a value that, when concatenated with "Upload/FileUpload.ashx? .... will return
    ' a proper URL for generic file upload.

    Dim NormalizedURL As String = Replace(serviceURL, "\", "/")
    ' The match ignores case. For "a\b\AppFxWebService.asmx", normalized to
    ' "a/b/AppFxWebService.asmx", the position is 3 and Left keeps 4 characters, "a/b/", trailing
    ' slash included.
    Dim EndPosition As Int32 = NormalizedURL.IndexOf("/AppFxWebService.asmx", StringComparison.OrdinalIgnoreCase)
    If EndPosition = -1 Then Throw New Exception("The service URL did not contain /AppFxWebService.asmx so the ServiceURLBasePath could not be determined.")
    Return Left(NormalizedURL, EndPosition + 1)

End Function

Private Sub UploadFile(ByVal sourceFileName As String, ByVal svc As ServiceProxy.AppFxWebService, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormSaveRequest, ByVal fileFieldID As String)

    ' Attempt to upload file based on local file using the resources from the passed in service and form save request.

    Const BufferSize As Int32 = 4096
    ' The file goes to the handler beside the service, keyed by the request's FileUploadKey.
    ' ImportFile then saves that same request, which ties the upload to the import.
    Dim ServiceURLBasePath As String = GetServiceURLBasePath(svc.Url)
    Dim ServiceURL As New Uri(String.Format("{0}Upload/FileUpload.ashx?DBName={1}&FileUploadKey={2}&FieldID={3}&FormID={4}", _
    ServiceURLBasePath, request.ClientAppInfo.REDatabaseToUse, request.FileUploadKey.ToString(), fileFieldID, request.FormID.ToString()))

    ' Upload the file by reading it block by block and posting it.

    Dim i As Integer
    Dim Part As Integer = 0
    Dim TotalParts As Integer
    Dim FileStream As FileStream = Nothing
    Dim buffer() As Byte

    Try

        ' Get an IO stream to the file.

        FileStream = New System.IO.FileStream(sourceFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 8192, System.IO.FileOptions.SequentialScan)

        ' A 10000-byte file gives Ceiling(10000 / 4096) = 3 parts: 4096, 4096 and 1808 bytes.
        TotalParts = CInt(Math.Ceiling(FileStream.Length / BufferSize))

        ' Create an input buffer.

        If FileStream.Length < BufferSize Then
            ' An empty file gives a zero-length buffer. The first Read returns 0, the loop exits,
            ' and nothing is posted.
            ReDim buffer(CInt(FileStream.Length) - 1) ' The length is less than BufferSize, so it fits in an Integer.
        Else
            ReDim buffer(BufferSize - 1)
        End If

        Using WebClient As New System.Net.WebClient

            ' Setting credentials causes the .NET framework to perform preauthentication on the outgoing web service proxy requests.
            ' This is typically a performance enhancing thing but NOT required in any way as far as WebClient implementations go.

            WebClient.Credentials = svc.Credentials

            Dim InitialPost As Boolean = True

            Do

                ' Read a chunk from the file.

                i = FileStream.Read(buffer, 0, buffer.Length)

                ' If the amount read is less than the buffer size, then a shorter buffer needs to be sent because the Byte array used
                ' by WebClient is allocated, sized and reset each time UploadData is called.

                If i < BufferSize Then
                    ' Read returns 0 only at end of file, which ends the upload.
                    If i = 0 Then Exit Do ' just exit without doing anything at the end
                    ' Shrinks the buffer to the bytes read, because UploadData sends the whole
                    ' array; for the 1808-byte tail, only 1808 bytes go out.
                    ReDim Preserve buffer(i - 1)
                End If

                Dim TargetUri As Uri = ServiceURL
                ' The first block of the file is a blind check to see if we are overwriting.

                If InitialPost = True Then
                    ' Only the first block carries InitialRequest=True; later blocks go to the
                    ' plain URL.
                    TargetUri = GetUriWithValueAppended(ServiceURL, "InitialRequest", Boolean.TrueString)
                    InitialPost = False
                End If

                ' Upload the block.

                WebClient.UploadData(TargetUri, buffer)
                Part += 1
                ' Raised after the block is posted, so Part counts blocks already sent.
                RaiseEvent FileProgress(Part, TotalParts)
            Loop

        End Using

    Catch ' Don't handle any exceptions, just let them go up.
        ' Rethrows the same exception, so callers such as ImportFile receive the original error
        ' after Finally closes the file.
        Throw

    Finally

        ' Must close the stream to avoid resource leaks.

        If FileStream IsNot Nothing Then
            ' Runs on success and on failure, releasing the read handle on the file.
            FileStream.Close()
            FileStream = Nothing
        End If

    End Try

End Sub

''' <summary>
''' Describes the COLUMNMAP field. Each row has a file column, a template column and a nested
''' collection map, whose rows hold a file column, a template column and an integer index; this
''' matches the items MapFields builds. ImportFile uses only its FieldID.
''' </summary>
Private Function BuildMapField() As FormField

    Dim Map As New FormField
    Dim MapVal As New CollectionFieldDescriptor
    Dim ColVal As New FormField
    Dim BTCol As New FormField
    Dim MapCol As New FormField
    Dim IFCol As New FormField
    Dim IndBTCol As New FormField
    Dim IndCol As New FormField
    Dim Ind As New CollectionFieldDescriptor

    With ColVal

        .DataType = FormFieldDataType.String
        .FieldID = "IMPORTFILECOLUMN"

    End With

    With BTCol

        .DataType = FormFieldDataType.String
        .FieldID = "BATCHTEMPLATECOLUMN"

    End With

    With MapCol

        .DataType = FormFieldDataType.XML
        .FieldID = "COLLECTIONFIELDCOLUMNMAP"

    End With

    With IFCol

        .DataType = FormFieldDataType.String
        .FieldID = "IMPORTFILECOLUMN"

    End With

    With IndBTCol

        .DataType = FormFieldDataType.String
        .FieldID = "BATCHTEMPLATECOLUMN"

    End With

    With IndCol

        .DataType = FormFieldDataType.Integer
        .FieldID = "INDEX"

    End With

    With Ind

        .Fields = New FormField() {IFCol, IndBTCol, IndCol}

    End With

    ' The nested descriptor is attached only now, after its three fields are set.
    With MapCol

        .Item = Ind

    End With

    With MapVal

        .Fields = New FormField() {ColVal, BTCol, MapCol}

    End With

    With Map

        .Item = MapVal
        .FieldID = "COLUMNMAP"

    End With

    Return Map

End Function
''' <summary>
''' Prefixes the collection name only for collections whose name contains "ATTRIBUTE",
''' case-sensitively: ("CONSTITUENT_ATTRIBUTE", "VALUE") gives "CONSTITUENT_ATTRIBUTE_VALUE", and
''' any other collection returns fieldName as is.
''' </summary>
Function GetLayoutName(ByVal collectionName As String, ByVal fieldName As String) As String
    GetLayoutName = fieldName

    'fields with layout id = CollectionName + "_" + FieldName
    'This is for table constituent_attribute where idx is in the middle 
    If (collectionName.IndexOf("ATTRIBUTE") > -1) Then
        GetLayoutName = collectionName + "_" + fieldName
    End If
    Return GetLayoutName
End Function

''' <summary>
''' Builds the COLUMNMAP rows, first one per plain batch column and then one per collectionList
''' entry.
''' </summary>
Private Function MapFields(ByVal BatchList As List(Of String)) As DataForms.DataFormItem()

    Dim Mapped As New List(Of DataForms.DataFormItem)
    Dim colDic As Dictionary(Of String, Integer)

    colDic = New Dictionary(Of String, Integer)

    ' Plain columns map to a template column of the same name. An empty BatchColumns string still
    ' produces one row, with empty names.
    For f = 0 To BatchList.Count - 1

        Dim NewMap As New DataForms.DataFormItem
        NewMap.SetValue("IMPORTFILECOLUMN", BatchList(f))
        NewMap.SetValue("BATCHTEMPLATECOLUMN", BatchList(f))
        Mapped.Add(NewMap)

    Next

    If collectionList.Count > 0 Then

        For Each col In collectionList

            Dim NewMap As New DataForms.DataFormItem
            NewMap.SetValue("BATCHTEMPLATECOLUMN", col.CollectionName)

            Dim tmpColl As New List(Of DataForms.DataFormItem)
            Dim Idx As String = Nothing
            Dim ColDicVal As Integer

            ' Counts occurrences of each collection name. The first ADDRESS entry gets index 1 and
            ' no suffix; the second gets index 2 and suffix "2".
            If colDic.ContainsKey(col.CollectionName) Then
                ColDicVal = colDic.Item(col.CollectionName)
                ColDicVal = ColDicVal + 1
                colDic.Item(col.CollectionName) = ColDicVal

            Else
                ColDicVal = 1
                colDic.Add(col.CollectionName, ColDicVal)
            End If

            If (ColDicVal > 1) Then Idx = ColDicVal.ToString

            For Each fld In col.clFields

                Dim newfld As New DataForms.DataFormItem
                If fld = "ISPRIMARY" Then
                    ' ISPRIMARY always takes the collection prefix: the second ADDRESS entry reads
                    ' file column "ADDRESS_ISPRIMARY2". Appending Nothing for the first entry adds
                    ' nothing.
                    newfld.SetValue("IMPORTFILECOLUMN", col.CollectionName + "_" + fld + Idx)
                Else
                    newfld.SetValue("IMPORTFILECOLUMN", GetLayoutName(col.CollectionName, fld) + Idx)
                End If

                ' SPOUSE_LOOKUPID is read from the file under that name but fed to the template
                ' column SPOUSE_IMPORTLOOKUPID.
                If fld = "SPOUSE_LOOKUPID" Then
                    newfld.SetValue("BATCHTEMPLATECOLUMN", "SPOUSE_IMPORTLOOKUPID")
                Else
                    ' Any field name that contains ISPRIMARY goes to the single template column
                    ' ISPRIMARY.
                    If fld.IndexOf("ISPRIMARY") > -1 Then
                        newfld.SetValue("BATCHTEMPLATECOLUMN", "ISPRIMARY")
                    Else
                        newfld.SetValue("BATCHTEMPLATECOLUMN", fld)
                    End If
                End If

                ' The occurrence number tells the import which repetition of the collection each
                ' value belongs to.
                newfld.SetValue("INDEX", ColDicVal)
                tmpColl.Add(newfld)

            Next

            NewMap.SetValue("COLLECTIONFIELDCOLUMNMAP", tmpColl.ToArray)

            Mapped.Add(NewMap)

        Next

    End If

    Return Mapped.ToArray

End Function

''' <summary>
''' Completes the asynchronous launch. Any exception is discarded, so callers learn the outcome only
''' by polling GetBatchStatus or GetCommitStatus.
''' </summary>
Private Sub BusinessProcessCallback(ByVal result As IAsyncResult)

    Try
        XSvc.EndBusinessProcessLaunch(result)
    Catch Ex As Exception
    End Try

End Sub



''' <summary>
''' BatchID is the import process ID that ImportFile returns. returnBatchID receives the ID of the
''' batch the import created, and runningStatus receives "True" or "False".
''' </summary>
Function GetBatchStatus(ByVal BatchID As String, ByRef NumRecsProc As String, ByRef StatusMsg As String, ByRef returnBatchID As String, ByRef runningStatus As String, ByRef additionalStatus As String) As String
    Dim Status As String = Nothing
    additionalStatus = String.Empty

    ' Each value comes from its own LoadData call for the same ID.
    NumRecsProc = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).TOTALNUMBERPROCESSED
    StatusMsg = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).MESSAGE
    returnBatchID = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).BATCHCREATEDID.ToString()
    runningStatus = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).ISRUNNING.ToString()
    ' additionalStatus ends as
    ' STARTEDON^ENDEDON^DURATION^BATCHCREATED^EXCEPTIONCOUNT^VALIDATIONEXCEPTIONCOUNT^SUCCESSCOUNT,
    ' seven caret-separated fields in that order.
    additionalStatus = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).STARTEDON.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).ENDEDON.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).DURATION.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).BATCHCREATED.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).EXCEPTIONCOUNT.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).VALIDATIONEXCEPTIONCOUNT.ToString()
    additionalStatus = additionalStatus & "^" & ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).SUCCESSCOUNT.ToString()

    Status = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(XService, BatchID).STATUS

    Return Status
End Function

''' <summary>
''' Reads the status of the business process parameter set given by BatchID.
''' </summary>
Function GetCommitStatus(ByVal BatchID As String, ByRef NumRecsProc As String, ByRef StatusMsg As String, ByRef additionalStatus As String) As String
    Dim Status As String = Nothing
    additionalStatus = String.Empty

    NumRecsProc = ViewForms.BusinessProcessParameterSet.BusinessProcessParameterSetRecentStatusViewForm.LoadData(XService, BatchID).TOTALNUMBERPROCESSED
    StatusMsg = ViewForms.BusinessProcessParameterSet.BusinessProcessParameterSetRecentStatusViewForm.LoadData(XService, BatchID).MESSAGE
    Status = ViewForms.BusinessProcessParameterSet.BusinessProcessParameterSetRecentStatusViewForm.LoadData(XService, BatchID).STATUS

    Return Status
End Function

''' <summary>
''' Creates the import process for the file, with a column map of the caret-separated batch
''' columns and collectionList, uploads the file and launches the import on XSvc. Returns the new
''' import process ID, or String.Empty with res set on any failure.
''' </summary>
Public Function ImportFile(ByVal ImportName As String, ByVal BatchTemplateID As String, ByVal FileName As String, ByVal BatchColumns As String, ByRef res As String) As String
    Try
        res = String.Empty
        Dim request As New DataFormSaveRequest
        request.FormID = New Guid(ImportAddFormID)
        request.ClientAppInfo = New ClientAppInfoHeader With {.ClientAppName = appName, .REDatabaseToUse = dbName}
        ' A new key per import; UploadFile sends it with the file, so the save below can find the
        ' uploaded data.
        request.FileUploadKey = Guid.NewGuid
        request.DataFormItem = New DataForms.DataFormItem
        request.DataFormItem.SetValue("NAME", ImportName)
        request.DataFormItem.SetValue("BATCHTEMPLATEID", New Guid(BatchTemplateID))
        request.DataFormItem.SetValue("FILENAME", Path.GetFileName(FileName))
        ' The map is stored under the COLUMNMAP field ID, built from the caret-separated batch
        ' columns plus the collectionList entries.
        request.DataFormItem.SetValue(BuildMapField().FieldID, MapFields(New List(Of String)(BatchColumns.Split("^"c))))

        ' The upload must finish before the save, which refers to the file through FileUploadKey.
        ' A failed upload throws here, and nothing is saved.
        UploadFile(FileName, XSvc, request, "FILENAME")
        ' The returned ID serves as the import process ID and as the parameter set for the launch.
        Dim ImportID As String = XSvc.DataFormSave(request).ID
        ' The launch is asynchronous, so a returned ID means only that the import was started.
        LaunchBusinessProcess(ImportBusinessProcID, ImportID)
        Return ImportID
    Catch ex As Exception
        res = "ImportFile Error: " & ex.Message
        Return String.Empty
    End Try
End Function

''' <summary>
''' Launches the commit of the batch on XSvc; GetCommitStatus reads how it went.
''' </summary>
Public Function CommitBatch(ByVal BatchID As String, ByRef res As String) As Boolean
    Try
        res = String.Empty
        ' True means only that the launch was sent; the commit's result must be read through
        ' GetCommitStatus.
        LaunchBusinessProcess(CommitBatchProcID, BatchID)
        Return True
    Catch ex As Exception
        res = "CommitBatch Error: " & ex.Message
        Return False
    End Try
End Function

''' <summary>
''' Starts the business process for the parameter set without waiting; BusinessProcessCallback
''' completes it.
''' </summary>
Private Sub LaunchBusinessProcess(ByVal processID As String, ByVal parameterSetID As String)
    Dim info As New BusinessProcessInfo
    info.processID = processID
    info.request = New BusinessProcessLaunchRequest
    ' A malformed ID throws a FormatException here, before anything is sent; ImportFile and
    ' CommitBatch turn it into their res message.
    info.request.BusinessProcessID = New Guid(processID)
    info.request.ParameterSetID = New Guid(parameterSetID)
    info.request.ClientAppInfo = New ClientAppInfoHeader With {.ClientAppName = appName, .REDatabaseToUse = dbName}
    ' Returns without waiting. The info object rides along as async state, and
    ' BusinessProcessCallback ends the call.
    XSvc.BeginBusinessProcessLaunch(info.request, AddressOf BusinessProcessCallback, info)
End Sub
#End Region

End Class
