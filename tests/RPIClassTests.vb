Public Class RPIClassTests

    <Fact>
    Public Sub MethodAnswersWithoutAConnection()
        Dim rpi As Object = CreateObject("FirstClassLibrary.RPIClass")
        Assert.Equal("Connection to DLL Successful!", rpi.Method())
    End Sub

    <Fact>
    Public Sub GetLayoutNamePrefixesOnlyAttributeCollections()
        Dim rpi As New RPIClass
        Assert.Equal("ATTRIBUTES_VALUE", rpi.GetLayoutName("ATTRIBUTES", "VALUE"))
        Assert.Equal("NUMBER", rpi.GetLayoutName("PHONES", "NUMBER"))
        Assert.Equal("VALUE", rpi.GetLayoutName("attributes", "VALUE"))
    End Sub

End Class
