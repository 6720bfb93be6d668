Imports Blackbaud.AppFx.XmlTypes.DataForms

''' <summary>
''' RPIClass's connection and batch template methods, called as the COM client calls them, against
''' the in-process stand-in.
''' </summary>
Public Class RPIClassTests
    Implements IDisposable

    ''' <summary>
    ''' ConstituentUpdateBatch is passed as the batch type; the workflow and scheme pairs are the
    ''' IDs the saved templates are expected to carry.
    ''' </summary>
    Private Const ConstituentUpdateBatch As String = "877DBC83-98F9-4008-98A0-902FDB35E819"
    Private Const CubWorkflow As String = "2f0c5c2e-0d7b-4c55-a5a3-4e7a1b8d0001"
    Private Const CubScheme As String = "8a41d2b6-3f7e-4e0c-9b57-61d0c4e90001"
    Private Const RevenueWorkflow As String = "2f0c5c2e-0d7b-4c55-a5a3-4e7a1b8d0002"
    Private Const RevenueScheme As String = "8a41d2b6-3f7e-4e0c-9b57-61d0c4e90002"
    Private Const SeededTemplate As String = "c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0001"
    Private Const RevenueBatch As String = "5a9d3e7b-2c4f-4b8a-9d1e-6f0a2b3c4d01"

    Private ReadOnly _standIn As New StandIn

    Public Sub Dispose() Implements IDisposable.Dispose
        _standIn.Dispose()
    End Sub

    ''' <summary>
    ''' BATCHFIELDS holds an XML string; this returns the ID attribute of each child element in
    ''' document order, with Nothing for a child that has none.
    ''' </summary>
    Private Shared Function LayoutIds(ByVal item As DataFormItem) As String()
        Dim layout As String = Nothing
        Assert.True(item.TryGetValueForPropertyAssignment("BATCHFIELDS", layout))
        Return XElement.Parse(layout).Elements().Select(Function(f) f.@ID).ToArray()
    End Function

    ''' <summary>
    ''' Guid.ToString gives the lowercase hyphenated form, which matches the lowercase constants
    ''' whatever case the stored value used.
    ''' </summary>
    Private Shared Function GuidOf(ByVal item As DataFormItem, ByVal id As String) As String
        Dim value As Guid
        Assert.True(item.TryGetValueForPropertyAssignment(id, value), id)
        Return value.ToString()
    End Function

    <Fact>
    Public Sub MethodAnswersWithoutAConnection()
        ' Created by ProgID, so it only works when the class is registered for COM, and Method is
        ' called late-bound on Object.
        Dim rpi As Object = CreateObject("FirstClassLibrary.RPIClass")
        Assert.Equal("Connection to DLL Successful!", rpi.Method())
    End Sub

    <Fact>
    Public Sub GetLayoutNamePrefixesOnlyAttributeCollections()
        Dim rpi As New RPIClass
        Assert.Equal("ATTRIBUTES_VALUE", rpi.GetLayoutName("ATTRIBUTES", "VALUE"))
        Assert.Equal("NUMBER", rpi.GetLayoutName("PHONES", "NUMBER"))
        ' The lowercase collection name gets no prefix, so the ATTRIBUTES match is case-sensitive.
        Assert.Equal("VALUE", rpi.GetLayoutName("attributes", "VALUE"))
    End Sub

    <Fact>
    Public Sub InitKeepsTheProviderAndReplacesCredentialsUntilReset()
        Dim rpi = _standIn.Connect()
        Dim first = rpi.XService
        Dim err As String = Nothing
        ' Both the URL and the password differ here. Afterwards the provider object and its URL
        ' stay the same, yet the next call is refused, so only the credentials took effect.
        Assert.True(rpi.Init("http://127.0.0.1:1/AppFxWebService.asmx", "Other", "Tests", StandIn.User, "wrong", "", err))
        Assert.Same(first, rpi.XService)
        Assert.Equal(_standIn.Url, rpi.XService.Url)
        Dim refused = rpi.getCountryList()
        Assert.StartsWith("**", refused)
        Assert.Contains("refused", refused)

        ' Once reset, the next Init is expected to build a new provider, so the correct
        ' credentials and URL are used together.
        rpi.resetXService()
        Assert.True(rpi.Init(_standIn.Url, StandIn.Database, "Tests", StandIn.User, StandIn.Password, "", err))
        Assert.NotSame(first, rpi.XService)
        Assert.False(rpi.getCountryList().StartsWith("**"))
    End Sub

    <Fact>
    Public Sub GetDataBaseListGivesTheServicesDatabases()
        Dim rpi = _standIn.Connect()
        Dim isValidLogin As Boolean
        Dim list = rpi.getDataBaseList(_standIn.Url, StandIn.User, StandIn.Password, "", "", isValidLogin)
        Assert.True(isValidLogin)
        Assert.Equal({"CRM Production", "CRM Staging", "CRM Training"}, list.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub AddConstituentBatchTemplateSavesEveryFieldOfTheType()
        Dim rpi = _standIn.Connect()
        Dim res As String = Nothing
        Dim id = rpi.AddConstituentBatchTemplate(res)
        Assert.Equal("", res)
        Dim saved = _standIn.Service.GetRecord(id)
        Dim name As String = Nothing
        Assert.True(saved.TryGetValueForPropertyAssignment("NAME", name))
        Assert.Equal("TA_CUB", name)
        Assert.Equal({"SEQUENCE", "CONSTITUENTTYPECODE", "KEYNAME", "FIRSTNAME", "PRIMARYRECORDID", "LOOKUP_ID", "PHONES", "ATTRIBUTES", "SPOUSE_IMPORTLOOKUPID"}, LayoutIds(saved))
        Assert.Equal(CubWorkflow, GuidOf(saved, "BATCHWORKFLOWID"))
        Assert.Equal(CubScheme, GuidOf(saved, "NUMBERINGSCHEMEID"))
    End Sub

    <Fact>
    Public Sub AddBatchTemplateKeepsTheListedFieldsInOrder()
        Dim rpi = _standIn.Connect()
        Dim res As String = Nothing
        ' Names are matched case-insensitively and stored uppercase, and an unknown name is
        ' dropped. The lowercase scheme name still selects the revenue workflow and scheme.
        Dim id = rpi.AddBatchTemplate("Gifts", "Gift entry", ConstituentUpdateBatch, "revenue batch", "lookup_id^KEYNAME^NOSUCHFIELD^PHONES", res)
        Assert.Equal("", res)
        Dim saved = _standIn.Service.GetRecord(id)
        Assert.Equal({"LOOKUP_ID", "KEYNAME", "PHONES"}, LayoutIds(saved))
        Dim description As String = Nothing
        Assert.True(saved.TryGetValueForPropertyAssignment("DESCRIPTION", description))
        Assert.Equal("Gift entry", description)
        Assert.Equal(RevenueWorkflow, GuidOf(saved, "BATCHWORKFLOWID"))
        Assert.Equal(RevenueScheme, GuidOf(saved, "NUMBERINGSCHEMEID"))

        ' With the revenue batch type, AMOUNT is kept and PHONES dropped, so the fields allowed
        ' depend on the batch type.
        id = rpi.AddBatchTemplate("Gifts", "Gift entry", RevenueBatch, "Revenue Batch", "LOOKUP_ID^AMOUNT^PHONES", res)
        Assert.Equal({"LOOKUP_ID", "AMOUNT"}, LayoutIds(_standIn.Service.GetRecord(id)))

        ' A Nothing field list fails with the prefixed error, while an empty string gives the full
        ' nine-field layout.
        Assert.Equal("", rpi.AddBatchTemplate("Gifts", "Gift entry", ConstituentUpdateBatch, "Revenue Batch", Nothing, res))
        Assert.StartsWith("Add BatchTemplate Error: ", res)
    End Sub

    <Fact>
    Public Sub AddBatchTemplateWithNoSchemeOfThatNameLeavesItUnset()
        Dim rpi = _standIn.Connect()
        Dim res As String = Nothing
        Dim id = rpi.AddBatchTemplate("Plain", "No scheme", ConstituentUpdateBatch, "Enhanced Revenue Batch", "", res)
        Dim saved = _standIn.Service.GetRecord(id)
        Dim field As DataFormFieldValue = Nothing
        ' A scheme name that matches no scheme leaves NUMBERINGSCHEMEID out of the saved item
        ' entirely.
        Assert.False(saved.TryGetValue("NUMBERINGSCHEMEID", field))
        Assert.Equal(9, LayoutIds(saved).Length)
    End Sub

    <Fact>
    Public Sub EditConstituentBatchTemplateReplacesTheLayout()
        Dim rpi = _standIn.Connect()
        Dim res As String = Nothing
        Assert.Equal(SeededTemplate, rpi.EditConstituentBatchTemplate(SeededTemplate, res))
        Dim saved = _standIn.Service.GetRecord(SeededTemplate)
        Assert.Equal({"SEQUENCE", "CONSTITUENTTYPECODE", "KEYNAME", "PRIMARYRECORDID", "LOOKUP_ID"}, LayoutIds(saved))
        Assert.Equal(CubWorkflow, GuidOf(saved, "BATCHWORKFLOWID"))
        Assert.Equal(CubScheme, GuidOf(saved, "NUMBERINGSCHEMEID"))

        ' Edits the same record in place: the layout becomes the listed fields, and the scheme
        ' name picks the revenue workflow and scheme.
        Assert.Equal(SeededTemplate, rpi.EditConstituentBatchTemplateDelphi(SeededTemplate, ConstituentUpdateBatch, "FIRSTNAME^KEYNAME", "Revenue Batch", res))
        saved = _standIn.Service.GetRecord(SeededTemplate)
        Assert.Equal({"FIRSTNAME", "KEYNAME"}, LayoutIds(saved))
        Assert.Equal(RevenueWorkflow, GuidOf(saved, "BATCHWORKFLOWID"))
        Assert.Equal(RevenueScheme, GuidOf(saved, "NUMBERINGSCHEMEID"))

        Assert.Equal("", rpi.EditConstituentBatchTemplate("c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b9999", res))
        Assert.Contains("was not found", res)
    End Sub

    <Fact>
    Public Sub GetCountryListGivesOneLinePerCountry()
        Dim rpi = _standIn.Connect()
        ' Lines are separated by CR alone, each as code^name - ID.
        Assert.Equal("US^United States - 6b1a7f0e-54a1-4c39-9d1e-0c8a2f61a001" & vbCr &
                     "CA^Canada - 6b1a7f0e-54a1-4c39-9d1e-0c8a2f61a002" & vbCr &
                     "GB^United Kingdom - 6b1a7f0e-54a1-4c39-9d1e-0c8a2f61a003", rpi.getCountryList())
        Assert.Contains("INCLUDEINACTIVE", _standIn.Logged("DataListLoad list 5deda405").Single())
    End Sub

    <Fact>
    Public Sub FindBatchTemplateReactivatesAnInactiveMatch()
        Dim rpi = _standIn.Connect()
        ' Name and batch type are matched case-insensitively; the matching template is inactive
        ' and must get exactly one record operation.
        Assert.Equal("c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0002", rpi.FindBatchTemplate("spring appeal", "REVENUE BATCH"))
        Assert.Single(_standIn.Logged("RecordOperationPerform spec 9d2a94d0-8c79-4637-a364-375d6e467497 record c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0002"))

        Assert.Equal(SeededTemplate, rpi.FindBatchTemplate("TA_CUB", "Constituent Update Batch"))
        ' Still one operation in total, so an already active match is returned without another
        ' call.
        Assert.Single(_standIn.Logged("RecordOperationPerform"))
        ' The name matches but the type does not, so no template is found.
        Assert.Null(rpi.FindBatchTemplate("Spring Appeal", "Constituent Update Batch"))
    End Sub

    <Fact>
    Public Sub InactivateTemplateRunsTheRecordOperation()
        Dim rpi = _standIn.Connect()
        Dim res As String = "untouched"
        Assert.True(rpi.InactivateTemplate(SeededTemplate, res))
        ' On success res is left as it was, not cleared.
        Assert.Equal("untouched", res)
        Assert.Single(_standIn.Logged("RecordOperationPerform spec 69167a62-fe84-49a7-8535-9ec527e23359 record " & SeededTemplate))

        Dim err As String = Nothing
        rpi.Init(_standIn.Url, StandIn.Database, "Tests", StandIn.User, "wrong", "", err)
        Assert.False(rpi.InactivateTemplate(SeededTemplate, res))
        Assert.StartsWith("Inactivate Template Error:", res)
        ' A refused login makes it return False with the 401 text inside the prefixed message.
        Assert.Contains("refused", res)
    End Sub

    <Fact>
    Public Sub ValidateXMLReportsEachFileOnItsOwn()
        Dim folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        Dim xsd = Path.Combine(folder, "s.xsd"), good = Path.Combine(folder, "good.xml"), bad = Path.Combine(folder, "bad.xml")
        File.WriteAllText(xsd, "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema'><xs:element name='n' type='xs:int'/></xs:schema>")
        File.WriteAllText(good, "<n>5</n>")
        File.WriteAllText(bad, "<n>five</n>")
        Dim rpi As New RPIClass
        Dim message As String = Nothing

        Assert.True(rpi.ValidateXML(good, xsd, message))
        Assert.False(rpi.ValidateXML(bad, xsd, message))
        Assert.StartsWith("Error: ", message)
        Assert.True(rpi.ValidateXML(good, xsd, message))
        ' Each call sets the message afresh, so a pass after a failure clears the earlier error to
        ' an empty string.
        Assert.Equal("", message)
        Directory.Delete(folder, True)
    End Sub

End Class
