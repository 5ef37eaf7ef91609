' Holds shared helpers of the custom sub-entity class that read one field of a parent record,
' validate a user-chosen custom table name, and add columns to a GridEX grid. GetValueFromParent
' resolves a parent entity manager from the host framework, fetches the parent record by its Guid
' ID and returns the value of the field with the asked alias, turning rich text into plain text
' through a RichTextBox. The name check stops at the first rule it breaks and shows a message box.
' Both column builders pass each column to GridExColumnCreate; one picks a capped default set and
' the other adds one column per field descriptor.
#Region "Imports"

Imports DevExpress.Utils.Serializing.Helpers

Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic


Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.GridEx

Imports DevExpress.Utils.Zip

Imports DevExpress.XtraBars

Imports Janus.Windows.GridEX
Imports Gallanex.Common.Components
Imports Janus.Windows.UI.Dock

Imports System.Web

Imports Gallanex.Common.UI.Culture
Imports Gallanex.Common.UI.Culture.Resources

Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering

Imports Gallanex.Common.ErrorHandling

#End Region


Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Finds the descriptor for the parent entity name, gets its sub-entity manager and hands off
    ''' to the overload below. It returns Nothing when either lookup yields nothing; any exception
    ''' is rethrown unchanged to the caller.
    ''' </summary>
    Public Shared Function GetValueFromParent(ByVal HostFramework As ActFramework, ByVal sAliasName As String, ByVal sParentEntityName As String, ByVal sParentEntityID As String, ByVal cSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal RTFBox As System.Windows.Forms.RichTextBox) As Object

        Try
            Dim cParentEntityDescriptor As CustomEntityDescriptor = Nothing
            Dim cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            cParentEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sParentEntityName)
            If Not cParentEntityDescriptor Is Nothing Then
                cParentEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cParentEntityDescriptor)
            Else
                Return Nothing
            End If

            If Not cParentEntityManager Is Nothing Then
                Return GetValueFromParent(sAliasName, cParentEntityManager, sParentEntityID, cSubEntityItem, RTFBox)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of the field whose alias matches sAliasName, case-insensitively, on the
    ''' parent record whose ID text equals sParentEntityID. It returns Nothing when the manager
    ''' lacks either the ParentEntityID or the ParentEntityName field, when no record or field
    ''' matches, when every matching field is empty, or when anything inside the lookup fails.
    ''' </summary>
    Public Shared Function GetValueFromParent(ByVal sAliasName As String, ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal sParentEntityID As String, ByVal cSubEntityItem As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal RTFBox As System.Windows.Forms.RichTextBox) As Object

        Dim ParentIDFld As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", cParentEntityManager)
        Dim ParentTypeFld As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", cParentEntityManager)
        ' Both alias fields must exist. If either is missing, the function ends without a Return
        ' statement, and a VB Function then yields Nothing.
        If Not ParentIDFld Is Nothing And Not ParentTypeFld Is Nothing Then
            'Find the parent entity in the parent table:
            If Not cParentEntityManager Is Nothing Then


                Dim sort As SortCriteria() = Nothing

                ' Builds a one-element criteria array holding only the ID equality filter, and
                ' passes no sort order.
                Dim criteria(0) As IFilterCriteria



                Try

                    ' Any exception inside this Try, including a malformed ID that New Guid
                    ' cannot parse and the rethrow from the field loop, is logged and ends with
                    ' the Return Nothing below.
                    Dim cTestID As Guid = New Guid(sParentEntityID)
                    criteria(0) = FilterCriteria(cParentEntityManager, "ID", ComparisonFilterCriteria.Operation.Equal, New Guid(sParentEntityID))

                    Dim cParentList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

                    ' The filter should leave at most the one record with that ID, but the loop
                    ' below still checks each item's ID text before it reads any field.
                    cParentList = GetEntityList(cParentEntityManager, sort, criteria)

                    If Not cParentList Is Nothing Then

                        ' The manager's descriptors are added to the list so that the field loop
                        ' below, which reads values through the list's descriptors, can find the
                        ' aliased field.
                        For Each item As CustomEntityFieldDescriptor In cParentEntityManager.GetCustomEntityFieldDescriptors()
                            cParentList.FieldDescriptors.Add(item)
                        Next


                        Dim cParentObject As CustomSubEntityGallanex

                        For Each cParentObject In cParentList

                            ' Uses an exact string comparison, so the ID must be written the same
                            ' way the item's ID converts to text.
                            If cParentObject.ID.ToString = sParentEntityID Then
                                For Each cFieldDescriptor As CustomEntityFieldDescriptor In cParentList.FieldDescriptors
                                    Try
                                        ' Descriptors with no alias are passed over. A null
                                        ' sAliasName makes ToUpper throw here, and the outer
                                        ' handler turns that into a logged error and Nothing.
                                        If Not cFieldDescriptor.Alias Is Nothing Then
                                            If cFieldDescriptor.Alias.ToUpper = sAliasName.ToUpper Then
                                                ' A matching field whose value is Nothing is skipped
                                                ' and the search goes on, so a later descriptor with
                                                ' the same alias can still supply the value.
                                                If Not cFieldDescriptor.GetValue(cParentObject) Is Nothing Then
                                                    '-------------------------------------------------------------------------------------
                                                    Select Case cFieldDescriptor.ACTFieldType
                                                        Case FieldDataType.RichText
                                                            ' The stored rich text is passed with the caller's
                                                            ' RichTextBox to ConvertRTFtoTXT, so the caller gets
                                                            ' plain text rather than RTF markup; every other
                                                            ' field type is returned as stored.
                                                            Return RTF.ConvertRTFtoTXT(CStr(cFieldDescriptor.GetValue(cParentObject)), RTFBox)
                                                        Case Else
                                                            Return cFieldDescriptor.GetValue(cParentObject)
                                                    End Select
                                                    '-------------------------------------------------------------------------------------

                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Rethrows to the outer handler, which logs the error and
                                        ' falls through to Return Nothing.
                                        Throw
                                    End Try
                                Next
                            End If

                        Next
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "GetValueFromParent")
                End Try


            End If

            ' Reached when no field gave a value, after a logged exception, or when the manager is
            ' Nothing.
            Return Nothing

        End If
    End Function

    Public Shared Function isGoodCustomTableName(ByVal tableName As String) As Boolean
        '------------------------------------------------------------------------------
        'This function checks to see if the table name contains any of the forbidden 
        'reserved words. It returns 'true' if the table name is acceptable, 'false' if
        'not.
        '------------------------------------------------------------------------------

        Dim blnIsGood As Boolean
        '------------------------------------------------------------------------------
        Try
            ' Checks run in a fixed order and the first failure returns, so only one message is
            ' shown. A null name throws on Length and ends in the logged-error path, which returns
            ' False.
            If tableName.Length > 20 Then
                'It must be less than or equal to 20 characters
                MessageBox.Show(UIStrings.Tab_name_is_too_long, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If tableName.Length = 0 Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Blank, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The five reserved words are rejected only when they are the whole name, ignoring
            ' case: "select" fails, but "Selection" passes these checks.
            If tableName.ToUpper = "CASE" Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Cannot_Use + " 'CASE'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "UNION" Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Cannot_Use + " 'UNION'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "WHERE" Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Cannot_Use + " 'WHERE'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "SELECT" Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Cannot_Use + " 'SELECT'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper = "FROM" Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Cannot_Use + " 'FROM'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' These words are tested only at the start of the name: "Contacts2" fails but
            ' "MyContact" passes. A name such as "Notes1" fails on the 'Notes' test, so it gets
            ' that message before the 'Note' test is reached.
            If tableName.ToUpper.StartsWith("Contact".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'Contact'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.StartsWith("Company".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'Company'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.StartsWith("Group".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'Group'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.StartsWith("Notes".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'Notes'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.StartsWith("Note".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'Note'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.StartsWith("History".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_StartWith + " 'History'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' These words are rejected anywhere in the name, ignoring case: "MyActivityLog" fails
            ' here.
            If tableName.ToUpper.Contains("Activity".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Contains + " 'Activity'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.Contains("Opportunity".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Contains + " 'Opportunity'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.Contains("Document".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Contains + " 'Document'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If tableName.ToUpper.Contains("Documents".ToUpper) Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Contains + " 'Documents'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The fragment is matched anywhere in the name, and the underscore is required.
            ' "Gallanex1" passes while "My_Gallanex_Tab" fails.
            If tableName.ToUpper.Contains("GALLANEX_") Then
                MessageBox.Show(UIStrings.Tab_name_invalid_Contains + " 'Gallanex_'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' Reached only when every rule above has passed.
            blnIsGood = True
            Return blnIsGood

        Catch ex As Exception
            LogError.Write(ex, "isGoodCustomTableName")
        End Try

        ' Reached only after an exception has been logged, so an unexpected failure counts as a
        ' rejected name.
        Return False

    End Function

    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    '               SECTION 10: 'DEFAULT LAYOUT' FUNCTIONS
    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean)
        ' Adds three fixed columns, then up to 10 more chosen from the field descriptors in two
        ' passes that share one counter, so the grid gets at most 13 columns. For an entity named
        ' "Invoice" with editable fields "Invoice Number", "Invoice Date" and "Amount" (Number),
        ' the first pass adds the two Invoice fields and the second adds Amount.
        Try


            'Add key columns:

            GridExColumnCreate(GridEx, FieldDataType.Text, EntityManager.ManagedEntity.Name, "Record Manager", "Record_Manager", "Record Manager", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.AutoCreateDate, EntityManager.ManagedEntity.Name, "Create Date", "CREATE_DATE", "Create Date", lVisible)
            GridExColumnCreate(GridEx, FieldDataType.Boolean, EntityManager.ManagedEntity.Name, "Completed", "Completed", "Completed", lVisible)


            'Add up to 10 further columns for the default layout:

            Dim nColumnCount As Integer = 0

            'Add the fields whose name contains the entity name, up to 10:
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()

                ' Once the counter reaches 10 the loop keeps going but adds nothing more.
                If nColumnCount < 10 Then
                    If Not cFieldDescriptor.Alias Is Nothing Then
                        Select Case cFieldDescriptor.Alias.ToUpper

                            ' Internal list and link fields never become default columns;
                            ' ParentEntityName is also dropped by the empty Case that follows.
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper

                                'Skip these

                            Case "ParentEntityName".ToUpper

                            ' First pass: an editable field qualifies when its display name
                            ' contains the entity name, ignoring case, whatever its data type.
                            Case Else

                                If Not cFieldDescriptor.IsReadOnly Then

                                    If cFieldDescriptor.DisplayName.ToUpper.Contains(EntityManager.ManagedEntity.Name.ToUpper) Then
                                        GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible)
                                        nColumnCount += 1

                                    End If


                                End If

                        End Select

                    End If
                End If

            Next

            'Add text, number and date fields, up to 10:
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()

                If nColumnCount < 10 Then
                    If Not cFieldDescriptor.Alias Is Nothing Then
                        Select Case cFieldDescriptor.Alias.ToUpper

                            Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper

                                'Skip these

                            Case "ParentEntityName".ToUpper

                            ' Second pass: only editable Text, Number and DateTime fields are
                            ' added, taken in descriptor order until the shared count reaches 10.
                            Case Else

                                ' Fields the first pass took are not added again.
                                If Not cFieldDescriptor.IsReadOnly AndAlso Not cFieldDescriptor.DisplayName.ToUpper.Contains(EntityManager.ManagedEntity.Name.ToUpper) Then

                                    Select Case cFieldDescriptor.ACTFieldType

                                        Case FieldDataType.Text
                                            GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible)
                                            nColumnCount += 1

                                        Case FieldDataType.Number
                                            GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible)
                                            nColumnCount += 1

                                        Case FieldDataType.DateTime
                                            GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.DisplayName, lVisible)
                                            nColumnCount += 1

                                        Case Else

                                            'Skip this field

                                    End Select


                                End If

                        End Select

                    End If
                End If

            Next


        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Same as the overload below with lUpdateCaption False.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, EntityManager, lVisible, lAsParent, False)
    End Sub
    ''' <summary>
    ''' Adds a key text column named after the entity plus "ID" (for "Invoice", "InvoiceID" as field
    ''' name, grid name and caption), then one column for every custom field descriptor, with no cap
    ''' and no alias filter.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal lVisible As Boolean, ByVal lAsParent As Boolean, ByVal lUpdateCaption As Boolean)
        Try
            ' A missing manager is reported as an exception, which the handler at the end rethrows
            ' to the caller.
            If EntityManager Is Nothing Then Throw New Exception("EntityManager can not be null: AddColumnsFromFieldDescriptors()")

            'Add key columns:

            GridExColumnCreate(GridEx, FieldDataType.Text, EntityManager.ManagedEntity.Name, EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", EntityManager.ManagedEntity.Name & "ID", lVisible)

            For Each cFieldDescriptor As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors()

                ' The field name joins the entity name and the display name, for example "Invoice
                ' Amount".
                Dim sFieldName As String = EntityManager.ManagedEntity.Name & " " & cFieldDescriptor.DisplayName
                Dim lVisibility As Boolean = lVisible
                ' Read-only fields are always hidden; editable ones follow lVisible.
                If lVisibility Then lVisibility = Not cFieldDescriptor.IsReadOnly

                Dim cGridEXColumn As New GridEXColumn

                Dim sCaption As String = String.Empty

                ' With lAsParent the entity name is placed after the display name, for example
                ' "Amount Invoice", which tells parent columns apart from the child's own.
                If lAsParent Then
                    sCaption = cFieldDescriptor.DisplayName & " " & EntityManager.ManagedEntity.Name
                Else
                    sCaption = cFieldDescriptor.DisplayName
                End If

                Dim sGridName As String = String.Empty

                ' The grid column is named by the alias, or by the display name when the
                ' descriptor has no alias.
                If Not cFieldDescriptor.Alias Is Nothing Then
                    sGridName = cFieldDescriptor.Alias
                Else
                    sGridName = cFieldDescriptor.DisplayName
                End If


                ' lUpdateCaption is passed on to GridExColumnCreate unchanged.
                GridExColumnCreate(GridEx, cFieldDescriptor.ACTFieldType, EntityManager.ManagedEntity.Name, sFieldName, sGridName, sCaption, lVisibility, lUpdateCaption)

            Next

        Catch ex As Exception
            ' Rethrows the original exception, so the caller sees where it first failed.
            Throw
        End Try
    End Sub

End Class
