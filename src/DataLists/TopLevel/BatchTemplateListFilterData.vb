' Holds the filter values for the batch template list and turns them into the parameter item that
' a data list request expects. The site filter mode is stored once, in SITEFILTERMODE, and is
' exposed in two other ways. One is the shared BatchTemplateListEnums type, reached through an
' integer cast. The other is display text that maps to and from the four modes.
' BuildDataFormItemForFilter reads CATEGORY, INCLUDEINACTIVE and SITEFILTERMODE into the item by
' name.
Imports System.ComponentModel
Imports System.Linq
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.XmlTypes
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy

Namespace DataLists.TopLevel
   
   
   <Serializable()> _
   <System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>  _
   Public NotInheritable Class BatchTemplateListFilterData
      
      <EditorBrowsable(EditorBrowsableState.Never)>  _
      Public Enum SITEFILTERMODEVALUES
         
         [All_Sites] = 0
         
         [My_Site] = 1
         
         [My_SiteS_Branch] = 2
         
         [Selected_Sites] = 3
      End Enum
      
      ''' <summary>
      ''' Both casts go through the underlying integer, so each mode maps to the member of the other
      ''' enum with the same number; the mapping holds only while
      ''' BatchTemplateListEnums.SITEFILTERMODE numbers its modes the same way as
      ''' SITEFILTERMODEVALUES.
      ''' </summary>
      Public Property [SITEFILTERMODE_IDVALUE] As BatchTemplateListEnums.SITEFILTERMODE
         Get
            Return CType(Me.SITEFILTERMODE,BatchTemplateListEnums.SITEFILTERMODE)
         End Get
         Set
            Me.SITEFILTERMODE = CType(value,BatchTemplateListFilterData.SITEFILTERMODEVALUES)
         End Set
      End Property
      
      Public Property [SITEFILTERMODE_IDVALUE_TRANSLATION] As String
         Get
            ' A stored number outside 0 to 3, which the integer casts can produce, reads back as
            ' an empty string.
            Select Case (Me.SITEFILTERMODE)
               Case BatchTemplateListFilterData.SITEFILTERMODEVALUES.All_Sites
                  Return "All sites"
               Case BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_Site
                  Return "My site"
               Case BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_SiteS_Branch
                  Return "My site's branch"
               Case BatchTemplateListFilterData.SITEFILTERMODEVALUES.Selected_Sites
                  Return "Selected sites"
               Case Else
                  Return String.Empty
            End Select
         End Get
         Set
            Dim value_local As String = value
            If (value_local = "All sites") Then
               Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.All_Sites
            ElseIf (value_local = "My site") Then
               Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_Site
            ElseIf (value_local = "My site's branch") Then
               Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_SiteS_Branch
            ElseIf (value_local = "Selected sites") Then
               Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.Selected_Sites
            Else
               ' Exact text is tried first. Failing that, the upper-cased text is compared, so
               ' "selected SITES" becomes "SELECTED SITES" and sets Selected_Sites (3).
               Dim value_ucase As String = UCase(value)
               If (value_ucase = "ALL SITES") Then
                  Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.All_Sites
               ElseIf (value_ucase = "MY SITE") Then
                  Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_Site
               ElseIf (value_ucase = "MY SITE'S BRANCH") Then
                  Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.My_SiteS_Branch
               ElseIf (value_ucase = "SELECTED SITES") Then
                  Me.SITEFILTERMODE = BatchTemplateListFilterData.SITEFILTERMODEVALUES.Selected_Sites
               Else
                  ' Any other text, including an empty string, throws and leaves the stored mode
                  ' unchanged.
                  Throw New ArgumentOutOfRangeException("value", String.Format("Invalid SITEFILTERMODE_IDVALUE_TRANSLATION: {0}", value))
               End If
            End If
         End Set
      End Property
      
      Public Property [CATEGORY] As String
      
      Public Property [INCLUDEINACTIVE] As Nullable(Of Boolean)
      
      <Browsable(false)>  _
      <EditorBrowsable(EditorBrowsableState.Never)>  _
      Public Property [SITEFILTERMODE] As BatchTemplateListFilterData.SITEFILTERMODEVALUES = BatchTemplateListFilterData.SITEFILTERMODEVALUES.All_Sites
      
      Friend Function BuildDataFormItemForFilter() As DataFormItem
         Dim dfi As DataFormItem = New DataFormItem
         Dim test As Object = Nothing
         test = Me.CATEGORY
         dfi.SetValueIfNotNull("CATEGORY", test)
         test = Me.INCLUDEINACTIVE
         dfi.SetValueIfNotNull("INCLUDEINACTIVE", test)
         ' Unlike CATEGORY and INCLUDEINACTIVE, which can be Nothing, the boxed enum is never
         ' Nothing, so it reaches SetValueIfNotNull with a value every time.
         test = Me.SITEFILTERMODE
         dfi.SetValueIfNotNull("SITEFILTERMODE", test)
         ' Returns Nothing when no values were recorded, so the caller can tell an empty filter
         ' from one that has values.
         If ((Not (dfi.Values) Is Nothing)  _
                  AndAlso (dfi.Values.Count <> 0)) Then
            Return dfi
         End If
         Return Nothing
      End Function
   End Class
End Namespace
