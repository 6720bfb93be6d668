Imports System.Web.Services.Protocols
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports FirstClassLibrary.AddForms.BatchInstance
Imports FirstClassLibrary.DataLists.Batch
Imports FirstClassLibrary.DataLists.TopLevel
Imports FirstClassLibrary.EditForms.Batch
Imports FirstClassLibrary.EditForms.BatchInstance
Imports FirstClassLibrary.EditForms.ImportProcess
Imports FirstClassLibrary.RecordOperations.BatchDesign

''' <summary>
''' The generated wrappers, used through their own shared members against the in-process stand-in.
''' </summary>
Public Class WrapperTests
    Implements IDisposable

    ''' <summary>
    ''' These record IDs are looked up in the seed file that StandIn loads, so each must match a
    ''' record there. TemplateId also serves as a segment filter value and as the record for the
    ''' record operations.
    ''' </summary>
    Private Const TemplateId As String = "c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0001"
    Private Const OtherTemplateId As String = "c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0003"
    Private Const BatchRecord As String = "e4b0c1d2-7a8f-4b3e-9c6d-1a2b3c4d0100"
    Private Const ImportRecord As String = "a1b2c3d4-e5f6-4a7b-8c9d-0e1f2a3b0200"
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test starts its own service
    ''' on a fresh loopback port, built from seed.xml.
    ''' </summary>
    Private ReadOnly _standIn As New StandIn

    ''' <summary>
    ''' xUnit calls Dispose after each test on classes that implement IDisposable, which stops that
    ''' test's service.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _standIn.Dispose()
    End Sub

    ''' <summary>
    ''' Each field is written, saved, reloaded and compared, which covers the string, Guid, integer,
    ''' decimal and boolean conversions in both directions.
    ''' </summary>
    <Fact>
    Public Sub EditFormValuesOfEachTypeComeBackAsTheyWent()
        Dim provider = _standIn.Provider()
        Dim owner = Guid.NewGuid()
        Dim batch = BatchEditForm2.LoadData(provider, BatchRecord)
        ' The seed value of 3 is checked first, so the later check for 42 can only pass if the
        ' save landed.
        Assert.Equal(3, batch.PROJECTEDNUMBEROFRECORDS)
        batch.DESCRIPTION = "Changed"
        batch.OWNERID = owner
        batch.PROJECTEDNUMBEROFRECORDS = 42
        batch.PROJECTEDTOTALAMOUNT = 1234.56D
        batch.AUTOSAVEONROWCHANGE = True
        ' An edit form saves into the record it loaded, so Save returns the same ID it was given.
        Assert.Equal(BatchRecord, batch.Save(provider))
        batch = BatchEditForm2.LoadData(provider, BatchRecord)
        Assert.Equal("Changed", batch.DESCRIPTION)
        Assert.Equal(owner, batch.OWNERID)
        Assert.Equal(42, batch.PROJECTEDNUMBEROFRECORDS)
        Assert.Equal(1234.56D, batch.PROJECTEDTOTALAMOUNT)
        Assert.True(batch.AUTOSAVEONROWCHANGE)

        Dim template = BatchTemplateEditForm.LoadData(provider, TemplateId)
        Assert.Equal("Batch Entry", template.TEMPLATEPERMISSIONS.Single().NAME)
        ' Lowercase text is written here, but the reload on the later line expects "Import only".
        ' So what comes back is not the raw string that was set; CodesTranslateBothWays shows
        ' GetId rejecting this same lowercase text.
        template.TEMPLATEUSECODE_IDVALUE_TRANSLATION = "import only"
        template.TEMPLATEPERMISSIONS(0).GRANTORDENY_IDVALUE_TRANSLATION = "Denied"
        template.Save(provider)
        template = BatchTemplateEditForm.LoadData(provider, TemplateId)
        Assert.Equal("Import only", template.TEMPLATEUSECODE_IDVALUE_TRANSLATION)
        Assert.Equal("Denied", template.TEMPLATEPERMISSIONS.Single().GRANTORDENY_IDVALUE_TRANSLATION)
        ' Only GRANTORDENY was changed on the permission row, so an unchanged SYSTEMROLEID shows
        ' that the row's other fields survive a save of the collection.
        Assert.Equal(New Guid("f1a7c5d4-6e8b-4c0d-9e3f-4a5b6c7d0002"), template.TEMPLATEPERMISSIONS.Single().SYSTEMROLEID)
    End Sub

    <Fact>
    Public Sub CommitParameterAndImportProcessEditFormsSaveIntoTheirRecord()
        Dim provider = _standIn.Provider()
        ' The commit parameter form is keyed by the batch record itself, so its settings are saved
        ' into that batch.
        Dim commit = BatchCommitProcessParameterEditForm4.LoadData(provider, BatchRecord)
        Assert.Equal("CUB-100", commit.BATCHNUMBER)
        Assert.False(commit.CREATEOUTPUTIDSET)
        commit.CREATEOUTPUTIDSET = True
        commit.OUTPUTIDSETNAME = "Committed rows"
        commit.Save(provider)
        commit = BatchCommitProcessParameterEditForm4.LoadData(provider, BatchRecord)
        Assert.True(commit.CREATEOUTPUTIDSET)
        Assert.Equal("Committed rows", commit.OUTPUTIDSETNAME)

        Dim import = ImportProcessEditForm.LoadData(provider, ImportRecord)
        ' The column map is read by its file column here and by its template column after the
        ' save. In both cases it must keep the same two names in the same order, even though only
        ' NAME was changed.
        Assert.Equal({"LOOKUP_ID", "KEYNAME"}, import.COLUMNMAP.Select(Function(c) c.IMPORTFILECOLUMN))
        import.NAME = "Renamed import"
        import.Save(provider)
        import = ImportProcessEditForm.LoadData(provider, ImportRecord)
        Assert.Equal("Renamed import", import.NAME)
        Assert.Equal({"LOOKUP_ID", "KEYNAME"}, import.COLUMNMAP.Select(Function(c) c.BATCHTEMPLATECOLUMN))

        ' Both forms write BATCHTEMPLATEID on the same import record. The first moves it to
        ' OtherTemplateId and the second moves it back, so each assertion proves that its own
        ' form's save took effect.
        Dim modeling = ModelingAndPropensityImportProcessEditForm.LoadData(provider, ImportRecord)
        modeling.BATCHTEMPLATEID = New Guid(OtherTemplateId)
        modeling.Save(provider)
        Assert.Equal(New Guid(OtherTemplateId), ModelingAndPropensityImportProcessEditForm.LoadData(provider, ImportRecord).BATCHTEMPLATEID)
        Dim giving = RE7IntegrationGivingSummaryImportProcessEditForm.LoadData(provider, ImportRecord)
        giving.BATCHTEMPLATEID = New Guid(TemplateId)
        giving.Save(provider)
        Assert.Equal(New Guid(TemplateId), RE7IntegrationGivingSummaryImportProcessEditForm.LoadData(provider, ImportRecord).BATCHTEMPLATEID)

        ' Qualified in full because Batch is also the last part of an imported namespace.
        Dim batch = EditForms.Batch.Batch.LoadData(provider, BatchRecord)
        batch.ERRORFILTER = "2"
        batch.Save(provider)
        Assert.Equal("2", EditForms.Batch.Batch.LoadData(provider, BatchRecord).ERRORFILTER)
    End Sub

    <Fact>
    Public Sub AddFormsLoadDefaultsAndSaveNewRecords()
        Dim provider = _standIn.Provider()
        ' The fixed ID is passed as LoadData's second argument, and the defaults returned for it
        ' turn AUTOSAVEONROWCHANGE on.
        Dim template = BatchTemplateAddForm2.LoadData(provider, "877DBC83-98F9-4008-98A0-902FDB35E819")
        Assert.True(template.AUTOSAVEONROWCHANGE)
        template.NAME = "Added template"
        Dim templateId = template.Save(provider)
        Dim name As String = Nothing
        ' The record is read directly from the service rather than through an edit form.
        ' TryGetValueForPropertyAssignment converts the stored value to the type of the target
        ' variable: String here, Guid further down.
        Assert.True(_standIn.Service.GetRecord(templateId).TryGetValueForPropertyAssignment("NAME", name))
        Assert.Equal("Added template", name)

        Dim batch = AddForms.Batch.BatchAddForm2.LoadData(provider)
        batch.BATCHTEMPLATEID = New Guid(TemplateId)
        batch.PROJECTEDTOTALAMOUNT = 9.5D
        Dim batchId = batch.Save(provider)
        Dim field As DataFormFieldValue = Nothing
        ' TryGetValue returns the raw DataFormFieldValue, so the decimal is compared on its Value.
        Assert.True(_standIn.Service.GetRecord(batchId).TryGetValue("PROJECTEDTOTALAMOUNT", field))
        Assert.Equal(9.5D, field.Value)

        Dim import = AddForms.ImportProcess.ImportProcessAddForm.LoadData(provider)
        import.NAME = "Added import"
        import.BATCHTEMPLATEID = New Guid(TemplateId)
        Dim importId = import.Save(provider)
        ' Separate add-form saves must create separate records.
        Assert.NotEqual(batchId, importId)
        Dim importTemplate As Guid
        Assert.True(_standIn.Service.GetRecord(importId).TryGetValueForPropertyAssignment("BATCHTEMPLATEID", importTemplate))
        Assert.Equal(New Guid(TemplateId), importTemplate)
        ' Assert.Single requires exactly one logged DataFormSave for this form's spec, so one Save
        ' sends one request.
        Assert.Single(_standIn.Logged("DataFormSave form " & AddForms.ImportProcess.ImportProcessAddForm.SpecId.ToString()))

        Dim modeling = AddForms.ImportProcess.ModelingAndPropensityImportProcessAddForm.LoadData(provider)
        modeling.BATCHTEMPLATEID = New Guid(TemplateId)
        Dim giving = AddForms.ImportProcess.RE7IntegrationGivingSummaryImportProcessAddForm.LoadData(provider)
        giving.BATCHTEMPLATEID = New Guid(TemplateId)
        ' Both Saves run while the array is built, modeling first and then giving. The loop then
        ' checks the template stored on each new record, reusing importTemplate.
        For Each saved In {modeling.Save(provider), giving.Save(provider)}
            Assert.True(_standIn.Service.GetRecord(saved).TryGetValueForPropertyAssignment("BATCHTEMPLATEID", importTemplate))
            Assert.Equal(New Guid(TemplateId), importTemplate)
        Next
    End Sub

    <Fact>
    Public Sub ImportSavedByTheAddFormOpensInTheEditFormThatHoldsItsOwnerAsText()
        Dim provider = _standIn.Provider()
        Dim owner = Guid.NewGuid()
        Dim added = AddForms.ImportProcess.ImportProcessAddForm.LoadData(provider)
        added.NAME = "Owned import"
        added.BATCHOWNERID = owner
        Dim importId = added.Save(provider)
        Dim import = ImportProcessEditForm.LoadData(provider, importId)
        Assert.Equal(owner.ToString(), import.BATCHOWNERID)
        import.NAME = "Owned import, renamed"
        Assert.Equal(importId, import.Save(provider))
        import = ImportProcessEditForm.LoadData(provider, importId)
        Assert.Equal("Owned import, renamed", import.NAME)
        Assert.Equal(owner.ToString(), import.BATCHOWNERID)
    End Sub

    <Fact>
    Public Sub DataListsConvertTheirColumnsAndSendFilterAndContext()
        Dim provider = _standIn.Provider()
        ' INCLUDEINACTIVE brings back the inactive third row, and rows are expected in seed order.
        Dim countries = CountryList.GetRows(provider, New CountryListFilterData With {.INCLUDEINACTIVE = True})
        Assert.Equal(New Guid("6b1a7f0e-54a1-4c39-9d1e-0c8a2f61a001"), countries(0).ID)
        Assert.True(countries(0).DEFAULT)
        Assert.False(countries(2).Active)
        ' PHONEFORMATCODE is a Byte property, so the expected value is a Byte as well.
        Assert.Equal(CByte(1), countries(1).PHONEFORMATCODE)
        Assert.Equal(2, BatchTemplateList.GetRows(provider, New BatchTemplateListFilterData)(2).TEMPLATEUSECODE)

        ' BatchRecord is sent as the list's context and TemplateId as the segment filter. Single
        ' requires exactly one matching row.
        Dim segment = DirectMarketingEffortBatchSegmentList.GetRows(provider, BatchRecord, New DirectMarketingEffortBatchSegmentListFilterData With {.SEGMENTID = New Guid(TemplateId)}).Single()
        Assert.Equal(25.5D, segment.EXPECTEDGIFTAMOUNT)
        Assert.Equal(1000, segment.RENTALQUANTITY)
        Assert.Equal(CByte(3), segment.USAGECODE)
        Dim line = _standIn.Logged("DataListLoad list " & DirectMarketingEffortBatchSegmentList.SpecId.ToString()).Single()
        ' The log line must carry both the context and the filter value, which proves both reached
        ' the service.
        Assert.Contains("context " & BatchRecord, line)
        Assert.Contains(TemplateId, line)

        ' This overload converts rows that are already in memory. A row holding only two values
        ' makes the conversion throw InvalidOperationException.
        Dim shortRow As New DataListResultRow With {.Values = {"6b1a7f0e-54a1-4c39-9d1e-0c8a2f61a001", "Short"}}
        Assert.Throws(Of InvalidOperationException)(Function() CountryList.GetRows({shortRow}))
    End Sub

    <Fact>
    Public Sub RecentStatusViewFormsLoadTheirFields()
        Dim provider = _standIn.Provider()
        Dim import = ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(provider, ImportRecord)
        Assert.Equal("Completed", import.STATUS)
        Assert.False(import.ISRUNNING)
        Assert.Equal(New Guid(BatchRecord), import.BATCHCREATEDID)
        Assert.Equal("CUB-100", import.BATCHCREATED)
        ' This view form is loaded with the import record's ID. TOTALNUMBERPROCESSED comes back as
        ' text, not a number.
        Dim process = ViewForms.BusinessProcessParameterSet.BusinessProcessParameterSetRecentStatusViewForm.LoadData(provider, ImportRecord)
        Assert.Equal("Import finished.", process.MESSAGE)
        Assert.Equal("2", process.TOTALNUMBERPROCESSED)
        ' An empty record ID is rejected with ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() ViewForms.ImportProcess.ImportProcessRecentStatusViewForm.LoadData(provider, ""))
    End Sub

    <Fact>
    Public Sub RecordOperationsReachTheServiceWithTheirSpec()
        Dim provider = _standIn.Provider()
        BatchMakeActive.ExecuteOperation(provider, TemplateId)
        ' The log line carries both the spec ID and the record ID, and Assert.Single requires
        ' exactly one perform.
        Assert.Single(_standIn.Logged("RecordOperationPerform spec " & BatchMakeActive.SpecId.ToString() & " record " & TemplateId))
        ' Each operation has its own confirmation text, fetched from the service for the given
        ' record.
        Assert.Equal("Are you sure you want to mark this batch template active?", BatchMakeActive.GetPrompt(provider, TemplateId))
        Assert.Equal("Are you sure you want to mark this batch template inactive?", BatchMakeInactive.GetPrompt(provider, TemplateId))
    End Sub

    <Fact>
    Public Sub CodesTranslateBothWays()
        Assert.Equal(BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.Import_Only, BatchTemplateAddFormCodes.TEMPLATEUSECODEVALUES_GetId("Import only"))
        Assert.Equal("System-defined", BatchTemplateAddFormCodes.TEMPLATEUSECODEVALUES_GetDescription(BatchTemplateAddFormData.TEMPLATEUSECODEVALUES.SystemDefined))
        ' GetId matches descriptions with case sensitivity, so lowercase text raises
        ' ArgumentOutOfRangeException.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() BatchTemplateAddFormCodes.TEMPLATEUSECODEVALUES_GetId("import only"))
        ' An enum value with no defined description yields an empty string instead of an
        ' exception.
        Assert.Equal("", BatchTemplateAddFormCodes.TEMPLATEUSECODEVALUES_GetDescription(CType(9, BatchTemplateAddFormData.TEMPLATEUSECODEVALUES)))
    End Sub

    <Fact>
    Public Sub ServiceRefusalsAndFaultsReachTheCallerWithTheirMessage()
        ' Provider("wrong") keeps the right user but sends a bad password. CType(Nothing, ...)
        ' picks the GetRows overload that takes a filter. The refusal arrives as a SoapException
        ' that carries the service's message.
        Dim refused = Assert.Throws(Of SoapException)(Function() CountryList.GetRows(_standIn.Provider("wrong"), CType(Nothing, CountryListFilterData)))
        Assert.Contains("password was refused", refused.Message)
        ' This ID differs from BatchRecord only in its last digits and has no seed record. The
        ' fault message names the ID.
        Dim unknown = Assert.Throws(Of SoapException)(Function() BatchEditForm2.LoadData(_standIn.Provider(), "e4b0c1d2-7a8f-4b3e-9c6d-1a2b3c4d0999"))
        Assert.Contains("Record e4b0c1d2-7a8f-4b3e-9c6d-1a2b3c4d0999 was not found", unknown.Message)
    End Sub

End Class
