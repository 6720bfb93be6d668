' Holds the values of a batch template add form as typed properties and converts them to and from
' the platform's DataFormItem. Loading runs through SetValues, reached from the constructors and
' from SetValuesFromDataFormItem. It copies each field the item supplies and leaves every other
' property at its declared default. Saving runs through ToDataFormItem, which calls
' BuildDataFormItemForSave to write each property back under the same field name it was read from.
' The two permission lists are arrays of nested row classes, each with its own SetValues and
' BuildDataFormItemForSave, which the parent calls once per row in each direction.
Imports FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddForm2Enums
Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms.Extensions
Imports Blackbaud.AppFx.XmlTypes.DataForms
Imports System.Collections.Generic
Imports Blackbaud.AppFx
Imports System.ComponentModel

Namespace AddForms.BatchInstance

    ''' <summary>
    ''' Sealed data holder for the batch template add form. Loading and saving go through field-name
    ''' strings ("NAME", "TEMPLATEUSECODE", ...), so renaming a property does not change the wire
    ''' name, but changing a string in SetValues or BuildDataFormItemForSave does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("BBMetalWeb", "2011.8.2.0")>  _
    Public NotInheritable Class BatchTemplateAddForm2Data
        Inherits Blackbaud.AppFx.WebAPI.AddFormData

