' Does what the desktop program does through COM: creates FirstClassLibrary.RPIClass, connects,
' and calls each public method, printing each result and each ByRef output.
' Usage: Example.exe URL USER PASSWORD DATABASE TEMPLATENAME FIELDS IMPORTFILE [XMLFILE XSDFILE]
' FIELDS is caret-separated, for example KEYNAME^LOOKUP_ID.
Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length < 7 Then
            Console.Error.WriteLine("usage: Example.exe URL USER PASSWORD DATABASE TEMPLATENAME FIELDS IMPORTFILE [XMLFILE XSDFILE]")
            Return 2
        End If
        Dim url = args(0), user = args(1), password = args(2), database = args(3)
        Dim templateName = args(4), fields = args(5), importFile = args(6)
        Const ConstituentUpdateBatch As String = "877DBC83-98F9-4008-98A0-902FDB35E819"
        Dim rpi As Object = CreateObject("FirstClassLibrary.RPIClass")
        AddHandler CType(rpi, FirstClassLibrary.RPIClass).FileProgress, Sub(part, total) Console.WriteLine("FileProgress: part {0} of {1}", part, total)
        ' err and res are shared ByRef outputs reused by many calls; each print shows the value
        ' left by the call on its own line, because arguments are evaluated left to right.
        Dim err As String = "", res As String = "", isValid As Boolean

        Console.WriteLine("Method: {0}", rpi.Method())
        Console.WriteLine("Init: {0} sError='{1}'", rpi.Init(url, database, "FirstClassExample", user, password, "", err), err)
        Console.WriteLine("InitSVC: {0} sError='{1}'", rpi.InitSVC(url, user, password, "", err), err)
        Dim databases = rpi.getDataBaseList(url, user, password, "", "", isValid)
        ' Late binding on an Object needs Option Strict Off, so each later call on rpi resolves at
        ' run time, much as a COM client would; the cast here needs rpi to really be RPIClass to
        ' attach the handler.
        Console.WriteLine("getDataBaseList: isValidLogin={0}{1}{2}", isValid, vbLf, databases.ToString().TrimEnd())
        Console.WriteLine("getCountryList: {0}", Replace(rpi.getCountryList(), vbCr, vbLf & "  "))

        ' cubID feeds both EditConstituentBatchTemplate and ImportFile, while templateID only goes
        ' to the edit and inactivate calls.
        Dim cubID = rpi.AddConstituentBatchTemplate(res)
        Console.WriteLine("AddConstituentBatchTemplate: '{0}' res='{1}'", cubID, res)
        Dim templateID = rpi.AddBatchTemplate(templateName, "Made by the example", ConstituentUpdateBatch, "Constituent Update Batch", fields, res)
        Console.WriteLine("AddBatchTemplate {0} [{1}]: '{2}' res='{3}'", templateName, fields, templateID, res)
        Console.WriteLine("EditConstituentBatchTemplate: '{0}' res='{1}'", rpi.EditConstituentBatchTemplate(cubID, res), res)
        Console.WriteLine("EditConstituentBatchTemplateDelphi: '{0}' res='{1}'", rpi.EditConstituentBatchTemplateDelphi(templateID, ConstituentUpdateBatch, fields, "Constituent Update Batch", res), res)
        Console.WriteLine("FindBatchTemplate Spring Appeal/Revenue Batch: '{0}'", rpi.FindBatchTemplate("Spring Appeal", "Revenue Batch"))
        Console.WriteLine("FindBatchTemplate TA_CUB/Constituent Update Batch: '{0}'", rpi.FindBatchTemplate("TA_CUB", "Constituent Update Batch"))
        Console.WriteLine("InactivateTemplate {0}: {1} res='{2}'", templateID, rpi.InactivateTemplate(templateID, res), res)
        ' ValidateXML runs only when both optional paths are given; with eight arguments it is
        ' skipped.
        If args.Length >= 9 Then Console.WriteLine("ValidateXML: {0} error='{1}'", rpi.ValidateXML(args(7), args(8), err), err)

        ' The collection fields are cleared first so that only the two layouts added next are in
        ' place when ImportFile runs.
        rpi.ClearCollectionFields()
        rpi.AddToCollectionFields("PHONES", "NUMBER^ISPRIMARY")
        rpi.AddToCollectionFields("ATTRIBUTES", "VALUE")
        Console.WriteLine("GetLayoutName ATTRIBUTES/VALUE: {0}", rpi.GetLayoutName("ATTRIBUTES", "VALUE"))
        Dim importID = rpi.ImportFile("Example import", cubID, importFile, "LOOKUP_ID^KEYNAME", res)
        Console.WriteLine("ImportFile {0}: '{1}' res='{2}'", importFile, importID, res)
        ' An empty import ID ends the run with exit code 1 before any polling.
        If importID = "" Then Return 1

        Dim numRecs As String = "", statusMsg As String = "", batchID As String = "", running As String = "", additional As String = ""
        Dim status As String = Nothing
        ' Polls at most 50 times, 100 ms apart, so roughly 5 seconds; a thrown exception counts
        ' the same as a Nothing status and the loop tries again.
        For attempt = 1 To 50
            Try
                status = rpi.GetBatchStatus(importID, numRecs, statusMsg, batchID, running, additional)
            Catch ex As Exception
                status = Nothing
            End Try
            If status IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The status is read once more outside the Try, so the printed outputs come from this last
        ' call even when the loop timed out.
        status = rpi.GetBatchStatus(importID, numRecs, statusMsg, batchID, running, additional)
        Console.WriteLine("GetBatchStatus: '{0}' NumRecsProc={1} StatusMsg='{2}' returnBatchID={3} runningStatus={4} additionalStatus={5}", status, numRecs, statusMsg, batchID, running, additional)
        ' batchID is the ByRef output from GetBatchStatus, not the import ID.
        Console.WriteLine("CommitBatch {0}: {1} res='{2}'", batchID, rpi.CommitBatch(batchID, res), res)
        status = Nothing
        ' Same 50 by 100 ms polling as above, but with no Try, so an exception here ends Main.
        For attempt = 1 To 50
            status = rpi.GetCommitStatus(batchID, numRecs, statusMsg, additional)
            If status IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        status = rpi.GetCommitStatus(batchID, numRecs, statusMsg, additional)
        Console.WriteLine("GetCommitStatus: '{0}' NumRecsProc={1} StatusMsg='{2}'", status, numRecs, statusMsg)
        Return 0
    End Function
End Module
