' Holds the values of the import-process add form as typed members and converts them to and from
' the AppFx DataFormItem shape. Loading runs through SetValues, which copies each named field only
' when the item supplies it. Saving runs through BuildDataFormItemForSave, which writes each
' property back under the same field name. COLUMNMAP is a nested collection: each
' COLUMNMAP_DATAITEM may carry COLLECTIONFIELDCOLUMNMAP_DATAITEM rows, and both directions recurse
' through these classes' own SetValues and BuildDataFormItemForSave. DataFormInstanceID ties the
' data to the spec id of ModelingAndPropensityImportProcessAddForm.
Imports Blackbaud.AppFx
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.WebAPI.ServiceProxy
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace AddForms.ImportProcess

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Strongly-typed wrapper class for the ModelingAndPropensityImportProcess class.
  ''' </summary>
  ''' -----------------------------------------------------------------------------
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")> _
    Public NotInheritable Class ModelingAndPropensityImportProcessAddFormData : Inherits Blackbaud.AppFx.WebAPI.AddFormData
        Public Property NAME As String
        Public Property DESCRIPTION As String
        Public Property IMPORTFILECLIENT As String
        Public Property IMPORTFILESERVER As String
        Public Property ORIGINALFILENAME As String
        ''' <summary>
        ''' Nothing means no template was supplied. A load leaves it Nothing when the field is
        ''' absent, and a save passes Nothing through SetValueIfNotNull.
        ''' </summary>
        Public Property BATCHTEMPLATEID As Nullable(Of Guid)
        ''' <summary>
        ''' A public field rather than a property, so SetValues and BuildDataFormItemForSave read
        ''' and replace the whole array. It stays Nothing until a load finds COLUMNMAP items.
        ''' </summary>
        Public COLUMNMAP As COLUMNMAP_DATAITEM()
        Public Property DATEFORMAT As String
        Public Property FUZZYDATEFORMAT As String
        Public Property MONTHDAYFORMAT As String
        ''' <summary>
        ''' These flags are nullable so that a field missing from the loaded item stays Nothing
        ''' instead of becoming False.
        ''' </summary>
        Public Property CODETABLEUSEID As Nullable(Of Boolean)
        Public Property SIMPLEDATALISTUSEID As Nullable(Of Boolean)
        Public Property USEDEFAULTVALUEWHENBLANK As Nullable(Of Boolean)
        Public Property BATCHOWNERID As String


        ''' <summary>
        ''' Starts with every member Nothing, ready to be filled in for a new add.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            ' A missing reply or missing item leaves every member Nothing instead of throwing.
            If reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            ' SetValues returns at once on Nothing, so a null item yields an empty instance.
            SetValues(dfi)
        End Sub

        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.New
            ' Parsing of the item XML is left to the base class.
            MyBase.SetValuesFromDataFormItem(dataFormItemXml)
        End Sub


        Public Overrides ReadOnly Property DataFormInstanceID As Guid
            Get
                ' Fixed to the wrapper's spec id, so every instance of this data class reports the
                ' same form.
                Return ModelingAndPropensityImportProcessAddForm.SpecId
            End Get
        End Property


        ''' <summary>
        ''' Creates a Data Form Item.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Return BuildDataFormItemForSave
        End Function

        ''' <summary>
        ''' Assigns only the fields present in dfi, and members it doesn't find keep their current
        ''' values. Calling it on a filled instance therefore merges the item into it rather than
        ''' resetting it.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            If dfi Is Nothing Then
                Return
            End If
            Dim value As Object = Nothing
            Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim bValue As Boolean
            Dim uiValue As System.Guid
            Dim sValue As String = Nothing
            Dim dtValue As Nullable(Of Date)
            Dim guidValue As Nullable(Of Guid)
            Dim boolValue As Nullable(Of Boolean)

            value = Nothing
            dfv = Nothing
            ' sValue is cleared before each string lookup so that every lookup starts from
            ' Nothing.
            sValue = Nothing
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("NAME", sValue) Then
                Me.NAME = sValue
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", sValue) Then
                Me.DESCRIPTION = sValue
            End If
            value = Nothing
            dfv = Nothing
            ' Read as a raw field value. A field holding Nothing or DBNull leaves IMPORTFILECLIENT
            ' unchanged.
            If dfi.TryGetValue("IMPORTFILECLIENT", dfv) Then
                If Not dfv Is Nothing Then
                    value = dfv.Value
                    If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                        If TypeOf value Is String Then
                            Me.IMPORTFILECLIENT = value
                        Else
                            Me.IMPORTFILECLIENT = value
                        End If
                    End If
                End If
            End If
            value = Nothing
            dfv = Nothing
            If dfi.TryGetValue("IMPORTFILESERVER", dfv) Then
                If Not dfv Is Nothing Then
                    value = dfv.Value
                    If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                        If TypeOf value Is String Then
                            Me.IMPORTFILESERVER = value
                        Else
                            Me.IMPORTFILESERVER = value
                        End If
                    End If
                End If
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("ORIGINALFILENAME", sValue) Then
                Me.ORIGINALFILENAME = sValue
            End If
            ' uiValue is a plain Guid. It is wrapped into the nullable property only when the
            ' lookup succeeds, so BATCHTEMPLATEID stays Nothing when the field is absent.
            uiValue = Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATEID", uiValue) Then
                Me.BATCHTEMPLATEID = uiValue
            End If
            value = Nothing
            dfv = Nothing
            ' A COLUMNMAP value carries a set of child DataFormItems. Each child becomes a new
            ' COLUMNMAP_DATAITEM through that class's SetValues, and the list replaces the whole
            ' array. For example, two child items give a two-element array in the same order. Zero
            ' items give an empty array, and a missing Items set leaves COLUMNMAP as it was.
            If dfi.TryGetValue("COLUMNMAP", dfv) Then
                If Not dfv Is Nothing Then
                    value = dfv.Value
                    If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                        ' value is typed Object, so Items is resolved late-bound at run time.
                        value = value.Items
                        If Not value Is Nothing Then
                            Dim tempArray As New System.Collections.Generic.List(Of Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM)
                            For Each dfiValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In value
                                Dim childData As Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM = New Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM()
                                childData.SetValues(dfiValue)
                                tempArray.Add(childData)
                            Next dfiValue
                            value = tempArray.ToArray()
                            Me.COLUMNMAP = value
                        End If
                    End If
                End If
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("DATEFORMAT", sValue) Then
                Me.DATEFORMAT = sValue
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("FUZZYDATEFORMAT", sValue) Then
                Me.FUZZYDATEFORMAT = sValue
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("MONTHDAYFORMAT", sValue) Then
                Me.MONTHDAYFORMAT = sValue
            End If
            ' bValue is reset to False before each flag lookup. A flag is set only when the lookup
            ' succeeds, so a missing field keeps the nullable at Nothing.
            bValue = False
            If dfi.TryGetValueForPropertyAssignment("CODETABLEUSEID", bValue) Then
                Me.CODETABLEUSEID = bValue
            End If
            bValue = False
            If dfi.TryGetValueForPropertyAssignment("SIMPLEDATALISTUSEID", bValue) Then
                Me.SIMPLEDATALISTUSEID = bValue
            End If
            bValue = False
            If dfi.TryGetValueForPropertyAssignment("USEDEFAULTVALUEWHENBLANK", bValue) Then
                Me.USEDEFAULTVALUEWHENBLANK = bValue
            End If
            value = Nothing
            dfv = Nothing
            ' Handled like IMPORTFILECLIENT: Nothing or DBNull leaves BATCHOWNERID unchanged.
            If dfi.TryGetValue("BATCHOWNERID", dfv) Then
                If Not dfv Is Nothing Then
                    value = dfv.Value
                    If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                        If TypeOf value Is String Then
                            Me.BATCHOWNERID = value
                        Else
                            Me.BATCHOWNERID = value
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds a new DataFormItem on each call, so repeated saves don't share state.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim dfi As New DataFormItem
            Dim value As Object = Nothing
            Dim dfvList As List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            Dim dfvItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

            value = Me.NAME
            dfi.SetValueIfNotNull("NAME", value)

            value = Me.DESCRIPTION
            dfi.SetValueIfNotNull("DESCRIPTION", value)

            value = Me.IMPORTFILECLIENT
            dfi.SetValueIfNotNull("IMPORTFILECLIENT", value)

            value = Me.IMPORTFILESERVER
            dfi.SetValueIfNotNull("IMPORTFILESERVER", value)

            value = Me.ORIGINALFILENAME
            dfi.SetValueIfNotNull("ORIGINALFILENAME", value)

            ' Assigning an empty Nullable(Of Guid) to Object gives Nothing, so an unset template
            ' id reaches SetValueIfNotNull as Nothing.
            value = Me.BATCHTEMPLATEID
            dfi.SetValueIfNotNull("BATCHTEMPLATEID", value)

            ' Each row is converted by COLUMNMAP_DATAITEM.BuildDataFormItemForSave, and the
            ' resulting DataFormItem array is stored under COLUMNMAP. An empty array is saved as
            ' an empty item array, and a Nothing array stays Nothing.
            value = Me.COLUMNMAP
            If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                dfvList = New List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                For Each child As Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM In value
                    dfvItem = child.BuildDataFormItemForSave()
                    dfvList.Add(dfvItem)
                Next child
                value = dfvList.ToArray()
            End If
            dfi.SetValueIfNotNull("COLUMNMAP", value)

            value = Me.DATEFORMAT
            dfi.SetValueIfNotNull("DATEFORMAT", value)

            value = Me.FUZZYDATEFORMAT
            dfi.SetValueIfNotNull("FUZZYDATEFORMAT", value)

            value = Me.MONTHDAYFORMAT
            dfi.SetValueIfNotNull("MONTHDAYFORMAT", value)

            ' An unset flag boxes to Nothing, the same way as BATCHTEMPLATEID.
            value = Me.CODETABLEUSEID
            dfi.SetValueIfNotNull("CODETABLEUSEID", value)

            value = Me.SIMPLEDATALISTUSEID
            dfi.SetValueIfNotNull("SIMPLEDATALISTUSEID", value)

            value = Me.USEDEFAULTVALUEWHENBLANK
            dfi.SetValueIfNotNull("USEDEFAULTVALUEWHENBLANK", value)

            value = Me.BATCHOWNERID
            dfi.SetValueIfNotNull("BATCHOWNERID", value)

            Return dfi
        End Function

        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            ' Sends the base class's item-based entry point through the same SetValues used by the
            ' constructors.
            SetValues(dataFormItem)
        End Sub


        ''' -----------------------------------------------------------------------------
        ''' <summary>Data type to represent an array element of COLUMNMAP</summary>
        ''' -----------------------------------------------------------------------------
        Public NotInheritable Class COLUMNMAP_DATAITEM
          ''' <summary>
          ''' IMPORTFILECOLUMN and BATCHTEMPLATECOLUMN form one pairing of a column from the import
          ''' file with a column of the batch template.
          ''' </summary>
          Public Property IMPORTFILECOLUMN As String
          Public Property BATCHTEMPLATECOLUMN As String
          ''' <summary>
          ''' Nested rows for this mapping, also a public array field, replaced as a whole on load.
          ''' </summary>
          Public COLLECTIONFIELDCOLUMNMAP As COLLECTIONFIELDCOLUMNMAP_DATAITEM()


            ''' <summary>
            ''' Called by the parent's SetValues once for each child item. As in the parent, a field
            ''' is assigned only when the item supplies it.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim value As Object = Nothing
                Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim sValue As String = Nothing
                Dim dtValue As Nullable(Of Date)

                value = Nothing
                dfv = Nothing
                sValue = Nothing
                sValue = Nothing
                If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", sValue) Then
                    Me.IMPORTFILECOLUMN = sValue
                End If
                sValue = Nothing
                If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", sValue) Then
                    Me.BATCHTEMPLATECOLUMN = sValue
                End If
                value = Nothing
                dfv = Nothing
                ' Same pattern as the parent's COLUMNMAP: each child item becomes a new
                ' COLLECTIONFIELDCOLUMNMAP_DATAITEM, in order, and the list replaces the array. A
                ' missing Items set leaves the array unchanged.
                If dfi.TryGetValue("COLLECTIONFIELDCOLUMNMAP", dfv) Then
                    If Not dfv Is Nothing Then
                        value = dfv.Value
                        If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                            value = value.Items
                            If Not value Is Nothing Then
                                Dim tempArray As New System.Collections.Generic.List(Of Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM)
                                For Each dfiValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem In value
                                    Dim childData As Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM = New Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM()
                                    childData.SetValues(dfiValue)
                                    tempArray.Add(childData)
                                Next dfiValue
                                value = tempArray.ToArray()
                                Me.COLLECTIONFIELDCOLUMNMAP = value
                            End If
                        End If
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Called by the parent's BuildDataFormItemForSave. It returns one DataFormItem for
            ''' this row, including its nested rows.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfi As New DataFormItem
                Dim value As Object = Nothing
                Dim dfvList As List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim dfvItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

                value = Me.IMPORTFILECOLUMN
                dfi.SetValueIfNotNull("IMPORTFILECOLUMN", value)

                value = Me.BATCHTEMPLATECOLUMN
                dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)

                ' Nested rows are converted one by one through
                ' COLLECTIONFIELDCOLUMNMAP_DATAITEM.BuildDataFormItemForSave. A Nothing array is
                ' passed on as Nothing.
                value = Me.COLLECTIONFIELDCOLUMNMAP
                If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                    dfvList = New List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                    For Each child As Global.FirstClassLibrary.AddForms.ImportProcess.ModelingAndPropensityImportProcessAddFormData.COLUMNMAP_DATAITEM.COLLECTIONFIELDCOLUMNMAP_DATAITEM In value
                        dfvItem = child.BuildDataFormItemForSave()
                        dfvList.Add(dfvItem)
                    Next child
                    value = dfvList.ToArray()
                End If
                dfi.SetValueIfNotNull("COLLECTIONFIELDCOLUMNMAP", value)

                Return dfi
            End Function

      ''' -----------------------------------------------------------------------------
      ''' <summary>Data type to represent an array element of COLLECTIONFIELDCOLUMNMAP</summary>
      ''' -----------------------------------------------------------------------------
    Public NotInheritable Class COLLECTIONFIELDCOLUMNMAP_DATAITEM
      Public Property IMPORTFILECOLUMN As String
      Public Property BATCHTEMPLATECOLUMN As String
      ''' <summary>
      ''' Nullable, so a row whose item has no INDEX field keeps Nothing rather than zero.
      ''' </summary>
      Public Property INDEX As Nullable(Of Int32)

        ''' <summary>
        ''' Leaf level of the mapping: these rows have no further children, so no recursion happens
        ''' here.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            Dim value As Object = Nothing
            Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim sValue As String = Nothing
            Dim dtValue As Nullable(Of Date)

            value = Nothing
            dfv = Nothing
            sValue = Nothing
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("IMPORTFILECOLUMN", sValue) Then
                Me.IMPORTFILECOLUMN = sValue
            End If
            sValue = Nothing
            If dfi.TryGetValueForPropertyAssignment("BATCHTEMPLATECOLUMN", sValue) Then
                Me.BATCHTEMPLATECOLUMN = sValue
            End If
            value = Nothing
            dfv = Nothing
            ' INDEX may come back either as a string or as a typed number, so each form is handled
            ' separately.
            If dfi.TryGetValue("INDEX", dfv) Then
                If Not dfv Is Nothing Then
                    value = dfv.Value
                    If Not value Is Nothing AndAlso Not value Is DBNull.Value Then
                        If TypeOf value Is String Then
                            ' String values are converted with
                            ' DataListUtility.DataListStringValueToInt.
                            Me.INDEX = Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(value)
                        Else
              ' Values of other types are assigned to the Nullable(Of Int32) through the
              ' language's implicit conversion.
              Me.INDEX = value
            End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Mirror of SetValues for one row, giving the item that the parent puts into its
        ''' COLLECTIONFIELDCOLUMNMAP array.
        ''' </summary>
        Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim dfi As New DataFormItem
            Dim value As Object = Nothing

            value = Me.IMPORTFILECOLUMN
            dfi.SetValueIfNotNull("IMPORTFILECOLUMN", value)

            value = Me.BATCHTEMPLATECOLUMN
            dfi.SetValueIfNotNull("BATCHTEMPLATECOLUMN", value)

            ' An unset INDEX boxes to Nothing before it reaches SetValueIfNotNull.
            value = Me.INDEX
            dfi.SetValueIfNotNull("INDEX", value)

            Return dfi
        End Function

      End Class

        End Class

    End Class

End Namespace