#Region "Constructors"

        ''' <summary>
        ''' Leaves every property at its field initialiser: false for most flags, true for
        ''' CREATEEXCEPTIONBATCH and CHECKFORDUPLICATERECORDS, 0 for both thresholds,
        ''' Batch_Entry_And_Import for TEMPLATEUSECODE, Nothing elsewhere.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds the instance from a load reply. Only reply.DataFormItem is read. When either the
        ''' reply or its item is Nothing, no values are copied and the object keeps its defaults
        ''' instead of failing.
        ''' </summary>
        Friend Sub New(ByVal reply As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadReply, ByVal request As Blackbaud.AppFx.WebAPI.ServiceProxy.DataFormLoadRequest)
            MyBase.New()
            ' Both checks are needed: SetValues itself returns on a Nothing item, but reading
            ' DataFormItem from a Nothing reply would fail first.
            If (reply IsNot Nothing AndAlso reply.DataFormItem IsNot Nothing) Then
                SetValues(reply.DataFormItem)
            End If
        End Sub

        ''' <summary>
        ''' Copies the fields of an existing DataFormItem. A Nothing item is accepted because
        ''' SetValues returns at once, which leaves the defaults.
        ''' </summary>
        Public Sub New(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            MyBase.New()
            SetValues(dfi)
        End Sub

        ''' <summary>
        ''' Takes the form item as XML text and hands it to the string overload of
        ''' SetValuesFromDataFormItem rather than to SetValues directly.
        ''' </summary>
        Public Sub New(ByVal dataFormItemXml As String)
            MyBase.New()
            SetValuesFromDataFormItem(dataFormItemXml)
        End Sub

#End Region


        Private _NAME As String

        Public Property NAME() As String
            Get
                Return Me._NAME
            End Get
            Set(ByVal value As String)
                Me._NAME = value
            End Set
        End Property


        Private _DESCRIPTION As String

        Public Property DESCRIPTION() As String
            Get
                Return Me._DESCRIPTION
            End Get
            Set(ByVal value As String)
                Me._DESCRIPTION = value
            End Set
        End Property


        ''' <summary>
        ''' Nullable so that a missing or absent ID is kept as Nothing, not Guid.Empty.
        ''' BuildDataFormItemForSave then sees a boxed Nothing for it.
        ''' </summary>
        Private _BATCHWORKFLOWID As Global.System.Nullable(Of Global.System.Guid)

        Public Property BATCHWORKFLOWID() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._BATCHWORKFLOWID
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                Me._BATCHWORKFLOWID = value
            End Set
        End Property


        Private _NUMBERINGSCHEMEID As Global.System.Nullable(Of Global.System.Guid)

        Public Property NUMBERINGSCHEMEID() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._NUMBERINGSCHEMEID
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                Me._NUMBERINGSCHEMEID = value
            End Set
        End Property


        ''' <summary>
        ''' Flags default to a value instead of Nothing. SetValues assigns only when the item holds
        ''' the field, so a load that omits AUTOSAVEONROWCHANGE still reports false.
        ''' </summary>
        Private _AUTOSAVEONROWCHANGE As Global.System.Nullable(Of Boolean) = false

        Public Property AUTOSAVEONROWCHANGE() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._AUTOSAVEONROWCHANGE
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._AUTOSAVEONROWCHANGE = value
            End Set
        End Property


        ''' <summary>
        ''' One of only two flags that default to true. An item that lacks this field leaves it on.
        ''' </summary>
        Private _CREATEEXCEPTIONBATCH As Global.System.Nullable(Of Boolean) = true

        Public Property CREATEEXCEPTIONBATCH() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._CREATEEXCEPTIONBATCH
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._CREATEEXCEPTIONBATCH = value
            End Set
        End Property


        Private _PURGEBATCH As Global.System.Nullable(Of Boolean) = false

        Public Property PURGEBATCH() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._PURGEBATCH
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._PURGEBATCH = value
            End Set
        End Property


        ''' <summary>
        ''' Defaults to true like CREATEEXCEPTIONBATCH, so duplicate checking stays on unless a
        ''' loaded item sets it off.
        ''' </summary>
        Private _CHECKFORDUPLICATERECORDS As Global.System.Nullable(Of Boolean) = true

        Public Property CHECKFORDUPLICATERECORDS() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._CHECKFORDUPLICATERECORDS
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._CHECKFORDUPLICATERECORDS = value
            End Set
        End Property


        ''' <summary>
        ''' Unlike the other flags it has no initialiser, so it stays Nothing until an item supplies
        ''' it. Note that BuildDataFormItemForSave does not write it back.
        ''' </summary>
        Private _BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS As Global.System.Nullable(Of Boolean)

        Public Property BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = value
            End Set
        End Property


        Private _VALIDATEBATCH As Global.System.Nullable(Of Boolean) = false

        Public Property VALIDATEBATCH() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._VALIDATEBATCH
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._VALIDATEBATCH = value
            End Set
        End Property


        Private _CREATECONTROLREPORT As Global.System.Nullable(Of Boolean) = false

        Public Property CREATECONTROLREPORT() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._CREATECONTROLREPORT
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._CREATECONTROLREPORT = value
            End Set
        End Property


        Private _IMPORTONLY As Global.System.Nullable(Of Boolean) = false

        Public Property IMPORTONLY() As Global.System.Nullable(Of Boolean)
            Get
                Return Me._IMPORTONLY
            End Get
            Set(ByVal value As Global.System.Nullable(Of Boolean))
                Me._IMPORTONLY = value
            End Set
        End Property


        ''' <summary>
        ''' Typed view of TEMPLATEUSECODE using the separate enum in BatchTemplateAddForm2Enums. The
        ''' getter and setter convert by underlying number, so both enums must keep the same numbers
        ''' for each use code.
        ''' </summary>
        Public Property TEMPLATEUSECODE_IDVALUE() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEUSECODE
            Get
                Return CType(TEMPLATEUSECODE, [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEUSECODE)
            End Get
            Set(ByVal value As [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEUSECODE)
                ' The cast keeps the number and not the name. For example, a value of 2 in the
                ' outer enum becomes Import_Only here only because both sides use 2.
                TEMPLATEUSECODE = CType(value, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
            End Set
        End Property

        ''' <summary>
        ''' Display text for TEMPLATEUSECODE. The getter maps 0 to 3 to fixed labels, and the setter
        ''' maps the labels back, so a label changed in one direction must be changed in the other.
        ''' </summary>
        Public Property TEMPLATEUSECODE_IDVALUE_TRANSLATION() As String
            Get
                Select Case TEMPLATEUSECODE
                    Case CType(0, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                        Return "Batch entry and import"
                    Case CType(1, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                        Return "Batch entry only"
                    Case CType(2, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                        Return "Import only"
                    Case CType(3, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                        Return "System-defined"
                    ' Reached only if a number outside 0 to 3 was cast into TEMPLATEUSECODE, for
                    ' example by SetValues from a stored byte. Such a code reads back as an empty
                    ' string rather than throwing.
                    Case Else
                        Return String.Empty
                End Select
            End Get
            Set(ByVal value As String)
                ' Exact labels are tried first; only when none matches is the text upper-cased and
                ' compared again, so matching is case-insensitive overall.
                Select Case value
                    Case "Batch entry and import"
                        TEMPLATEUSECODE = CType(0, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                    Case "Batch entry only"
                        TEMPLATEUSECODE = CType(1, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                    Case "Import only"
                        TEMPLATEUSECODE = CType(2, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                    Case "System-defined"
                        TEMPLATEUSECODE = CType(3, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                    Case Else
                        ' Second pass for case differences. For example, "import only" misses
                        ' every exact case, becomes "IMPORT ONLY" here and sets code 2.
                        Select Case UCase(value)
                            Case "BATCH ENTRY AND IMPORT"
                                TEMPLATEUSECODE = CType(0, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                            Case "BATCH ENTRY ONLY"
                                TEMPLATEUSECODE = CType(1, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                            Case "IMPORT ONLY"
                                TEMPLATEUSECODE = CType(2, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                            Case "SYSTEM-DEFINED"
                                TEMPLATEUSECODE = CType(3, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                            Case Else
                                ' Any text that matches no label in either case is rejected
                                ' instead of being left unchanged. The original value is quoted in
                                ' the message.
                                Throw New ArgumentOutOfRangeException("value", String.Format("Invalid TEMPLATEUSECODE_IDVALUE_TRANSLATION: {0}", value))
                        End Select
                End Select
            End Set
        End Property


        ''' <summary>
        ''' Stored as the enum itself and not as a nullable, so the use code never reads as Nothing.
        ''' Its default is code 0.
        ''' </summary>
        Private _TEMPLATEUSECODE As BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES = BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES.Batch_Entry_And_Import

        ''' <summary>
        ''' Hidden from the editor and from property grids, which leaves the _IDVALUE and
        ''' _IDVALUE_TRANSLATION properties as the visible ways to read and set the code.
        ''' </summary>
        <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), Browsable(False)>
        Public Property TEMPLATEUSECODE() As BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES
            Get
                Return Me._TEMPLATEUSECODE
            End Get
            Set(ByVal value As BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
                Me._TEMPLATEUSECODE = value
            End Set
        End Property

        ''' <summary>
        ''' The numbers here are the stored codes. SetValues casts the loaded byte straight into
        ''' this enum, and the translation property switches on the same numbers.
        ''' </summary>
        <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
        Public Enum TEMPLATEUSECODEVALUES
            Batch_Entry_And_Import = 0
            Batch_Entry_Only = 1
            Import_Only = 2
            SystemDefined = 3
        End Enum


        ''' <summary>
        ''' Passed through as an opaque string: loaded and saved as is, with no parsing in this
        ''' class.
        ''' </summary>
        Private _BATCHFIELDS As String

        Public Property BATCHFIELDS() As String
            Get
                Return Me._BATCHFIELDS
            End Get
            Set(ByVal value As String)
                Me._BATCHFIELDS = value
            End Set
        End Property


        ''' <summary>
        ''' One row of the template permission list. SetValues fills it from a child DataFormItem,
        ''' and BuildDataFormItemForSave turns it back into one. The parent calls both once per row.
        ''' </summary>
        Public NotInheritable Class TEMPLATEPERMISSIONS_DATAITEM

            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Typed view of GRANTORDENY through the outer enum, converting by number as
            ''' TEMPLATEUSECODE_IDVALUE does. Because GRANTORDENY is nullable, reading this while it
            ''' is Nothing makes the conversion throw.
            ''' </summary>
            Public Property GRANTORDENY_IDVALUE() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEPERMISSIONS_GRANTORDENY
                Get
                    Return CType(GRANTORDENY, [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEPERMISSIONS_GRANTORDENY)
                End Get
                Set(ByVal value As [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.TEMPLATEPERMISSIONS_GRANTORDENY)
                    GRANTORDENY = CType(value, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                End Set
            End Property

            ''' <summary>
            ''' Display text for GRANTORDENY. Code 2 has an empty label, so an empty string both
            ''' reads back from code 2 and sets code 2.
            ''' </summary>
            Public Property GRANTORDENY_IDVALUE_TRANSLATION() As String
                Get
                    ' A Nothing GRANTORDENY matches none of the cases and falls to Case Else. As a
                    ' result, a missing value and code 2 both read as an empty string, and the
                    ' text cannot tell them apart.
                    Select Case GRANTORDENY
                        Case CType(0, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return "Denied"
                        Case CType(1, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return "Granted"
                        Case CType(2, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return ""
                        Case Else
                            Return String.Empty
                    End Select
                End Get
                Set(ByVal value As String)
                    ' Exact labels are tried first, then the upper-cased text. For example,
                    ' "granted" misses here, becomes "GRANTED" below and sets code 1.
                    Select Case value
                        Case ""
                            GRANTORDENY = CType(2, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case "Granted"
                            GRANTORDENY = CType(1, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case "Denied"
                            GRANTORDENY = CType(0, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case Else
                            Select Case UCase(value)
                                Case ""
                                    GRANTORDENY = CType(2, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case "GRANTED"
                                    GRANTORDENY = CType(1, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case "DENIED"
                                    GRANTORDENY = CType(0, BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case Else
                                    ' Text other than the empty string, "Granted" or "Denied" in
                                    ' any case throws, and GRANTORDENY keeps its previous value.
                                    Throw New ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
                            End Select
                    End Select
                End Set
            End Property


            ''' <summary>
            ''' Row identifier. It is sent back on save whenever it has a value, so the row can be
            ''' matched with its stored counterpart.
            ''' </summary>
            Private _ID As Global.System.Nullable(Of Global.System.Guid)

            Public Property ID() As Global.System.Nullable(Of Global.System.Guid)
                Get
                    Return Me._ID
                End Get
                Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                    Me._ID = value
                End Set
            End Property


            Private _SYSTEMROLEID As Global.System.Nullable(Of Global.System.Guid)

            Public Property SYSTEMROLEID() As Global.System.Nullable(Of Global.System.Guid)
                Get
                    Return Me._SYSTEMROLEID
                End Get
                Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                    Me._SYSTEMROLEID = value
                End Set
            End Property


            ''' <summary>
            ''' Filled by SetValues but not written by BuildDataFormItemForSave, so this value
            ''' travels only from the loaded item into the object.
            ''' </summary>
            Private _NAME As String

            Public Property NAME() As String
                Get
                    Return Me._NAME
                End Get
                Set(ByVal value As String)
                    Me._NAME = value
                End Set
            End Property


            ''' <summary>
            ''' Nullable: stays Nothing when the loaded row has no GRANTORDENY or holds DBNull, and
            ''' in that case BuildDataFormItemForSave receives a boxed Nothing for it.
            ''' </summary>
            Private _GRANTORDENY As Global.System.Nullable(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)

            ''' <summary>
            ''' Hidden from the editor and property grids, leaving the _IDVALUE and
            ''' _IDVALUE_TRANSLATION properties as the visible ways to use it.
            ''' </summary>
            <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), Browsable(False)>
            Public Property GRANTORDENY() As Global.System.Nullable(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                Get
                    Return Me._GRANTORDENY
                End Get
                Set(ByVal value As Global.System.Nullable(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES))
                    Me._GRANTORDENY = value
                End Set
            End Property

            ''' <summary>
            ''' Code 2 has no label of its own; GRANTORDENY_IDVALUE_TRANSLATION shows it as an empty
            ''' string.
            ''' </summary>
            <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Enum GRANTORDENYVALUES
                Value2 = 2
                Granted = 1
                Denied = 0
            End Enum

            ''' <summary>
            ''' Copies one row from a child DataFormItem. Unlike the parent's SetValues, it has no
            ''' guard for a Nothing item, so callers pass only items taken from the parent's list.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

                Dim propertyValue As Object = Nothing
                Dim fieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim stringValue As String = Nothing

                Dim guidValue As Global.System.Guid

                ' Reset before each lookup so that a failed lookup leaves no value from the
                ' previous field. A property is assigned only when the lookup reports success.
                guidValue = Global.System.Guid.Empty
                If (dfi.TryGetValueForPropertyAssignment("ID", guidValue)) Then
                    Me.ID = guidValue
                End If


                guidValue = Global.System.Guid.Empty
                If (dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", guidValue)) Then
                    Me.SYSTEMROLEID = guidValue
                End If


                ' String fields follow the same pattern. A missing NAME leaves the property as it
                ' was instead of clearing it.
                stringValue = Nothing
                If (dfi.TryGetValueForPropertyAssignment("NAME", stringValue)) Then
                    Me.NAME = stringValue
                End If


                ' GRANTORDENY is read through the raw field value and not
                ' TryGetValueForPropertyAssignment, because the stored value can arrive as text,
                ' as an integer or as another type, and each needs its own conversion.
                propertyValue = Nothing
                fieldValue = Nothing
                If (dfi.TryGetValue("GRANTORDENY", fieldValue)) Then
                    If (fieldValue IsNot Nothing) Then
                        propertyValue = fieldValue.Value
                        If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                            ' Numeric text is converted with the language's string-to-integer
                            ' rules. For example, "1" becomes 1 and then Granted; text that is not
                            ' a number makes the conversion throw.
                            If (TypeOf (propertyValue) Is String) Then
                                Me.GRANTORDENY = CType(CType(propertyValue, Global.System.Int32), BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            ElseIf (TypeOf (propertyValue) Is Global.System.Int32) Then
                                ' An integer is cast straight to the enum. For example, 0 becomes
                                ' Denied, and a number such as 7 is kept as an unnamed enum value.
                                Me.GRANTORDENY = CType(CType(propertyValue, Global.System.Int32), BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Else
                                ' Any other type is converted directly to the nullable enum, which
                                ' relies on the value already being convertible to it.
                                Me.GRANTORDENY = CType(propertyValue, Global.System.Nullable(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM.GRANTORDENYVALUES))
                            End If
                        End If
                    End If
                End If


            End Sub

            ''' <summary>
            ''' Builds the child item saved for this row. It writes ID, SYSTEMROLEID and
            ''' GRANTORDENY, and the parent puts the result in its TEMPLATEPERMISSIONS array in row
            ''' order.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfiReturn As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

                Dim propertyValue As Object = Nothing

                ' A nullable with no value boxes to Nothing, so an unset ID reaches
                ' SetValueIfNotNull as Nothing rather than as Guid.Empty.
                propertyValue = Me.ID
                dfiReturn.SetValueIfNotNull("ID", propertyValue)


                propertyValue = Me.SYSTEMROLEID
                dfiReturn.SetValueIfNotNull("SYSTEMROLEID", propertyValue)


                ' The nullable enum is boxed the same way. For example, Granted is passed as enum
                ' value 1, and an unset GRANTORDENY is passed as Nothing.
                propertyValue = Me.GRANTORDENY
                dfiReturn.SetValueIfNotNull("GRANTORDENY", propertyValue)


                Return dfiReturn
            End Function

        End Class

        ''' <summary>
        ''' Public array field, not a property. SetValues replaces it with a new array on load, and
        ''' it stays Nothing when the item has no usable TEMPLATEPERMISSIONS value.
        ''' </summary>
        Public TEMPLATEPERMISSIONS() As BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM

        ''' <summary>
        ''' One row of the customize permission list. Its members, conversions and load/save
        ''' behaviour match TEMPLATEPERMISSIONS_DATAITEM field for field, except that its typed view
        ''' uses the CUSTOMIZEPERMISSIONS_GRANTORDENY enum.
        ''' </summary>
        Public NotInheritable Class CUSTOMIZEPERMISSIONS_DATAITEM

            Public Sub New()
                MyBase.New()
            End Sub

            ''' <summary>
            ''' Converts by number to and from the outer CUSTOMIZEPERMISSIONS_GRANTORDENY enum. It
            ''' throws on read while GRANTORDENY is Nothing.
            ''' </summary>
            Public Property GRANTORDENY_IDVALUE() As FirstClassLibrary.AddForms.BatchInstance.BatchTemplateAddForm2Enums.CUSTOMIZEPERMISSIONS_GRANTORDENY
                Get
                    Return CType(GRANTORDENY, [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
                End Get
                Set(ByVal value As [FirstClassLibrary].AddForms.BatchInstance.BatchTemplateAddForm2Enums.CUSTOMIZEPERMISSIONS_GRANTORDENY)
                    GRANTORDENY = CType(value, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                End Set
            End Property

            ''' <summary>
            ''' Same labels and rules as the template row: code 2 and Nothing both read as an empty
            ''' string, and unknown text throws.
            ''' </summary>
            Public Property GRANTORDENY_IDVALUE_TRANSLATION() As String
                Get
                    Select Case GRANTORDENY
                        Case CType(0, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return "Denied"
                        Case CType(1, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return "Granted"
                        Case CType(2, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Return ""
                        Case Else
                            Return String.Empty
                    End Select
                End Get
                Set(ByVal value As String)
                    Select Case value
                        Case ""
                            GRANTORDENY = CType(2, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case "Granted"
                            GRANTORDENY = CType(1, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case "Denied"
                            GRANTORDENY = CType(0, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                        Case Else
                            Select Case UCase(value)
                                Case ""
                                    GRANTORDENY = CType(2, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case "GRANTED"
                                    GRANTORDENY = CType(1, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case "DENIED"
                                    GRANTORDENY = CType(0, BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                                Case Else
                                    Throw New ArgumentOutOfRangeException("value", String.Format("Invalid GRANTORDENY_IDVALUE_TRANSLATION: {0}", value))
                            End Select
                    End Select
                End Set
            End Property


            Private _ID As Global.System.Nullable(Of Global.System.Guid)

            Public Property ID() As Global.System.Nullable(Of Global.System.Guid)
                Get
                    Return Me._ID
                End Get
                Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                    Me._ID = value
                End Set
            End Property


            Private _SYSTEMROLEID As Global.System.Nullable(Of Global.System.Guid)

            Public Property SYSTEMROLEID() As Global.System.Nullable(Of Global.System.Guid)
                Get
                    Return Me._SYSTEMROLEID
                End Get
                Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                    Me._SYSTEMROLEID = value
                End Set
            End Property


            Private _NAME As String

            Public Property NAME() As String
                Get
                    Return Me._NAME
                End Get
                Set(ByVal value As String)
                    Me._NAME = value
                End Set
            End Property


            ''' <summary>
            ''' Nullable, so a row loaded without GRANTORDENY keeps Nothing and saves it as a boxed
            ''' Nothing.
            ''' </summary>
            Private _GRANTORDENY As Global.System.Nullable(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)

            <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), Browsable(False)>
            Public Property GRANTORDENY() As Global.System.Nullable(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                Get
                    Return Me._GRANTORDENY
                End Get
                Set(ByVal value As Global.System.Nullable(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES))
                    Me._GRANTORDENY = value
                End Set
            End Property

            <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
            Public Enum GRANTORDENYVALUES
                Value2 = 2
                Granted = 1
                Denied = 0
            End Enum

            ''' <summary>
            ''' Loads one customize permission row. As with the template row, it does no Nothing
            ''' check on the item and only assigns fields that the item supplies.
            ''' </summary>
            Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

                Dim propertyValue As Object = Nothing
                Dim fieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
                Dim stringValue As String = Nothing

                Dim guidValue As Global.System.Guid

                guidValue = Global.System.Guid.Empty
                If (dfi.TryGetValueForPropertyAssignment("ID", guidValue)) Then
                    Me.ID = guidValue
                End If


                guidValue = Global.System.Guid.Empty
                If (dfi.TryGetValueForPropertyAssignment("SYSTEMROLEID", guidValue)) Then
                    Me.SYSTEMROLEID = guidValue
                End If


                stringValue = Nothing
                If (dfi.TryGetValueForPropertyAssignment("NAME", stringValue)) Then
                    Me.NAME = stringValue
                End If


                propertyValue = Nothing
                fieldValue = Nothing
                If (dfi.TryGetValue("GRANTORDENY", fieldValue)) Then
                    If (fieldValue IsNot Nothing) Then
                        propertyValue = fieldValue.Value
                        If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                            ' Text is parsed as an integer before the enum cast, so "0" becomes
                            ' Denied and non-numeric text throws.
                            If (TypeOf (propertyValue) Is String) Then
                                Me.GRANTORDENY = CType(CType(propertyValue, Global.System.Int32), BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            ElseIf (TypeOf (propertyValue) Is Global.System.Int32) Then
                                Me.GRANTORDENY = CType(CType(propertyValue, Global.System.Int32), BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES)
                            Else
                                Me.GRANTORDENY = CType(propertyValue, Global.System.Nullable(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM.GRANTORDENYVALUES))
                            End If
                        End If
                    End If
                End If


            End Sub

            ''' <summary>
            ''' Writes ID, SYSTEMROLEID and GRANTORDENY for this row. NAME is not written, matching
            ''' the template row.
            ''' </summary>
            Friend Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                Dim dfiReturn As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

                Dim propertyValue As Object = Nothing

                propertyValue = Me.ID
                dfiReturn.SetValueIfNotNull("ID", propertyValue)


                propertyValue = Me.SYSTEMROLEID
                dfiReturn.SetValueIfNotNull("SYSTEMROLEID", propertyValue)


                propertyValue = Me.GRANTORDENY
                dfiReturn.SetValueIfNotNull("GRANTORDENY", propertyValue)


                Return dfiReturn
            End Function

        End Class

        ''' <summary>
        ''' Public array field filled and saved by the parent in the same way as
        ''' TEMPLATEPERMISSIONS.
        ''' </summary>
        Public CUSTOMIZEPERMISSIONS() As BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM


        Private _SITEID As Global.System.Nullable(Of Global.System.Guid)

        Public Property SITEID() As Global.System.Nullable(Of Global.System.Guid)
            Get
                Return Me._SITEID
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Guid))
                Me._SITEID = value
            End Set
        End Property


        ''' <summary>
        ''' Defaults to 0 rather than Nothing. SetValues overwrites it only when the loaded value is
        ''' present and not DBNull.
        ''' </summary>
        Private _AUTOMATCHTHRESHOLD As Global.System.Nullable(Of Global.System.Int32) = 0

        Public Property AUTOMATCHTHRESHOLD() As Global.System.Nullable(Of Global.System.Int32)
            Get
                Return Me._AUTOMATCHTHRESHOLD
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Int32))
                Me._AUTOMATCHTHRESHOLD = value
            End Set
        End Property


        ''' <summary>
        ''' Same default and loading rules as AUTOMATCHTHRESHOLD.
        ''' </summary>
        Private _OVERALLMATCHTHRESHOLD As Global.System.Nullable(Of Global.System.Int32) = 0

        Public Property OVERALLMATCHTHRESHOLD() As Global.System.Nullable(Of Global.System.Int32)
            Get
                Return Me._OVERALLMATCHTHRESHOLD
            End Get
            Set(ByVal value As Global.System.Nullable(Of Global.System.Int32))
                Me._OVERALLMATCHTHRESHOLD = value
            End Set
        End Property


        ''' <summary>
        ''' Passed through as opaque text in both directions.
        ''' </summary>
        Private _PARAMETERSXML As String

        Public Property PARAMETERSXML() As String
            Get
                Return Me._PARAMETERSXML
            End Get
            Set(ByVal value As String)
                Me._PARAMETERSXML = value
            End Set
        End Property


        ''' <summary>
        ''' Identifies the form instance this data belongs to by returning the SpecId of
        ''' BatchTemplateAddForm2, not any value stored in this object.
        ''' </summary>
        Public Overrides ReadOnly Property DataFormInstanceID() As System.Guid
            Get
                Return BatchTemplateAddForm2.SpecId
            End Get
        End Property

        ''' <summary>
        ''' The single public path to a saveable item. Each call builds a fresh DataFormItem from
        ''' the current property values.
        ''' </summary>
        Public Overrides Function ToDataFormItem() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Return BuildDataFormItemForSave()
        End Function

        ''' <summary>
        ''' Copies every field the item supplies into the matching property. Fields the item lacks
        ''' keep their current values, so calling it on an existing object merges the new values in
        ''' rather than resetting the others.
        ''' </summary>
        Friend Sub SetValues(ByVal dfi As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)

            ' A Nothing item is a no-op, which lets the constructors pass an item through without
            ' checking it.
            If (dfi Is Nothing) Then Return

            Dim propertyValue As Object = Nothing
            Dim fieldValue As Blackbaud.AppFx.XmlTypes.DataForms.DataFormFieldValue = Nothing
            Dim stringValue As String = Nothing

            ' Each typed local is reset before each lookup, so a failed lookup does not carry over
            ' the previous field's value.
            Dim guidValue As Global.System.Guid

            stringValue = Nothing
            If (dfi.TryGetValueForPropertyAssignment("NAME", stringValue)) Then
                Me.NAME = stringValue
            End If


            stringValue = Nothing
            If (dfi.TryGetValueForPropertyAssignment("DESCRIPTION", stringValue)) Then
                Me.DESCRIPTION = stringValue
            End If


            guidValue = Global.System.Guid.Empty
            If (dfi.TryGetValueForPropertyAssignment("BATCHWORKFLOWID", guidValue)) Then
                Me.BATCHWORKFLOWID = guidValue
            End If


            guidValue = Global.System.Guid.Empty
            If (dfi.TryGetValueForPropertyAssignment("NUMBERINGSCHEMEID", guidValue)) Then
                Me.NUMBERINGSCHEMEID = guidValue
            End If


            ' The try-get call writes into a plain Boolean, and the nullable property is set only
            ' on success. As a result, a flag missing from the item keeps its default, for example
            ' true for CREATEEXCEPTIONBATCH.
            Dim booleanValue As Boolean = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("AUTOSAVEONROWCHANGE", booleanValue)) Then
                Me.AUTOSAVEONROWCHANGE = booleanValue
            End If

            ' Reset to False before every flag, mirroring the Guid and string resets.
            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("CREATEEXCEPTIONBATCH", booleanValue)) Then
                Me.CREATEEXCEPTIONBATCH = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("PURGEBATCH", booleanValue)) Then
                Me.PURGEBATCH = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("CHECKFORDUPLICATERECORDS", booleanValue)) Then
                Me.CHECKFORDUPLICATERECORDS = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS", booleanValue)) Then
                Me.BATCHSUPPORTSCHECKINGFORDUPLICATERECORDS = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("VALIDATEBATCH", booleanValue)) Then
                Me.VALIDATEBATCH = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("CREATECONTROLREPORT", booleanValue)) Then
                Me.CREATECONTROLREPORT = booleanValue
            End If

            booleanValue = CType(False, Boolean)
            If (dfi.TryGetValueForPropertyAssignment("IMPORTONLY", booleanValue)) Then
                Me.IMPORTONLY = booleanValue
            End If

            ' The use code is read as a byte. For example, a stored 1 becomes Batch_Entry_Only; a
            ' number outside 0 to 3 is still stored as an unnamed enum value.
            Dim valueCodeValue As Byte = CType(0, Byte)
            If (dfi.TryGetValueForPropertyAssignment("TEMPLATEUSECODE", valueCodeValue)) Then
                Me.TEMPLATEUSECODE = CType(valueCodeValue, BatchTemplateAddForm2Data.TEMPLATEUSECODEVALUES)
            End If


            stringValue = Nothing
            If (dfi.TryGetValueForPropertyAssignment("BATCHFIELDS", stringValue)) Then
                Me.BATCHFIELDS = stringValue
            End If


            ' Collections arrive as a field whose value holds the child items. A missing field, a
            ' Nothing value or DBNull leaves TEMPLATEPERMISSIONS unchanged.
            propertyValue = Nothing
            fieldValue = Nothing
            If (dfi.TryGetValue("TEMPLATEPERMISSIONS", fieldValue)) Then
                If (fieldValue IsNot Nothing) Then
                    propertyValue = fieldValue.Value
                    If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                        ' Items is resolved at run time on the untyped value, so this depends on
                        ' the loaded value exposing a member of that name.
                        propertyValue = propertyValue.Items
                        If (propertyValue IsNot Nothing) Then
                            Dim lstt As List(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM) = New List(Of BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM)
                            Dim dataItemDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                            Dim titem As BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM
                            ' Each child item becomes a new row object, in the order the items are
                            ' listed. For example, two child items produce a two-element array
                            ' with the first item at index 0.
                            For Each dataItemDFI In propertyValue
                                titem = New BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM
                                titem.SetValues(dataItemDFI)
                                lstt.Add(titem)
                            Next
                            ' The whole array is replaced rather than merged, so rows already in
                            ' the field are discarded when the item supplies the list.
                            propertyValue = lstt.ToArray()
                            Me.TEMPLATEPERMISSIONS = propertyValue
                        End If
                    End If
                End If
            End If


            ' Same steps as the template permission list, building CUSTOMIZEPERMISSIONS_DATAITEM
            ' rows instead.
            propertyValue = Nothing
            fieldValue = Nothing
            If (dfi.TryGetValue("CUSTOMIZEPERMISSIONS", fieldValue)) Then
                If (fieldValue IsNot Nothing) Then
                    propertyValue = fieldValue.Value
                    If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                        propertyValue = propertyValue.Items
                        If (propertyValue IsNot Nothing) Then
                            Dim lstt As List(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM) = New List(Of BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM)
                            Dim dataItemDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                            Dim titem As BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM
                            For Each dataItemDFI In propertyValue
                                titem = New BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM
                                titem.SetValues(dataItemDFI)
                                lstt.Add(titem)
                            Next
                            propertyValue = lstt.ToArray()
                            Me.CUSTOMIZEPERMISSIONS = propertyValue
                        End If
                    End If
                End If
            End If


            ' A missing SITEID leaves the property as it was, which is Nothing for a new object.
            guidValue = Global.System.Guid.Empty
            If (dfi.TryGetValueForPropertyAssignment("SITEID", guidValue)) Then
                Me.SITEID = guidValue
            End If


            ' Thresholds are read through the raw field value so that text and numeric values can
            ' each be converted. Nothing or DBNull leaves the default of 0.
            propertyValue = Nothing
            fieldValue = Nothing
            If (dfi.TryGetValue("AUTOMATCHTHRESHOLD", fieldValue)) Then
                If (fieldValue IsNot Nothing) Then
                    propertyValue = fieldValue.Value
                    If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                        If (TypeOf (propertyValue) Is String) Then
                            ' Text values go through DataListUtility.DataListStringValueToInt
                            ' before being stored as an integer.
                            Me.AUTOMATCHTHRESHOLD = CType(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(propertyValue, Global.System.String)), Global.System.Int32)
                        Else
                            ' Non-text values are converted directly to a nullable integer. For
                            ' example, a boxed 50 is stored as 50.
                            Me.AUTOMATCHTHRESHOLD = CType(propertyValue, Global.System.Nullable(Of Global.System.Int32))
                        End If
                    End If
                End If
            End If


            propertyValue = Nothing
            fieldValue = Nothing
            If (dfi.TryGetValue("OVERALLMATCHTHRESHOLD", fieldValue)) Then
                If (fieldValue IsNot Nothing) Then
                    propertyValue = fieldValue.Value
                    If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                        If (TypeOf (propertyValue) Is String) Then
                            Me.OVERALLMATCHTHRESHOLD = CType(Blackbaud.AppFx.DataListUtility.DataListStringValueToInt(CType(propertyValue, Global.System.String)), Global.System.Int32)
                        Else
                            Me.OVERALLMATCHTHRESHOLD = CType(propertyValue, Global.System.Nullable(Of Global.System.Int32))
                        End If
                    End If
                End If
            End If


            ' The last field read. Field order does not matter here, because each lookup is by
            ' name and independent of the others.
            stringValue = Nothing
            If (dfi.TryGetValueForPropertyAssignment("PARAMETERSXML", stringValue)) Then
                Me.PARAMETERSXML = stringValue
            End If


        End Sub

        ''' <summary>
        ''' Builds the saveable item from the current properties, one field per property, under the
        ''' same names SetValues reads. It also converts both permission arrays into arrays of child
        ''' DataFormItems.
        ''' </summary>
        Private Function BuildDataFormItemForSave() As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
            Dim dfiReturn As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem = New Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem

            Dim propertyValue As Object = Nothing

            ' Each value is boxed into an Object before the call. A Nothing string or a nullable
            ' with no value arrives as Nothing.
            propertyValue = Me.NAME
            dfiReturn.SetValueIfNotNull("NAME", propertyValue)


            propertyValue = Me.DESCRIPTION
            dfiReturn.SetValueIfNotNull("DESCRIPTION", propertyValue)


            propertyValue = Me.BATCHWORKFLOWID
            dfiReturn.SetValueIfNotNull("BATCHWORKFLOWID", propertyValue)


            propertyValue = Me.NUMBERINGSCHEMEID
            dfiReturn.SetValueIfNotNull("NUMBERINGSCHEMEID", propertyValue)


            propertyValue = Me.AUTOSAVEONROWCHANGE
            dfiReturn.SetValueIfNotNull("AUTOSAVEONROWCHANGE", propertyValue)


            propertyValue = Me.CREATEEXCEPTIONBATCH
            dfiReturn.SetValueIfNotNull("CREATEEXCEPTIONBATCH", propertyValue)


            propertyValue = Me.PURGEBATCH
            dfiReturn.SetValueIfNotNull("PURGEBATCH", propertyValue)


            propertyValue = Me.CHECKFORDUPLICATERECORDS
            dfiReturn.SetValueIfNotNull("CHECKFORDUPLICATERECORDS", propertyValue)


            propertyValue = Me.VALIDATEBATCH
            dfiReturn.SetValueIfNotNull("VALIDATEBATCH", propertyValue)


            propertyValue = Me.CREATECONTROLREPORT
            dfiReturn.SetValueIfNotNull("CREATECONTROLREPORT", propertyValue)


            propertyValue = Me.IMPORTONLY
            dfiReturn.SetValueIfNotNull("IMPORTONLY", propertyValue)


            ' The use code is not nullable, so the boxed value here is never Nothing, even for the
            ' default code 0.
            propertyValue = Me.TEMPLATEUSECODE
            dfiReturn.SetValueIfNotNull("TEMPLATEUSECODE", propertyValue)


            propertyValue = Me.BATCHFIELDS
            dfiReturn.SetValueIfNotNull("BATCHFIELDS", propertyValue)


            ' A Nothing array skips the conversion, and Nothing is passed on as the field value.
            propertyValue = Me.TEMPLATEPERMISSIONS
            If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                Dim lst As List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem) = New List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim titem As BatchTemplateAddForm2Data.TEMPLATEPERMISSIONS_DATAITEM
                Dim dataItemDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                ' Each row builds its own child item. The output keeps the array's order, so row n
                ' of TEMPLATEPERMISSIONS becomes element n of the saved list.
                For Each titem In propertyValue
                    dataItemDFI = titem.BuildDataFormItemForSave()
                    lst.Add(dataItemDFI)
                Next
                ' An empty array produces an empty item array, not Nothing, so an empty list and a
                ' missing list reach SetValueIfNotNull differently.
                propertyValue = lst.ToArray()
            End If
            ' The field is written with either the converted item array or the Nothing left by the
            ' skipped branch.
            dfiReturn.SetValueIfNotNull("TEMPLATEPERMISSIONS", propertyValue)

            ' Same conversion for the customize permission rows, calling their
            ' BuildDataFormItemForSave.
            propertyValue = Me.CUSTOMIZEPERMISSIONS
            If ((propertyValue IsNot Nothing) AndAlso (propertyValue IsNot Global.System.DBNull.Value)) Then
                Dim lst As List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem) = New List(Of Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
                Dim titem As BatchTemplateAddForm2Data.CUSTOMIZEPERMISSIONS_DATAITEM
                Dim dataItemDFI As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem
                For Each titem In propertyValue
                    dataItemDFI = titem.BuildDataFormItemForSave()
                    lst.Add(dataItemDFI)
                Next
                propertyValue = lst.ToArray()
            End If
            dfiReturn.SetValueIfNotNull("CUSTOMIZEPERMISSIONS", propertyValue)


            ' SITEID is written only through SetValueIfNotNull, so an unset site reaches the call
            ' as Nothing.
            propertyValue = Me.SITEID
            dfiReturn.SetValueIfNotNull("SITEID", propertyValue)


            ' Both thresholds are sent as nullable integers. With the default of 0, the value
            ' passed is 0 rather than Nothing.
            propertyValue = Me.AUTOMATCHTHRESHOLD
            dfiReturn.SetValueIfNotNull("AUTOMATCHTHRESHOLD", propertyValue)


            propertyValue = Me.OVERALLMATCHTHRESHOLD
            dfiReturn.SetValueIfNotNull("OVERALLMATCHTHRESHOLD", propertyValue)


            propertyValue = Me.PARAMETERSXML
            dfiReturn.SetValueIfNotNull("PARAMETERSXML", propertyValue)


            ' The returned item is new on every call, so changing it does not alter this object.
            Return dfiReturn
        End Function

        ''' <summary>
        ''' Entry point the base class uses for loading an existing DataFormItem. It forwards to
        ''' SetValues, which merges the supplied fields into the current values.
        ''' </summary>
        Public Overrides Sub SetValuesFromDataFormItem(ByVal dataFormItem As Blackbaud.AppFx.XmlTypes.DataForms.DataFormItem)
            SetValues(dataFormItem)
        End Sub

    End Class


End Namespace
