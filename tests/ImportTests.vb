Imports Blackbaud.AppFx.XmlTypes.DataForms

''' <summary>
''' Importing a file and committing a batch through RPIClass against the in-process stand-in.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    Private Const Template As String = "c0e7d9a4-1b2f-4a6e-8d3c-5f9e0a7b0001"
    Private ReadOnly _standIn As New StandIn
    ''' <summary>
    ''' The folder name is a new GUID, so tests never share files; Dispose deletes it with
    ''' everything written into it.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _standIn.Dispose()
        Directory.Delete(_folder, True)
    End Sub

    Private Function WriteFile(ByVal name As String, ByVal bytes As Byte()) As String
        Dim file = Path.Combine(_folder, name)
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    ''' <summary>
    ''' The result of TryGetValueForPropertyAssignment is ignored, so a missing field gives Nothing
    ''' rather than failing the test.
    ''' </summary>
    Private Shared Function Text(ByVal item As DataFormItem, ByVal id As String) As String
        Dim value As String = Nothing
        item.TryGetValueForPropertyAssignment(id, value)
        Return value
    End Function

    ''' <summary>
    ''' Fails with the field ID as the message when the field is absent; a field that is not a
    ''' collection throws on the cast instead.
    ''' </summary>
    Private Shared Function Rows(ByVal item As DataFormItem, ByVal id As String) As DataFormItem()
        Dim field As DataFormFieldValue = Nothing
        Assert.True(item.TryGetValue(id, field), id)
        Return CType(field.Value, DataFormItemArrayValue).Items
    End Function

    <Fact>
    Public Sub ImportFileMapsColumnsUploadsLaunchesAndCommits()
        Dim csv = System.Text.Encoding.UTF8.GetBytes("LOOKUP_ID,KEYNAME,NUMBER,ISPRIMARY,NUMBER2,PHONES_ISPRIMARY2,ATTRIBUTES_VALUE,SPOUSE_LOOKUPID" & vbLf &
                                              "C-1,Smith,555-0101,1,555-0201,0,Gold,C-9" & vbLf & "C-2,Jones,555-0102,1,,,Silver," & vbLf & "C-3,Brown,,,,,," & vbLf)
        Dim file = WriteFile("people.csv", csv)
        Dim rpi = _standIn.Connect()
        rpi.ClearCollectionFields()
        rpi.AddToCollectionFields("PHONES", "NUMBER^ISPRIMARY")
        ' Registering PHONES twice is expected to give two column-map rows: index 1 takes NUMBER
        ' and PHONES_ISPRIMARY, index 2 the suffixed NUMBER2 and PHONES_ISPRIMARY2.
        rpi.AddToCollectionFields("PHONES", "NUMBER^ISPRIMARY")
        rpi.AddToCollectionFields("ATTRIBUTES", "VALUE")
        rpi.AddToCollectionFields("RELATIONSHIPS", "SPOUSE_LOOKUPID")
        Dim res As String = Nothing

        Dim importId = rpi.ImportFile("Nightly", Template, file, "LOOKUP_ID^KEYNAME", res)
        Assert.Equal("", res)
        Assert.Equal(csv, _standIn.Service.GetRecordFile(importId))
        Dim saved = _standIn.Service.GetRecord(importId)
        Assert.Equal("people.csv", Text(saved, "FILENAME"))
        Dim map = Rows(saved, "COLUMNMAP")
        Assert.Equal({"LOOKUP_ID", "KEYNAME", "PHONES", "PHONES", "ATTRIBUTES", "RELATIONSHIPS"}, map.Select(Function(r) Text(r, "BATCHTEMPLATECOLUMN")))
        Assert.Equal("KEYNAME", Text(map(1), "IMPORTFILECOLUMN"))
        ' Renders each collection field of a column-map row as fileColumn>templateColumn#index,
        ' joined by commas, so a whole row can be compared as one string.
        Dim described = Function(r As DataFormItem) String.Join(",", Rows(r, "COLLECTIONFIELDCOLUMNMAP").Select(Function(f) Text(f, "IMPORTFILECOLUMN") & ">" & Text(f, "BATCHTEMPLATECOLUMN") & "#" & Text(f, "INDEX")))
        Assert.Equal("NUMBER>NUMBER#1,PHONES_ISPRIMARY>ISPRIMARY#1", described(map(2)))
        Assert.Equal("NUMBER2>NUMBER#2,PHONES_ISPRIMARY2>ISPRIMARY#2", described(map(3)))
        Assert.Equal("ATTRIBUTES_VALUE>VALUE#1", described(map(4)))
        Assert.Equal("SPOUSE_LOOKUPID>SPOUSE_IMPORTLOOKUPID#1", described(map(5)))

        _standIn.WaitForLaunch(importId)
        Assert.Single(_standIn.Logged("BusinessProcessLaunch process c5b4af35-5239-4380-a784-bf2336d9cb7c parameter set " & importId))
        Dim numRecs As String = Nothing, message As String = Nothing, batchId As String = Nothing, running As String = Nothing, additional As String = Nothing
        ' batchId is filled by this call, so the comparison below uses the batch created by the
        ' import launch.
        Assert.Equal("Completed", rpi.GetBatchStatus(importId, numRecs, message, batchId, running, additional))
        Assert.Equal("3", numRecs)
        Assert.Equal("False", running)
        Dim parts = additional.Split("^"c)
        Assert.Equal(7, parts.Length)
        ' The last four of the seven ^-separated parts are the batch ID, two zero exception counts
        ' and the processed count of 3.
        Assert.Equal({batchId, "0", "0", "3"}, parts.Skip(3))

        Assert.True(rpi.CommitBatch(batchId, res))
        _standIn.WaitForLaunch(batchId)
        Assert.Single(_standIn.Logged("BusinessProcessLaunch process 2d0785f5-bf9f-4e1f-81cf-d2e5fc01dc85 parameter set " & batchId))
        Assert.Equal("Completed", rpi.GetCommitStatus(batchId, numRecs, message, additional))
        Assert.Equal("3", numRecs)
    End Sub

    <Fact>
    Public Sub UploadGoesInChunksAndRaisesFileProgress()
        Dim bytes = Enumerable.Range(0, 10000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim file = WriteFile("big.csv", bytes)
        Dim rpi = _standIn.Connect()
        Dim progress As New List(Of String)
        AddHandler rpi.FileProgress, Sub(part, total) progress.Add(part & "/" & total)
        Dim res As String = Nothing

        Dim importId = rpi.ImportFile("Big", Template, file, "LOOKUP_ID", res)
        Assert.Equal("", res)
        Assert.Equal({"1/3", "2/3", "3/3"}, progress)
        Assert.Equal(bytes, _standIn.Service.GetRecordFile(importId))
        Dim uploads = _standIn.Logged("Upload key")
        Assert.Equal(3, uploads.Length)
        Assert.EndsWith("initial True: 4096 bytes held", uploads(0))
        Assert.EndsWith("initial False: 8192 bytes held", uploads(1))
        Assert.EndsWith("initial False: 10000 bytes held", uploads(2))
    End Sub

    <Fact>
    Public Sub ImportFailuresReturnEmptyAndLaunchNothing()
        Dim rpi = _standIn.Connect()
        Dim res As String = Nothing
        ' A missing file yields an empty ID with the error carried in res.
        Assert.Equal("", rpi.ImportFile("Missing", Template, Path.Combine(_folder, "none.csv"), "LOOKUP_ID", res))
        Assert.StartsWith("ImportFile Error: ", res)

        ' A fresh RPIClass with only Init called is expected to fail both ImportFile and
        ' CommitBatch with their prefixed errors.
        Dim notConnected As New RPIClass
        Dim err As String = Nothing
        notConnected.Init(_standIn.Url, StandIn.Database, "Tests", StandIn.User, StandIn.Password, "", err)
        res = Nothing
        Assert.Equal("", notConnected.ImportFile("Early", Template, WriteFile("a.csv", {65}), "LOOKUP_ID", res))
        Assert.StartsWith("ImportFile Error: ", res)
        Assert.False(notConnected.CommitBatch(Template, res))
        Assert.StartsWith("CommitBatch Error: ", res)

        Threading.Thread.Sleep(200)
        Assert.Empty(_standIn.Logged("DataFormSave"))
        Assert.Empty(_standIn.Logged("BusinessProcessLaunch"))
    End Sub

End Class
