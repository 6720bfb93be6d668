' Holds the field values of the batch-design add form, loads them from a DataFormItem returned by
' the service, and builds a DataFormItem to send back on save. Loading runs through SetValues,
' which the reply constructor, the DataFormItem constructor and the SetValuesFromDataFormItem
' override all call. Saving runs through ToDataFormItem and the private BuildDataFormItemForSave.
' For the TEMPLATEPERMISSIONS and CUSTOMIZEPERMISSIONS collections, the outer methods call each
' nested row class's own SetValues or BuildDataFormItemForSave once per row. Each row keeps its
' grant or deny choice in one nullable GRANTORDENY code and also exposes it as a shared enum and
' as display text.
Imports System.ComponentModel
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports Blackbaud.AppFx.WebAPI
Namespace AddForms.BatchInstance
''' <summary>
''' Client-side values for one add form, identified through the DataFormInstanceID override rather
''' than by any loaded field.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("BBMetalWeb", "2011.8.2.0")>
Public NotInheritable Class BatchDesignAddFormData
Inherits Blackbaud.AppFx.WebAPI.AddFormData

    ''' <summary>
    ''' Leaves every property and both permission arrays at Nothing until they are assigned or
    ''' loaded.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads only the reply; if the reply or its DataFormItem is Nothing, the object stays empty
    ''' instead of throwing.
    ''' </summary>
    Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)

        If Not reply Is Nothing AndAlso Not reply.DataFormItem Is Nothing Then
            SetValues(reply.DataFormItem)
        End If

    End Sub

    ''' <summary>
    ''' SetValues itself returns early when dfi is Nothing, so this constructor also tolerates a
    ''' null item.
    ''' </summary>
    Public Sub New(ByVal dfi As DataFormItem)
        SetValues(dfi)
    End Sub

    ''' <summary>
    ''' Hands the XML text to the base class's string overload for parsing.
    ''' </summary>
    Public Sub New(ByVal dataFormItemXml As String)
        MyBase.SetValuesFromDataFormItem(dataFormItemXml)
    End Sub

    Public Property NAME As String
    Public Property DESCRIPTION As String
    Public Property BATCHFIELDS As String
    Public Property BATCHWORKFLOWID As Nullable(Of Guid)

    ''' <summary>
    ''' One row of the template permissions collection, holding a role ID, a system role ID, a name
    ''' and a grant or deny code.
    ''' </summary>
    Public NotInheritable Class TEMPLATEPERMISSIONS_DATAITEM

        ''' <summary>
        ''' Underlying codes are 0 for Denied, 1 for Granted, and 2 for an unnamed choice that is
        ''' shown as empty text.
        ''' </summary>
        <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        Public Enum GRANTORDENYVALUES
            Value2 = 2
            Granted = 1
            Denied = 0
        End Enum

        ''' <summary>
        ''' Converts between the stored code and the shared enum by underlying number, so both types
        ''' are read through the same 0/1/2 values.
        ''' </summary>
        Public Property GRANTORDENY_IDVALUE As BatchDesignAddFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY
            Get
                Return Me.GRANTORDENY
            End Get
            Set(ByVal value As BatchDesignAddFormEnums.TEMPLATEPERMISSIONS_GRANTORDENY)
                Me.GRANTORDENY = CType(value, GRANTORDENYVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Both Value2 and a null code (which reaches Case Else, because comparisons with an empty
        ''' Nullable are never true) produce empty text, so an empty result does not tell the two
        ''' apart.
        ''' </summary>
        Public Property GRANTORDENY_IDVALUE_TRANSLATION As String
            Get
                Select Case Me.GRANTORDENY
                    Case GRANTORDENYVALUES.Value2
                        Return ""
                    Case GRANTORDENYVALUES.Granted
                        Return "Granted"
                    Case GRANTORDENYVALUES.Denied
                        Return "Denied"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal value As String)

                ' Exact matches are tried first, then an uppercase comparison, so "granted"
                ' becomes "GRANTED" and maps to Granted. Because VB compares Nothing equal to "",
                ' a Nothing value sets Value2. Text such as "Yes" throws
                ' ArgumentOutOfRangeException.
                If value = "" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Value2

                ElseIf value = "Granted" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Granted
                ElseIf value = "Denied" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Denied
                Else
                    Select Case UCase(value)
                        Case ""
                            Me.GRANTORDENY = GRANTORDENYVALUES.Value2
                        Case "GRANTED"
                            Me.GRANTORDENY = GRANTORDENYVALUES.Granted
                        Case "DENIED"
                            Me.GRANTORDENY = GRANTORDENYVALUES.Denied
                        Case Else
                            Throw New ArgumentOutOfRangeException("value", (String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value)))
                    End Select

                End If

            End Set
        End Property

        Public Property ID As Nullable(Of Guid)
        Public Property SYSTEMROLEID As Nullable(Of Guid)
        Public Property NAME As String

        ''' <summary>
        ''' The single stored value behind both GRANTORDENY_IDVALUE and the translation property; it
        ''' is hidden from designers and IntelliSense.
        ''' </summary>
        <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        Public Property GRANTORDENY As Nullable(Of GRANTORDENYVALUES)

        ''' <summary>
        ''' Each field is assigned only when TryGetValueForPropertyAssignment succeeds, so fields
        ''' missing from the item leave the row's current values in place.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)

            Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue
            Dim guidValue As System.Guid
            Dim str As String
            Dim o As Object = Nothing
            dfv = Nothing
            str = Nothing
            guidValue = System.Guid.Empty

            Dim ndt As Nullable(Of DateTime)

            '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
            If dfi.TryGetValueForPropertyAssignment("ID", guidValue) Then Me.ID = guidValue

            '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
            guidValue = System.Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", guidValue) Then Me.SYSTEMROLEID = guidValue

            '** String **
            str = Nothing
            If dfi.TryGetValueForPropertyAssignment("NAME", str) Then Me.NAME = str

            '** Set the object to null so that the type can be denoted when the
            '** TryGetValue runs. Then do an explicit type check before processing.
            o = Nothing
            dfv = Nothing

            ' Read as a raw field value because it can arrive as text, an Integer or another type.
            ' Nothing or DBNull leaves the code unchanged, and an Integer is cast by number, so 1
            ' becomes Granted.
            If dfi.TryGetValue("GRANTORDENY", dfv) Then
                If Not dfv Is Nothing Then
                    o = dfv.Value
                    If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then
                        If TypeOf o Is String Then
                            Me.GRANTORDENY = o
                        ElseIf TypeOf o Is Integer Then
                            Me.GRANTORDENY = CType(CInt(o), GRANTORDENYVALUES)
                        Else
                            Me.GRANTORDENY = o
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Writes ID, SYSTEMROLEID and GRANTORDENY. NAME is read on load but not written here. Each
        ''' Nullable is boxed into Object first, and an empty Nullable boxes to Nothing.
        ''' </summary>
        Friend Function BuildDataFormItemForSave() As DataFormItem

            Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim o As Object = Nothing

            o = Me.ID
            dfi.SetValueIfNotNull("ID", o)

            o = Me.SYSTEMROLEID
            dfi.SetValueIfNotNull("SYSTEMROLEID", o)

            o = Me.GRANTORDENY
            dfi.SetValueIfNotNull("GRANTORDENY", o)

            Return dfi

        End Function

    End Class

    ''' <summary>
    ''' Same members, parsing and save logic as the template row, but GRANTORDENY_IDVALUE converts
    ''' to and from the CUSTOMIZEPERMISSIONS enum.
    ''' </summary>
    Public NotInheritable Class CUSTOMIZEPERMISSIONS_DATAITEM

        <EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
        Public Enum GRANTORDENYVALUES
            Value2 = 2
            Granted = 1
            Denied = 0
        End Enum

        Public Property GRANTORDENY_IDVALUE As BatchDesignAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY
            Get
                Return Me.GRANTORDENY
            End Get
            Set(ByVal value As BatchDesignAddFormEnums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
                Me.GRANTORDENY = CType(value, GRANTORDENYVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Whitespace is not trimmed, so " DENIED" matches neither the exact nor the uppercase
        ''' cases and throws.
        ''' </summary>
        Public Property GRANTORDENY_IDVALUE_TRANSLATION As String
            Get
                Select Case Me.GRANTORDENY
                    Case GRANTORDENYVALUES.Value2
                        Return ""
                    Case GRANTORDENYVALUES.Granted
                        Return "Granted"
                    Case GRANTORDENYVALUES.Denied
                        Return "Denied"
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal value As String)

                If value = "" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Value2

                ElseIf value = "Granted" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Granted
                ElseIf value = "Denied" Then
                    Me.GRANTORDENY = GRANTORDENYVALUES.Denied
                Else
                    Select Case UCase(value)
                        Case ""
                            Me.GRANTORDENY = GRANTORDENYVALUES.Value2
                        Case "GRANTED"
                            Me.GRANTORDENY = GRANTORDENYVALUES.Granted
                        Case "DENIED"
                            Me.GRANTORDENY = GRANTORDENYVALUES.Denied
                        Case Else
                            Throw New ArgumentOutOfRangeException("value", (String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value)))
                    End Select

                End If

            End Set
        End Property

        Public Property ID As Nullable(Of Guid)


        Public Property SYSTEMROLEID As Nullable(Of Guid)
        Public Property NAME As String


        <EditorBrowsable(ComponentModel.EditorBrowsableState.Never), Browsable(False)>
        Public Property GRANTORDENY As Nullable(Of GRANTORDENYVALUES)

        ''' <summary>
        ''' Same load rules as the template row; fields absent from dfi keep their current values.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As DataFormItem)

            Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue
            Dim guidValue As System.Guid
            Dim str As String
            Dim o As Object = Nothing
            dfv = Nothing
            str = Nothing
            guidValue = System.Guid.Empty

            Dim ndt As Nullable(Of DateTime)

            '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
            If dfi.TryGetValueForPropertyAssignment("ID", guidValue) Then Me.ID = guidValue

            '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
            guidValue = System.Guid.Empty
            If dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", guidValue) Then Me.SYSTEMROLEID = guidValue

            '** String **
            str = Nothing
            If dfi.TryGetValueForPropertyAssignment("NAME", str) Then Me.NAME = str

            '** Set the object to null so that the type can be denoted when the
            '** TryGetValue runs. Then do an explicit type check before processing.
            o = Nothing
            dfv = Nothing

            ' A numeric value that is not an Integer, such as a Long, goes to the Else branch and
            ' relies on VB's late-bound conversion to the enum.
            If dfi.TryGetValue("GRANTORDENY", dfv) Then
                If Not dfv Is Nothing Then
                    o = dfv.Value
                    If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then
                        If TypeOf o Is String Then
                            Me.GRANTORDENY = o
                        ElseIf TypeOf o Is Integer Then
                            Me.GRANTORDENY = CType(CInt(o), GRANTORDENYVALUES)
                        Else
                            Me.GRANTORDENY = o
                        End If
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Produces one child DataFormItem for the outer save; NAME is again left out.
        ''' </summary>
        Friend Function BuildDataFormItemForSave() As DataFormItem

            Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim o As Object = Nothing

            o = Me.ID
            dfi.SetValueIfNotNull("ID", o)

            o = Me.SYSTEMROLEID
            dfi.SetValueIfNotNull("SYSTEMROLEID", o)

            o = Me.GRANTORDENY
            dfi.SetValueIfNotNull("GRANTORDENY", o)

            Return dfi

        End Function

    End Class

    ''' <summary>
    ''' Filled from the DATAFORMINSTANCEID field. It is a separate property because the name
    ''' DataFormInstanceID is taken by the read-only override below. Neither it nor BATCHSPEC is
    ''' written on save.
    ''' </summary>
    Public Property DATAFORMINSTANCEIDFIELD As Nullable(Of Guid)
    Public Property BATCHSPEC As String
    ''' <summary>
    ''' Public array fields rather than properties; each stays Nothing until a load finds the
    ''' matching collection field or a caller assigns it.
    ''' </summary>
    Public TEMPLATEPERMISSIONS() As TEMPLATEPERMISSIONS_DATAITEM
    Public CUSTOMIZEPERMISSIONS() As CUSTOMIZEPERMISSIONS_DATAITEM
    Public Property SITEID As Nullable(Of Guid)

    ''' <summary>
    ''' Returns the form's SpecId no matter what data has been loaded, so it identifies which form
    ''' these values belong to.
    ''' </summary>
    Public Overrides ReadOnly Property DataFormInstanceID As System.Guid
        Get
            Return FirstClassLibrary.AddForms.BatchInstance.BatchDesignAddForm.SpecId
        End Get
    End Property

    ''' <summary>
    ''' Public save entry point; it delegates to the private builder.
    ''' </summary>
    Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Return Me.BuildDataFormItemForSave
    End Function

    ''' <summary>
    ''' Reads scalar fields first, then both collections, then the remaining IDs. A field that
    ''' TryGetValue or TryGetValueForPropertyAssignment does not find leaves its property unchanged.
    ''' </summary>
    Friend Sub SetValues(ByVal dfi As DataFormItem)

        Dim dfv As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
        Dim id As System.Guid
        Dim str As String
        Dim o As Object = Nothing

        If dfi Is Nothing Then
            Exit Sub
        End If

        Dim ndt As Nullable(Of DateTime)

        '** String **
        str = Nothing
        dfv = Nothing
        str = Nothing
        If dfi.TryGetValueForPropertyAssignment("NAME", str) Then
            Me.NAME = str
        End If

        str = Nothing
        If dfi.TryGetValueForPropertyAssignment("DESCRIPTION", str) Then
            Me.DESCRIPTION = str
        End If

        str = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", str) Then
            Me.BATCHFIELDS = str
        End If

        '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
        id = System.Guid.Empty
        ' The id variable is reset before each GUID read so a value from an earlier field cannot
        ' carry over.
        If dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWID", id) Then Me.BATCHWORKFLOWID = id

        ' TEMPLATEPERMISSIONS

        '** Set the object to null so that the type can be denoted when the
        '** TryGetValue runs. Then do an explicit type check before processing.
        o = Nothing
        dfv = Nothing

        '** try to get the dataformfieldvalue for the array and its value object
        '** Note: This does not get the child items.
        If dfi.TryGetValue("TEMPLATEPERMISSIONS", dfv) Then

            If Not dfv Is Nothing Then
                o = dfv.Value

                If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then

                    '** Item types for arrays in user-defined datasets are always DataFormItem objects
                    '** return the items collection
                    o = o.Items
                    If Not o Is Nothing Then
                        Dim items As New System.Collections.Generic.List(Of TEMPLATEPERMISSIONS_DATAITEM)

                        For Each d As DataFormItem In o
                            Dim item As New TEMPLATEPERMISSIONS_DATAITEM
                            item.SetValues(d)
                            items.Add(item)
                        Next

                        ' The new array replaces any earlier one. An empty Items collection yields
                        ' an empty array, not Nothing.
                        o = items.ToArray
                        Me.TEMPLATEPERMISSIONS = CType(o, TEMPLATEPERMISSIONS_DATAITEM())
                    End If

                End If

            End If
        End If

        '** Set the object to null so that the type can be denoted when the
        '** TryGetValue runs. Then do an explicit type check before processing.
        o = Nothing
        dfv = Nothing

        '** try to get the dataformfieldvalue for the array and its value object
        '** Note: This does not get the child items.
        If dfi.TryGetValue("CUSTOMIZEPERMISSIONS", dfv) Then

            If Not dfv Is Nothing Then
                o = dfv.Value

                If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then

                    '** Item types for arrays in user-defined datasets are always DataFormItem objects
                    '** return the items collection
                    o = o.Items
                    If Not o Is Nothing Then
                        Dim items As New System.Collections.Generic.List(Of CUSTOMIZEPERMISSIONS_DATAITEM)

                        For Each d As DataFormItem In o
                            Dim item As New CUSTOMIZEPERMISSIONS_DATAITEM
                            item.SetValues(d)
                            items.Add(item)
                        Next

                        o = items.ToArray
                        Me.CUSTOMIZEPERMISSIONS = CType(o, CUSTOMIZEPERMISSIONS_DATAITEM())
                    End If

                End If

            End If
        End If

        '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
        id = System.Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("DATAFORMINSTANCEID", id) Then Me.DATAFORMINSTANCEIDFIELD = id

        '** String **
        str = Nothing
        If dfi.TryGetValueForPropertyAssignment("BATCHSPEC", str) Then Me.BATCHSPEC = str

        '** Fieldtype is uniqueidentifier or guid, populate a guid in the client data class.
        id = System.Guid.Empty
        If dfi.TryGetValueForPropertyAssignment("SITEID", id) Then Me.SITEID = id

    End Sub

    ''' <summary>
    ''' Writes NAME, DESCRIPTION, BATCHFIELDS, BATCHWORKFLOWID, both permission collections and
    ''' SITEID. DATAFORMINSTANCEIDFIELD and BATCHSPEC are read on load but never written.
    ''' </summary>
    Private Function BuildDataFormItemForSave() As DataFormItem

        Dim dfi As New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
        Dim o As Object = Nothing

        o = Me.NAME
        dfi.SetValueIfNotNull("NAME", o)


        o = Me.DESCRIPTION
        dfi.SetValueIfNotNull("DESCRIPTION", o)


        o = Me.BATCHFIELDS
        dfi.SetValueIfNotNull("BATCHFIELDS", o)


        o = Me.BATCHWORKFLOWID
        dfi.SetValueIfNotNull("BATCHWORKFLOWID", o)

        ' Each row is turned into its own DataFormItem and gathered into an array; two rows give a
        ' two-element array whose items each carry ID, SYSTEMROLEID and GRANTORDENY. When the
        ' array is Nothing, o stays Nothing when it is passed on.
        o = Me.TEMPLATEPERMISSIONS
        If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then
            Dim arr As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            For Each member As TEMPLATEPERMISSIONS_DATAITEM In o
                Dim localDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = member.BuildDataFormItemForSave()
                arr.Add(localDFI)
            Next
            o = arr.ToArray()
        End If
        dfi.SetValueIfNotNull("TEMPLATEPERMISSIONS", o)

        ' Same row-to-DataFormItem conversion as the template collection, using the
        ' CUSTOMIZEPERMISSIONS row builder.
        o = Me.CUSTOMIZEPERMISSIONS
        If Not o Is Nothing AndAlso Not o Is System.DBNull.Value Then
            Dim arr As New System.Collections.Generic.List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            For Each member As CUSTOMIZEPERMISSIONS_DATAITEM In o
                Dim localDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = member.BuildDataFormItemForSave()
                arr.Add(localDFI)
            Next
            o = arr.ToArray()
        End If
        dfi.SetValueIfNotNull("CUSTOMIZEPERMISSIONS", o)

        o = Me.SITEID
        dfi.SetValueIfNotNull("SITEID", o)

        Return dfi
    End Function


    ''' <summary>
    ''' Routes loading from a DataFormItem into SetValues, so all load paths share the same field
    ''' handling.
    ''' </summary>
    Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As DataFormItem)
        Me.SetValues(dataFormItem)
    End Sub

End Class
End Namespace
