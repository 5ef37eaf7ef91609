' Static helpers for the product lines of an Act framework opportunity. They create and re-save
' product sub-entities, open product edit forms, build Janus GridEX columns and DataTables for
' product grids, and find a product field descriptor from a loose label. Data for a product grid
' goes through three steps: DataTableForOpportunityProducts builds the table,
' AddColumnsFromDescriptorsMutable adds or retypes its columns, and
' PopulateProductRowGridExMutable fills one row per product. Both default-layout builders call
' GetFieldDescriptorByAlias and then GetFieldDescriptorByDisplayName, and the result picks which
' column set they create. No state is kept between calls; every framework object, manager, grid
' and form comes in through the arguments.
Option Explicit On

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.Framework
Imports ACTData
Imports Act.Framework.Opportunities
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Gallanex.UI.Designer
Imports DevExpress.XtraRichEdit.Model
Imports Gallanex.Common.Data
Imports System.Collections.Generic
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.Framework
Imports System.Windows.Forms

''' <summary>
''' Holds only Shared members and no fields, so every call works only on the objects passed in.
''' </summary>
Public Class Products

#Region "Actions to inflence the underlying Framework Product Entity"

    ''' <summary>
    ''' Enumerates opp.GetProducts(Nothing) and passes each product on its own, in a one-element
    ''' array, to opp.UpdateProducts. It then writes the opportunity once with opp.Update. No return
    ''' type is declared, so the function returns an Object holding True. It returns True even when
    ''' a step throws, because the Catch block drops the exception.
    ''' </summary>
    Public Shared Function RemoveAllProducts(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal opp As Opportunity)
        Try

            Dim parentID As Guid
            Dim productlist As CustomEntityList(Of OpportunityProduct) = Nothing

            ' Get Parent Opp
            '****************************************************************************************
            parentID = opp.ID
            '****************************************************************************************

            ' Get Product List
            productlist = HostFramework.Products.GetOpportunityProduct(parentID)
            '****************************************************************************************

            '' Loop Through each item and update
            ''****************************************************************************************
            Dim EntityItemOppProduct As OpportunityProduct
            ' The loop reads the products straight from the opportunity, so it handles exactly
            ' what opp.GetProducts returns at this moment; an opportunity with no products goes
            ' straight to Update.
            For Each EntityItemOppProduct In opp.GetProducts(Nothing)
                ' In VB, products(0) declares an upper bound of zero, so the array has exactly one
                ' slot, which UpdateProducts is given each time.
                Dim products(0) As OpportunityProduct
                products(0) = EntityItemOppProduct
                opp.UpdateProducts(Nothing, products)
            Next

            ' Runs once after the loop, so the opportunity is saved a single time whatever the
            ' number of products.
            opp.Update()

        Catch ex As Exception
            ' The exception is neither logged nor rethrown here, so the caller cannot tell a
            ' failed run from a successful one.
            Dim sMessage As String = ""
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates a new product sub-entity through the OpportunityProductManager, copies the five
    ''' supplied values onto it, links it to opp and saves it. Like RemoveAllProducts it returns an
    ''' Object holding True in every case. A failure is only written to the error log, under the tag
    ''' "mnuAddBlank_Click".
    ''' </summary>
    Public Shared Function AddProduct(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal opp As Opportunity, _
                                      ByVal name As String, ByVal quantity As Decimal, ByVal cost As Decimal, _
                                      ByVal price As Decimal, ByVal discount As Decimal)
        Try

            ' CreateCustomEntity gives an entity that exists only in memory until Update is called
            ' at the end of this block.
            Dim newopportunityproduct As OpportunityProduct = _
              HostFramework.Products.OpportunityProductManager.CreateCustomEntity()
            newopportunityproduct.Name = name
            newopportunityproduct.Quantity = quantity
            newopportunityproduct.Cost = cost
            newopportunityproduct.Price = price
            newopportunityproduct.Discount = discount
            ' The cast to CustomSubEntity exposes SetOpportunities, which takes a list.
            ' GetOpportunityAsOpportunityList wraps the single opp, so the new product is linked
            ' to that one opportunity. This must happen before Update so the link is stored with
            ' the new record.
            CType(newopportunityproduct, CustomEntities.CustomSubEntity).SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(opp))
            ' Saves the product with its values and its opportunity link in one step; an exception
            ' here lands in the Catch and is logged.
            newopportunityproduct.Update()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuAddBlank_Click")
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Finds the field the user creates in the define-fields dialog. It snapshots the manager's
    ''' custom field descriptors, shows the dialog with the database locked, refreshes the schema,
    ''' and returns the first descriptor that is not in the snapshot. It returns Nothing when no new
    ''' descriptor appears or when an error is logged under "UpdateFieldDescription". The
    ''' before/after test uses ArrayList.Contains, which compares descriptors with their Equals
    ''' method.
    ''' </summary>
    Public Shared Function ProductFieldAdd(ByVal HostFramework As ActFramework, ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        Try

            ' Snapshot of the descriptors that exist before the dialog opens; after the dialog,
            ' anything not in this list counts as new.
            Dim arOldCustomFields As New ArrayList
            Dim ef As CustomEntityFieldDescriptor

            ' Get List of Current Custom Fields
            '****************************************************************************************
            For Each ef In manager.GetCustomEntityFieldDescriptors()
                arOldCustomFields.Add(ef)
            Next
            ' Descriptor change notifications stay suspended during the schema edit. The Finally
            ' block resumes them even when locking, the dialog or the refresh throws.
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
            Try
                ' The lock uses the SchemaChange reason and is taken before the dialog opens. It
                ' is released right after the dialog closes, before the schema is reloaded.
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
                ' Opens in Edit mode for custom-entity record types. Using disposes the dialog as
                ' soon as ShowDialog returns. Its DialogResult is not checked, so a cancelled
                ' dialog simply yields no new descriptor below.
                Using dialog As Act.UI.Database.DefineFieldsDialog = New Act.UI.Database.DefineFieldsDialog(HostFramework, Act.UI.Database.DefineFieldsDialogMode.Edit, Act.Framework.RecordType.CustomEntity)
                    dialog.ShowDialog()
                End Using
                ' Errors from unlocking or refreshing are swallowed, so the notification resume
                ' and the before/after comparison still run.
                Try
                    HostFramework.Database.UnlockDatabase()
                    ' Reloads the field definitions so the manager's descriptor list read after
                    ' this point can include a field added in the dialog.
                    HostFramework.Fields.RefreshSchema()
                Catch ex As Exception

                End Try
            Finally
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try

            '****************************************************************************************
            For Each ef In manager.GetCustomEntityFieldDescriptors()
                ' Returns only the first new descriptor in enumeration order. For example, with
                ' old fields {Name, Cost} and new fields {Name, Cost, Colour, Size}, Colour is
                ' returned and Size is ignored.
                If Not arOldCustomFields.Contains(ef) Then
                    Return ef
                End If
            Next

            '****************************************************************************************

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateFieldDescription")
        End Try
        ' Reached when the dialog added nothing or when an exception was logged above.
        Return Nothing
    End Function

    ''' <summary>
    ''' Reuses the frmEditProducts form passed ByRef, or creates one when none exists or the old one
    ''' is disposed, and hands it back through the same argument. When ShowDialog is False the form
    ''' opens modeless and the method returns Abort. Otherwise the form opens modal,
    ''' OpportunityProduct is saved on OK or Yes, and the form's result is returned. A new form is
    ''' always built with the Edit view mode and the Products tab mode constants.
    ''' </summary>
    Public Shared Function OpportunityProductEditAll(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, _
                                                     ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                                                     ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                                                     ByVal OpportunityProduct As OpportunityProduct, ByVal Opportunity As Opportunity, _
                                                     ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                     ByVal parententityitem As CustomSubEntityGallanex, _
                                                     ByVal entityname As String, _
                                                     ByVal entitymanager As CustomSubEntityManager(Of OpportunityProduct), _
                                                     ByVal entitybindingsource As BindingSource, ByVal gridex As Janus.Windows.GridEX.GridEX, _
                                                     ByVal prefsEntityView As Preferences_View, ByVal prefsToolkit As Preferences_Impact, _
                                                     ByVal ShowDialog As Boolean, _
                                                     ByVal CurrentLayoutFileNameandPath As String, _
                                                     ByRef frmEditProducts As frmEditProducts) As DialogResult
        Try


            Dim frmEntityEdit As frmEditProducts = Nothing
            ' A disposed form cannot be shown again, so it is treated the same as a missing one
            ' and replaced.
            Dim bDisposed As Boolean = False

            ' IsDisposed is read only when a form exists; reading it on Nothing would throw.
            If Not frmEditProducts Is Nothing Then
                bDisposed = frmEditProducts.IsDisposed
            End If

            ' Or evaluates both operands, which is harmless here because both are plain values
            ' already computed.
            If frmEditProducts Is Nothing Or bDisposed = True Then
                '# 120312 - Added CurrentLayoutFileNameandPath As String

                frmEntityEdit = New frmEditProducts(HostApplication, HostFramework, ACTData.ACTTableName.TBL_PRODUCTS, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Products, entitymanager, entitybindingsource, Nothing, Opportunity, Nothing, Nothing, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)
                ' Writing the new form back through the ByRef argument lets the caller keep it and
                ' pass it on the next call, so it is reused instead of rebuilt.
                frmEditProducts = frmEntityEdit


            Else
                ' A live form is reused as it is, keeping whatever entity and layout it last
                ' showed.
                frmEntityEdit = frmEditProducts
            End If

            ' These settings go on the caller's form; a newly created form has already been
            ' handed back through the ByRef argument, so the caller can reuse it.
            If Not frmEditProducts Is Nothing Then
                frmEditProducts.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frmEditProducts.AutoScroll = True
                frmEditProducts.ControlBox = True
            End If

            ' After either branch, both variables name the same form instance, so this block sets
            ' the same three properties on the same object again.
            If Not frmEntityEdit Is Nothing Then
                frmEntityEdit.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frmEntityEdit.AutoScroll = True
                frmEntityEdit.ControlBox = True
            End If

            ' ShowEntity returns nothing here, so the modeless path ends at the Abort return after
            ' the Try block.
            If ShowDialog = False Then
                frmEntityEdit.ShowEntity()
            Else
                ' The binding source's DataSource is cast to CustomEntityList(Of
                ' OpportunityProduct). Any other DataSource type raises InvalidCastException,
                ' which the Catch rethrows.
                Dim oDialogResult As DialogResult = frmEntityEdit.ShowEntityDialog(OpportunityProduct, CType(entitybindingsource.DataSource, CustomEntityList(Of OpportunityProduct)))

                ' Only OK and Yes lead to a save; any other result, such as Cancel or No, is
                ' returned with the product left unsaved.
                If oDialogResult = Windows.Forms.DialogResult.OK Or oDialogResult = Windows.Forms.DialogResult.Yes Then
                    If Not OpportunityProduct Is Nothing Then
                        ' Saves the edits held on the product object passed in. When the caller
                        ' passed Nothing, the result is returned without a save.
                        OpportunityProduct.Update()
                        Return oDialogResult
                    Else
                        Return oDialogResult
                    End If
                Else
                    Return oDialogResult
                End If
            End If
        Catch ex As Exception
            ' Throw ex rethrows the same exception but resets its stack trace to this point, so
            ' callers see it as raised here.
            Throw ex
        End Try
        ' Reached only after the modeless ShowEntity call, since every modal outcome returns
        ' inside the block.
        Return DialogResult.Abort
    End Function

    ''' <summary>
    ''' Follows the same form-reuse, display and save flow as OpportunityProductEditAll, using the
    ''' frmSubEntityItemEditGallanexProducts form. Before building a new form it moves the binding
    ''' source to the row whose ID matches OpportunityProduct.ID, so the new form opens on that
    ''' product. A reused form keeps the binding source's current position.
    ''' </summary>
    Public Shared Function OpportunityProductEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, _
        ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
        ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
        ByVal OpportunityProduct As OpportunityProduct, ByVal Opportunity As Opportunity, _
        ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
        ByVal parententityitem As CustomSubEntityGallanex, _
        ByVal entityname As String, _
        ByVal entitymanager As CustomSubEntityManager(Of OpportunityProduct), _
        ByVal entitybindingsource As BindingSource, ByVal gridex As Janus.Windows.GridEX.GridEX, _
        ByVal prefsEntityView As Preferences_View, ByVal prefsToolkit As Preferences_Impact, _
        ByVal ShowDialog As Boolean, _
        ByVal CurrentLayoutFileNameandPath As String, _
        ByRef frmSubEntityItemEditGallanexProducts As frmSubEntityItemEditGallanexProducts) As DialogResult
        Try

            '### make sure we are on the right sub entity item -----------------------

            Dim frmSubEntityItemEdit As frmSubEntityItemEditGallanexProducts = Nothing
            ' A disposed form counts as absent, so a closed editor is rebuilt rather than shown
            ' again.
            Dim bDisposed As Boolean = False

            ' Guards the IsDisposed read, which would throw on Nothing.
            If Not frmSubEntityItemEditGallanexProducts Is Nothing Then
                bDisposed = frmSubEntityItemEditGallanexProducts.IsDisposed
            End If


            ' The position search below runs only when a new form is built; the existing form path
            ' skips it.
            If frmSubEntityItemEditGallanexProducts Is Nothing Or bDisposed = True Then
                '# 120312 - Added CurrentLayoutFileNameandPath As String

                '######################################### MODIFIED TO SETTING THE PROPER ROW IN THE BINDING SOURCE
                '#########################################################
                For i As Integer = 0 To entitybindingsource.DataSource.Count - 1


                    ' DataSource is typed Object, so Count, the indexer and .ID are resolved late
                    ' at run time, and each item's ID is converted to Guid before comparing.
                    ' OpportunityProduct must not be Nothing here. For example, with list IDs [A,
                    ' B, C] and product ID B, Position becomes 1; with no match, Position stays
                    ' where it was.
                    If OpportunityProduct.ID = CType(entitybindingsource.DataSource(i).ID, Guid) Then

                        Try

                            ' Changing Position moves the current record for every control bound
                            ' to this source, which is how the form constructed next lands on the
                            ' chosen product.
                            entitybindingsource.Position = i
                        Catch ex As Exception
                            ' A bare Throw passes the exception on with its original stack trace.
                            Throw
                        End Try

                        ' Stops at the first matching ID, so a later row with the same ID is never
                        ' selected.
                        Exit For
                    End If

                Next
                '#########################################################
                frmSubEntityItemEdit = New frmSubEntityItemEditGallanexProducts(HostApplication, HostFramework, ACTData.ACTTableName.TBL_PRODUCTS, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Products, entitymanager, entitybindingsource, Nothing, Opportunity, Nothing, Nothing, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)
                ' Handing the new form back ByRef lets the caller reuse it on later calls.
                frmSubEntityItemEditGallanexProducts = frmSubEntityItemEdit


            Else
                ' The existing form is used as it is; the binding source position is not changed
                ' on this path.
                frmSubEntityItemEdit = frmSubEntityItemEditGallanexProducts
            End If

            ' Both variables name the same instance here, so the two blocks set the same
            ' properties on one form.
            If Not frmSubEntityItemEditGallanexProducts Is Nothing Then
                frmSubEntityItemEditGallanexProducts.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frmSubEntityItemEditGallanexProducts.AutoScroll = True
                frmSubEntityItemEditGallanexProducts.ControlBox = True
            End If

            If Not frmSubEntityItemEdit Is Nothing Then
                frmSubEntityItemEdit.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                frmSubEntityItemEdit.AutoScroll = True
                frmSubEntityItemEdit.ControlBox = True
            End If

            ' Modeless path: nothing is returned from ShowEntity, and control falls through to the
            ' Abort return.
            If ShowDialog = False Then
                frmSubEntityItemEdit.ShowEntity()
            Else
                ' The DataSource must be a CustomEntityList(Of OpportunityProduct); otherwise the
                ' cast throws and the Catch rethrows it.
                Dim oDialogResult As DialogResult = frmSubEntityItemEdit.ShowEntityDialog(OpportunityProduct, CType(entitybindingsource.DataSource, CustomEntityList(Of OpportunityProduct)))

                ' Saves only on OK or Yes; every other result comes back to the caller with no
                ' save.
                If oDialogResult = Windows.Forms.DialogResult.OK Or oDialogResult = Windows.Forms.DialogResult.Yes Then
                    If Not OpportunityProduct Is Nothing Then
                        ' Saves the edits held on the product instance the caller passed; when
                        ' that is Nothing, the result is returned without a save.
                        OpportunityProduct.Update()
                        Return oDialogResult
                    Else
                        Return oDialogResult
                    End If
                Else
                    Return oDialogResult
                End If
            End If
        Catch ex As Exception

            ' Rethrowing with Throw ex resets the stack trace to this line.
            Throw ex
        End Try
        ' Only the modeless branch reaches this return.
        Return DialogResult.Abort
    End Function

#End Region

#Region "Gridex Related"

    ''' <summary>
    ''' Makes sure dt has one column per descriptor from HostFramework.Products.GetFieldDescriptors.
    ''' Each column is named "OPPORTUNITYPRODUCT " plus the alias when one is set, otherwise plus
    ''' the column name. A missing column is added with the descriptor's property type. An existing
    ''' column whose .NET type differs from the type mapped from the field's ACT type is removed and
    ''' added again, except the PRODUCTID column. A replaced column loses the values it held and
    ''' moves to the end of the column order.
    ''' </summary>
    Public Shared Sub AddColumnsFromDescriptorsMutable(ByVal HostFramework As ActFramework, ByVal dt As DataTable)
        Try


            ' Each element is assigned to a MutableEntityFieldDescriptor variable. With Option
            ' Strict off this is a run-time cast, and any other descriptor type raises
            ' InvalidCastException, which is rethrown.
            For Each column As Global.Act.Framework.Database.DescriptorBase In HostFramework.Products.GetFieldDescriptors
                Dim mePropertyFieldDescriptor As MutableEntityFieldDescriptor = column

                Dim ColumnName As String
                ' For example, column name UNIT_COST with alias "Cost" gives "OPPORTUNITYPRODUCT
                ' Cost"; with no alias it gives "OPPORTUNITYPRODUCT UNIT_COST".
                ColumnName = "OPPORTUNITYPRODUCT " & mePropertyFieldDescriptor.ColumnName
                If Not mePropertyFieldDescriptor.Alias Is Nothing Then
                    ColumnName = "OPPORTUNITYPRODUCT " & mePropertyFieldDescriptor.Alias
                End If

                ' DataColumnCollection name lookup falls back to a case-insensitive match, so
                ' "OPPORTUNITYPRODUCT Cost" finds a column named "OPPORTUNITYPRODUCT COST".
                If dt.Columns(ColumnName) Is Nothing Then
                    ' Type.GetType with a bare full name searches only the calling assembly and
                    ' mscorlib. A property type from another assembly resolves to Nothing, and the
                    ' column falls back to Object.
                    If System.Type.GetType(mePropertyFieldDescriptor.PropertyType.FullName) Is Nothing Then
                        dt.Columns.Add(ColumnName, System.Type.GetType("System.Object"))
                    Else
                        dt.Columns.Add(ColumnName, System.Type.GetType(mePropertyFieldDescriptor.PropertyType.FullName))
                    End If
                Else

                    Dim DataTypeFromFieldDescriptor As String = String.Empty

                    ' Maps the ACT field type to a .NET type name so it can be compared with the
                    ' existing column. Date and time kinds become DateTime, the currency and
                    ' decimal kinds become Decimal, WholeNumber becomes Int32, Boolean stays
                    ' Boolean, Image becomes Object, and everything else, including the text
                    ' kinds, becomes String.
                    Select Case mePropertyFieldDescriptor.ACTFieldType

                        Case Act.Framework.Database.FieldDataType.DateField
                            DataTypeFromFieldDescriptor = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.ExtendedCurrency
                            DataTypeFromFieldDescriptor = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.ShortText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.Currency
                            DataTypeFromFieldDescriptor = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.ShortDateTime
                            DataTypeFromFieldDescriptor = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.ExtendedDateTime
                            DataTypeFromFieldDescriptor = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.ExtendedNoneCurrency
                            DataTypeFromFieldDescriptor = "System.Decimal"
                        Case Act.Framework.Database.FieldDataType.Rating
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.ExtendedText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.LongText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.RichText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.WholeNumber
                            DataTypeFromFieldDescriptor = "System.Int32"

                        Case Act.Framework.Database.FieldDataType.TagList
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.Image
                            DataTypeFromFieldDescriptor = "System.Object"
                        Case Act.Framework.Database.FieldDataType.ShortTime
                            DataTypeFromFieldDescriptor = "System.DateTime"
                        Case Act.Framework.Database.FieldDataType.ExtendedMedText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.ExtendedLongText
                            DataTypeFromFieldDescriptor = "System.String"
                        Case Act.Framework.Database.FieldDataType.[Boolean]
                            DataTypeFromFieldDescriptor = "System.Boolean"
                        Case Else
                            DataTypeFromFieldDescriptor = "System.String"
                    End Select

                    ' Compares against DataType.FullName. For example, a WholeNumber field maps to
                    ' "System.Int32"; if the existing column is typed System.String, the column is
                    ' rebuilt. The uppercased name still finds the column because lookup is
                    ' case-insensitive.
                    If DataTypeFromFieldDescriptor <> dt.Columns(ColumnName.ToString.ToUpper).DataType.FullName Then
                        ' The product ID column is kept whatever its type.
                        If ColumnName.ToUpper <> "OPPORTUNITYPRODUCT PRODUCTID" Then

                            ' Removing the column drops its values for every existing row; the
                            ' column added next is empty and sits at the end of the column list.
                            dt.Columns.Remove(ColumnName.ToString.ToUpper)

                            ' The rebuilt column takes the original-case name and the type mapped
                            ' above; Type.GetType resolves every name in the mapping, since all
                            ' are core system types.
                            dt.Columns.Add(ColumnName, System.Type.GetType(DataTypeFromFieldDescriptor))

                        End If

                    End If

                End If

                If mePropertyFieldDescriptor.DisplayName Is Nothing Then
                    ColumnName = "OPPORTUNITYPRODUCT " & mePropertyFieldDescriptor.ColumnName
                Else
                    ColumnName = "OPPORTUNITYPRODUCT " & mePropertyFieldDescriptor.DisplayName
                End If

            Next
        Catch ex As Exception
            ' Throw ex resets the stack trace to this method before passing the error on.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds columns to the grid: first a PRODUCT_SERVICEID column, then one column per custom field
    ''' descriptor of the product manager. Each column is keyed by the Productsvc prefix, a space
    ''' and the field's display name. Creating the column is left to
    ''' GridExFunctions.GridExColumnCreate. lVisible, lAsParent and lUpdateCaption control
    ''' visibility, header text and caption handling.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, _
                                                 ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                                                 ByVal lVisible As Boolean, ByVal lAsParent As Boolean, _
                                                 ByVal lUpdateCaption As Boolean)
        Try

            ' This ID column's visibility follows lVisible only, with no read-only check.
            GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, "PRODUCT_SERVICEID", "PRODUCT_SERVICEID", "PRODUCT_SERVICEID", lVisible)

            For Each ef As CustomEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors
                ' For example, a field with display name "Cost" gets the key made of the
                ' Productsvc prefix, a space and "Cost".
                Dim sColumnName As String = Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & ef.DisplayName
                ' Visibility works as follows: with lVisible False every column is hidden, and
                ' with lVisible True only read-only fields are hidden.
                Dim VisibleCheck As Boolean = lVisible
                If VisibleCheck = True Then
                    VisibleCheck = Not ef.IsReadOnly
                End If
                Dim oColumn As New Janus.Windows.GridEX.GridEXColumn
                Dim sHeader As String = String.Empty
                Dim Caption As String = String.Empty
                ' With lAsParent True the header carries the prefix after the name ("Cost" then
                ' the prefix); otherwise the header is just the display name.
                If lAsParent = True Then
                    sHeader = ef.DisplayName & " " & Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc
                Else
                    sHeader = ef.DisplayName
                End If

                ' The caption prefers the alias; a field with no alias is captioned by its display
                ' name.
                If ef.Alias Is Nothing Then
                    Caption = ef.DisplayName
                Else
                    Caption = ef.Alias
                End If

                ' Passes lUpdateCaption through unchanged, along with the field's own ACT field
                ' type.
                GridExFunctions.GridExColumnCreate(GridEx, ef.ACTFieldType, Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, sColumnName, Caption, sHeader, VisibleCheck, lUpdateCaption)

            Next


        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the default product column set on the grid. It looks for a Cost field, first by alias
    ''' and then by display name, and the result picks the layout. When Cost is found, it builds an
    ''' Opportunity Name column and then product columns keyed by ReservedFieldNames. When it is not
    ''' found, it builds the legacy "PRODUCT ..." columns plus hidden ID, opportunity ID, date and
    ''' type columns. Columns are created in the order called, and that order is the layout order.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, _
                                                 ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                                                 ByVal lVisible As Boolean)
        Try
            '#####################################################################
            ' 140723 - Modified to use alias names  
            '#####################################################################
            ' PRODUCT,PREFIX"PRODUCT SERVICE"
            '#####################################################################
            ' STANDARD FIELD NAMES
            '#########################################################
            ' NAME
            ' ITEM#
            ' QUANTITY
            ' COST
            ' PRICE
            ' ADJUSTED PRICE - adjusted_price
            ' DISCOUNT
            '#########################################################
            ' SUBTOTAL - "SubTotal"
            '#########################################################

            Dim FieldDescriptor As CustomEntityFieldDescriptor
            Dim cesm As CustomSubEntityManager(Of OpportunityProduct)
            ' The manager is read once and passed to both lookups.
            cesm = HostFramework.Products.OpportunityProductManager

            'Check "Cost" alias first since we will be using "unit_cost" from the background db to load the this value
            FieldDescriptor = GetFieldDescriptorByAlias("Cost", cesm)

            'Now check to make sure we got the correct information back...
            'They could have renamed the cost alias to something else in the PRODUCT produce
            If FieldDescriptor Is Nothing = True Then
                ' This display-name lookup runs only when the alias lookup found nothing; if it
                ' also returns Nothing, the legacy layout is built.
                FieldDescriptor = GetFieldDescriptorByDisplayName("Cost", cesm)
            End If

            'We may need to add our 'OPPORTUNITYNAME and ID column right here
            'This column needs to be a readonly column and contain the name of the opportunity.

            If FieldDescriptor Is Nothing = False Then
                '#########################################################
                ' This block loads default layout the clients wants...
                '#########################################################
                'we can just use the "usual" order to build the layout...
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                   Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Opportunity, _
                                                   GallanexEnumorators.gridExSubentityPrefix.Opportunity & " " & GallanexEnumorators.ReservedFieldNames.Opportunity_Name, _
                                                   "Opportunity Name", _
                                                   "Opportunity Name", _
                                                   lVisible, False)

                ' Follows the Opportunity Name column. From here the columns run Name, Item#,
                ' Type, Quantity, Cost, Price, Adjusted Price, Discount and SubTotal, all keyed by
                ' the Productsvc prefix plus a ReservedFieldNames value.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                   Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                   GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Name, _
                                                   GallanexEnumorators.ReservedFieldNames.Name, _
                                                   "Name", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Item, _
                                                  GallanexEnumorators.ReservedFieldNames.Item, _
                                                  "Item#", lVisible, False)
                ' The Type column is always created hidden, whatever lVisible says.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Type, _
                                                  GallanexEnumorators.ReservedFieldNames.Type, _
                                                  GallanexEnumorators.ReservedFieldNames.Type, False, False)
                ' Quantity and Discount are created with the ExtendedNoneCurrency field type,
                ' while the money columns below use Currency.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Quantity, _
                                                 GallanexEnumorators.ReservedFieldNames.Quantity, _
                                                 "Quantity", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Cost, _
                                                 GallanexEnumorators.ReservedFieldNames.Cost, _
                                                 "Cost", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Price, _
                                                  GallanexEnumorators.ReservedFieldNames.Price, _
                                                  "Price", lVisible, False)

                ' Adjusted Price and SubTotal are created with the Currency type like Cost and
                ' Price.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.AdjustedPrice, _
                                                 GallanexEnumorators.ReservedFieldNames.AdjustedPrice, _
                                                 "Adjusted Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Discount, _
                                                GallanexEnumorators.ReservedFieldNames.Discount, _
                                                "Discount", lVisible, False)
                ' SubTotal is the last column of this layout; this branch adds no hidden ID or
                ' date columns.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Subtotal, _
                                                  GallanexEnumorators.ReservedFieldNames.Subtotal, _
                                                  "SubTotal", lVisible, False)
            Else

                '#########################################################
                ' This block loads legacy default layout
                '#########################################################
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                              Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                              GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product NAME", _
                                              "PRODUCT NAME", _
                                              "Name", lVisible, False)

                ' In the legacy layout the key embeds "Product ..." while the fourth argument uses
                ' the older "PRODUCT ..." naming, e.g. "PRODUCT Item #".
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Item #", _
                                                  "PRODUCT Item #", _
                                                  "Item#", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Quantity", _
                                                 "PRODUCT Quantity", _
                                                 "Quantity", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Cost", _
                                                "PRODUCT Cost", _
                                                "Cost", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Price", _
                                                 "PRODUCT Price", _
                                                 "Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Adjusted Price", _
                                                "PRODUCT Adjusted Price", _
                                                "Adjusted Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                               Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                               GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Discount", _
                                               "PRODUCT Discount", _
                                               "Discount", lVisible, False)
                ' The Subtotal key is paired with "PRODUCT Extended Amount", the legacy name that
                ' GetFieldDescriptorByDisplayName also maps "PRODUCT Subtotal" to.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Subtotal", _
                                                 "PRODUCT Extended Amount", _
                                                 "SubTotal", lVisible, False)

                ' This and the next four columns pass False for visibility, so they are always
                ' hidden. They omit the final argument that the columns above pass, leaving it to
                ' GridExColumnCreate's own default.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                  GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                  GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                 GallanexEnumorators.ReservedFieldNames.EditDate, False)
                ' Unlike the other hidden columns, Type is keyed by the literal "Product Type" and
                ' passes an explicit False for the final argument.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.Productsvc, _
                                                 GallanexEnumorators.gridExSubentityPrefix.Productsvc & " " & "Product Type", _
                                                 "Type", _
                                                 "Type", False, False)

            End If
        Catch ex As Exception
            ' Rethrows with the original stack trace.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Makes the same Cost-based choice between two column sets as AddColumnsForDefaultLayout, with
    ''' three differences. Every column uses the ProductSubentity prefix. The found-Cost branch uses
    ''' literal names such as "NAME", "Item #" and "Subtotal" instead of ReservedFieldNames for its
    ''' visible columns, and adds no Opportunity Name column. Both branches end with hidden ID,
    ''' opportunity ID, create date, edit date and type columns.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayoutTab(ByVal HostFramework As ActFramework, _
                                                 ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                                                 ByVal lVisible As Boolean)
        Try
            '#########################################################
            ' These are fields to be included here
            ' ITEM_Code,DISCOUNT_PRICE,UNIT_DISCOUNT,UNIT_COST,ITEM_TYPE,UNIT_PRICE,EXTENDED_AMT
            '#####################################################################
            ' 140723 - Modified to use alias names  
            '#####################################################################
            ' QUANTITY,EDIT_DATE,NAME,CREATE_DATE
            '#####################################################################
            ' PRODUCT,PREFIX"OPPORTUNITYPRODUCT "
            '#########################################################
            ''' These are the standard fields and other fields in the database
            ' CODE
            ' COST
            ' CREATE DATE
            ' EDIT DATE
            ' PRICE
            ' PRODUCT
            ' PRODUCTID
            '#########################################################


            Dim FieldDescriptor As CustomEntityFieldDescriptor
            Dim cesm As CustomSubEntityManager(Of OpportunityProduct)
            ' The same manager instance feeds both field lookups below.
            cesm = HostFramework.Products.OpportunityProductManager

            'Check "Cost" alias first since we will be using "unit_cost" from the background db to load the this value
            FieldDescriptor = GetFieldDescriptorByAlias("Cost", cesm)

            'Now check to make sure we got the correct information back...
            'They could have renamed the cost alias to something else in the PRODUCT produce
            If FieldDescriptor Is Nothing Then
                ' Display-name lookup used only after the alias lookup failed; a second Nothing
                ' selects the legacy column set.
                FieldDescriptor = GetFieldDescriptorByDisplayName("Cost", cesm)
            End If

            'We may need to add our 'OPPORTUNITYNAME and ID column right here
            'This column needs to be a readonly column and contain the name of the opportunity.

            If FieldDescriptor Is Nothing = False Then
                '#########################################################
                ' This block loads default layout the clients wants...
                '#########################################################
                'we can just use the "usual" order to build the layout...

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "NAME", _
                                                                  "NAME", _
                                                                  "Name", lVisible, False)
                ' The visible columns run Name, Item#, Quantity, Cost, Price, Adjusted Price,
                ' Discount and SubTotal, each keyed by the ProductSubentity prefix, a space and
                ' the literal field label.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Item #", _
                                                  "Item #", _
                                                  "Item#", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Quantity", _
                                                 "Quantity", _
                                                 "Quantity", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Cost", _
                                                "Cost", _
                                                "Cost", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Price", _
                                                 "Price", _
                                                 "Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Adjusted Price", _
                                                "Adjusted Price", _
                                                "Adjusted Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                               Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                               GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Discount", _
                                               "Discount", _
                                               "Discount", lVisible, False)

                ' The key uses "Subtotal" while the third text argument is "SubTotal"; both are
                ' literal strings, independent of ReservedFieldNames.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Subtotal", _
                                                 "Subtotal", _
                                                 "SubTotal", lVisible, False)

                ' From here the columns pass False for visibility and so are always hidden,
                ' whatever lVisible says.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                  GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                  GallanexEnumorators.ReservedFieldNames.EditDate, False)

                ' The Type column is hidden and passes an explicit False for the final argument,
                ' unlike the four hidden columns before it.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.Type, _
                                                GallanexEnumorators.ReservedFieldNames.Type, _
                                                GallanexEnumorators.ReservedFieldNames.Type, False, False)

            Else

                '#########################################################
                ' This block loads legacy default layout
                '#########################################################
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                              Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                              GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product NAME", _
                                              "PRODUCT NAME", _
                                              "Name", lVisible, False)

                ' The legacy branch repeats the older "PRODUCT ..." argument naming under the
                ' ProductSubentity prefix.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Item #", _
                                                  "PRODUCT Item #", _
                                                  "Item#", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Quantity", _
                                                 "PRODUCT Quantity", _
                                                 "Quantity", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Cost", _
                                                "PRODUCT Cost", _
                                                "Cost", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Price", _
                                                 "PRODUCT Price", _
                                                 "Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Adjusted Price", _
                                                "PRODUCT Adjusted Price", _
                                                "Adjusted Price", lVisible, False)

                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ExtendedNoneCurrency, _
                                               Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                               GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Discount", _
                                               "PRODUCT Discount", _
                                               "Discount", lVisible, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Currency, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Subtotal", _
                                                 "PRODUCT Extended Amount", _
                                                 "SubTotal", lVisible, False)

                ' These four hidden columns mirror the ones in the found-Cost branch, so both
                ' layouts carry the same hidden keys.
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, _
                                                  GallanexEnumorators.ReservedFieldNames.ID, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, _
                                                  GallanexEnumorators.ReservedFieldNames.Opportunity_id, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, _
                                                  GallanexEnumorators.ReservedFieldNames.CreateDate, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                  Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                  GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                  GallanexEnumorators.ReservedFieldNames.EditDate, _
                                                 GallanexEnumorators.ReservedFieldNames.EditDate, False)
                GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.ShortText, _
                                                 Gallanex.Common.Utilities.GallanexEnumorators.gridExSubentityPrefix.ProductSubentity, _
                                                 GallanexEnumorators.gridExSubentityPrefix.ProductSubentity & " " & "Product Type", _
                                                 "Type", _
                                                 "Type", False, False)

            End If
        Catch ex As Exception
            ' Rethrows with the original stack trace.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Fills one DataRow for a product. It writes the position, the product ID and the opportunity
    ''' ID. Then, for each mutable field descriptor whose "OPPORTUNITYPRODUCT &lt;DISPLAYNAME&gt;"
    ''' column exists and still holds DBNull, it copies the descriptor's value from the product, and
    ''' RichText values are turned into plain text first. Cells that already hold a value are left
    ''' alone, so a second call does not overwrite data. The row's table must have the three fixed
    ''' columns, as DataTableForOpportunityProducts creates them.
    ''' </summary>
    Public Shared Sub PopulateProductRowGridExMutable(ByVal HostFramework As ActFramework, _
                                                      ByRef ProductRow As DataRow, _
                                                      ByRef Opportunity As Opportunity, _
                                                      ByVal OpportunityProduct As OpportunityProduct, _
                                                      ByVal Position As Integer)

        Try
            ' BeginEdit holds the changes as a pending version until EndEdit; the cell tests below
            ' still read the row's current values.
            ProductRow.BeginEdit()

            ' "Position" finds the table's "OPPORTUNITYPRODUCT POSITION" column through
            ' case-insensitive lookup. A missing column throws ArgumentException, which is
            ' rethrown.
            ProductRow.Item("OPPORTUNITYPRODUCT Position") = Position
            ProductRow.Item("OPPORTUNITYPRODUCT ID") = OpportunityProduct.ID
            ProductRow.Item("OPPORTUNITYPRODUCT OPPORTUNITYID") = Opportunity.ID

            ' Enumerates the manager's mutable descriptors, not the product-level list used by
            ' AddColumnsFromDescriptorsMutable, and keys columns by display name rather than by
            ' alias.
            For Each column As Global.Act.Framework.MutableEntities.MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                Dim meProductFieldDescriptor As MutableEntityFieldDescriptor = column

                ' The column name is built from the uppercased display name. This existence test
                ' skips fields the table has no column for instead of throwing.
                If Not ProductRow.Table.Columns("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName.ToUpper) Is Nothing Then
                    ' The empty first branch means a cell that already holds data is skipped; only
                    ' DBNull cells are filled.
                    If Not ProductRow("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName.ToUpper) Is DBNull.Value Then
                    Else
                        ' When the descriptor returns Nothing the cell stays DBNull.
                        Dim columnvalue As Object = meProductFieldDescriptor.GetValue(OpportunityProduct)

                        If Not columnvalue Is Nothing Then

                            Select Case meProductFieldDescriptor.ACTFieldType

                                ' RichText values come back as RTF markup and are converted to
                                ' plain text through RTF.ConvertRTFtoTXT, using a temporary
                                ' RichTextBox that Using disposes afterwards.
                                Case Act.Framework.Database.FieldDataType.RichText
                                    Dim sRichText As String
                                    sRichText = CStr(meProductFieldDescriptor.GetValue(OpportunityProduct))
                                    Using rtb As New RichTextBox
                                        sRichText = RTF.ConvertRTFtoTXT(sRichText, rtb)
                                    End Using
                                    ProductRow("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName.ToUpper) = sRichText
                                Case Else
                                    ' Other field types are stored as returned. A value the
                                    ' column's type cannot take raises an exception, which the
                                    ' Catch rethrows.
                                    ProductRow("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName.ToUpper) = meProductFieldDescriptor.GetValue(OpportunityProduct)
                            End Select
                        End If
                    End If
                End If
            Next
            ' Commits all the cell changes of this call at once.
            ProductRow.EndEdit()

        Catch ex As Exception
            ' Throw ex resets the stack trace to this method.
            Throw ex
        End Try


    End Sub

#End Region

#Region "Subentity Datatable"

    ''' <summary>
    ''' Builds a DataTable named "Products" with four fixed columns. It then adds one column per
    ''' mutable field descriptor, named "OPPORTUNITYPRODUCT &lt;DisplayName&gt;" and skipping names
    ''' already present. On an error it logs under "GetDataColumnsFromProductDatabase" and still
    ''' returns the table, which then holds only the columns added so far.
    ''' </summary>
    Public Shared Function DataTableForOpportunityProducts(ByVal HostFramework As ActFramework) As DataTable
        Dim SubEntityDT As New DataTable("Products")

        Try
            'Add the primary key field  The mandatory fields and the custom fields to our product datatable...


            SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT ID", System.Type.GetType("System.Guid"))
            ' The ID columns are typed Guid, matching the Guid IDs that
            ' PopulateProductRowGridExMutable writes.
            SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT OPPORTUNITYID", System.Type.GetType("System.Guid"))
            SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT POSITION", Type.GetType("System.Int32"))
            ' PRICE is created here as Decimal. A descriptor with display name "Price" then finds
            ' this column through case-insensitive lookup and is skipped, so PRICE stays Decimal
            ' whatever the descriptor's property type.
            SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT PRICE", Type.GetType("System.Decimal"))

            For Each meProductFieldDescriptor As MutableEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors

                ' The duplicate check stops the Add below from throwing for a second descriptor
                ' with the same display name.
                If SubEntityDT.Columns("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName) Is Nothing Then
                    ' Image needs its own branch because Type.GetType on "System.Drawing.Image"
                    ' returns Nothing, as that type lives outside mscorlib; GetType(...) resolves
                    ' it at compile time instead.
                    If meProductFieldDescriptor.PropertyType.FullName = "System.Drawing.Image" Then
                        SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName, GetType(System.Drawing.Image))
                    Else
                        ' Other property types are resolved by full name through Type.GetType,
                        ' which finds types in mscorlib and the calling assembly.
                        SubEntityDT.Columns.Add("OPPORTUNITYPRODUCT " & meProductFieldDescriptor.DisplayName, System.Type.GetType(meProductFieldDescriptor.PropertyType.FullName))
                    End If
                End If
            Next
            ' Normal return once every descriptor is processed; the later return serves only the
            ' error path.
            Return SubEntityDT
        Catch ex As Exception
            GALLANEX.COMMON.UTILITIES.LogError.Write(ex, "GetDataColumnsFromProductDatabase")
        End Try
        Return SubEntityDT
    End Function

#End Region

#Region "MasterProducts Dataset"

    ''' <summary>
    ''' Builds an empty DataSet holding one "Products" table with eight columns. The column names
    ''' match the aliases the query in MasterProductsDataSetPopulate produces, so the two give
    ''' tables with the same column names.
    ''' </summary>
    Public Shared Function MasterProductsDataSet(ByVal HostFramework As ActFramework) As DataSet
        Dim MasterProductsDT As New DataTable("Products")
        Dim MasterProductsDS As New DataSet()

        ' The table is added before its columns; it is the same object, so the columns added below
        ' appear in the DataSet as well.
        MasterProductsDS.Tables.Add(MasterProductsDT)

        Try

            'Add the primary key field  The mandatory fields and the custom fields to our product datatable...

            MasterProductsDT.Columns.Add("POSITION", System.Type.GetType("System.Int32"))
            ' The date columns are DateTime and ID is Guid, while ItemNumber and Name are String
            ' and Price and Cost are Decimal.
            MasterProductsDT.Columns.Add("CreateDate", System.Type.GetType("System.DateTime"))
            MasterProductsDT.Columns.Add("EditDate", System.Type.GetType("System.DateTime"))
            MasterProductsDT.Columns.Add("ID", System.Type.GetType("System.Guid"))

            MasterProductsDT.Columns.Add("ItemNumber", System.Type.GetType("System.String"))
            MasterProductsDT.Columns.Add("Name", System.Type.GetType("System.String"))
            MasterProductsDT.Columns.Add("Price", Type.GetType("System.Decimal"))
            MasterProductsDT.Columns.Add("Cost", Type.GetType("System.Decimal"))
            Return MasterProductsDS
        Catch ex As Exception
            ' A failure is logged, and the DataSet is still returned with whatever columns were
            ' added before the error.
            GALLANEX.COMMON.UTILITIES.LogError.Write(ex, "MasterProductsDataSet")
        End Try
        Return MasterProductsDS
    End Function

    ''' <summary>
    ''' Clears every table from ds and adds one "Products" table read from the PRODUCT database
    ''' table through SQL.getSQLDataTable. Returns the same ds on success. On an error it logs under
    ''' "MasterProductsDataSetPopulate" and returns Nothing; ds is then left with no tables if Clear
    ''' had already run.
    ''' </summary>
    Public Shared Function MasterProductsDataSetPopulate(ByVal HostFramework As ActFramework, ByVal ds As DataSet) As DataSet
        Try
            Dim bRes As Boolean = True

            ' Clearing first removes any earlier "Products" table, so adding the new table with
            ' the same name cannot clash.
            ds.Tables.Clear()
            ' The query renames CODE to ItemNumber, COST to Cost, PRODUCT to Name and PRODUCTID to
            ' ID, and fills Position with a constant 0. Rows are sorted by Name. The query text is
            ' a fixed string with no values from callers.
            ds.Tables.Add(GALLANEX.COMMON.DATA.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.ProductService, "SELECT  0 AS [Position], CODE as ItemNumber, COST as Cost, CREATE_DATE as CreateDate, EDIT_DATE as EditDate, PRICE as Price, PRODUCT as Name, PRODUCTID as ID FROM PRODUCT ORDER BY Name", "Products"))

            Return ds

        Catch ex As Exception
            GALLANEX.COMMON.UTILITIES.LogError.Write(ex, "MasterProductsDataSetPopulate")
        End Try
        Return Nothing
    End Function

#End Region

#Region "Helper Methods"


    ''' <summary>
    ''' Finds a product custom field from a label in three passes over the manager's descriptors,
    ''' returning the first match. Each comparison is case-insensitive and uses the descriptor's
    ''' alias when it has one, otherwise its column name. Pass one tries the label as given, pass
    ''' two tries "Product " plus the label, and pass three tries a database column name mapped from
    ''' known labels. Example: "Cost", with no descriptor matching "Cost" or "Product Cost", becomes
    ''' "UNIT_COST" and matches a descriptor whose column name is UNIT_COST.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByAlias(ByVal sAliasName As String, _
                                                     ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        Try
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' A descriptor that has an alias is judged only by that alias, never by its column
                ' name, in every pass.
                If Not ef.Alias Is Nothing Then
                    ' Both sides are uppercased, so "cost" matches an alias "COST".
                    If sAliasName.ToUpper = ef.Alias.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                Else
                    If sAliasName.ToUpper = ef.ColumnName.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                End If
            Next

            ' Second pass: prefixes the label, so "Cost" matches an alias or column name "Product
            ' Cost".
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If Not ef.Alias Is Nothing Then
                    If ("Product " & sAliasName).ToUpper = ef.Alias.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                Else
                    If ("Product" & " " & sAliasName).ToUpper = ef.ColumnName.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                End If
            Next

            'Check Alias
            Select Case sAliasName.ToUpper
                ' Maps known labels to column names: Item Number or Item # to ITEM_CODE, Adjusted
                ' Price to DISCOUNT_PRICE, Discount to UNIT_DISCOUNT, Cost to UNIT_COST, Price to
                ' UNIT_PRICE, Type to ITEM_TYPE and Subtotal to EXTENDED_AMT.
                Case "Item Number".ToUpper, "Item #".ToUpper
                    sAliasName = "ITEM_CODE"
                Case "Adjusted Price".ToUpper
                    sAliasName = "DISCOUNT_PRICE"
                Case "Discount".ToUpper
                    sAliasName = "UNIT_DISCOUNT"
                Case "Cost".ToUpper
                    sAliasName = "UNIT_COST"
                Case "Price".ToUpper
                    sAliasName = "UNIT_PRICE"
                Case "Type".ToUpper
                    sAliasName = "ITEM_TYPE"
                Case "Subtotal".ToUpper
                    sAliasName = "EXTENDED_AMT"
                ' An unlisted label keeps its value, so the third pass repeats the first for it
                ' and finds nothing new.
                Case Else
                    Dim sDummy As String = ""
            End Select
            ' Third pass: same comparison as the first, now with the mapped column name.
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If Not ef.Alias Is Nothing Then
                    If sAliasName.ToUpper = ef.Alias.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                Else
                    If sAliasName.ToUpper = ef.ColumnName.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                End If
            Next
            ' None of the three passes matched.
            Return Nothing
        Catch ex As Exception
            ' Throw ex resets the stack trace to this method.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Finds a product custom field from a label in six case-insensitive passes, returning the
    ''' first match. It tries, in order: the display name, either as given or without a leading
    ''' "PRODUCT "; the alias; "Product " plus the label as display name; the label without
    ''' "PRODUCT_SERVICE " against display name and then alias; and the label without "_SERVICE"
    ''' against display name. That last pass also maps "PRODUCT Subtotal" to "Product Extended
    ''' Amount". Example: "PRODUCT_SERVICE Subtotal" becomes "Subtotal" in pass four; if that fails,
    ''' the last pass makes "PRODUCT Subtotal" and returns the "Product Extended Amount" field.
    ''' </summary>
    Public Shared Function GetFieldDescriptorByDisplayName(ByVal sDisplayName As String, _
                                                           ByVal manager As CustomSubEntityManager(Of OpportunityProduct)) As CustomEntityFieldDescriptor
        Try
            Dim sPreferredDisplayName As String
            Dim sNative As String
            Dim sSubString As String

            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' A descriptor whose DisplayName is Nothing would throw here, and the Catch
                ' rethrows it.
                If sDisplayName.ToUpper = ef.DisplayName.ToUpper Then
                    Return ef
                Else
                    Dim Dummy As String = "sDummyString"
                    ' The prefix test runs on the uppercased label, so "Product Cost" and "PRODUCT
                    ' Cost" both qualify.
                    If sDisplayName.ToUpper.StartsWith("PRODUCT ") Then
                        ' Substring(8) drops exactly the eight characters of "PRODUCT ", e.g.
                        ' "PRODUCT Cost" becomes "Cost".
                        If sDisplayName.Substring(8).ToUpper = ef.DisplayName.ToUpper Then
                            Return ef
                        Else
                            Dim Dummy2 As String = "sDummyString"
                        End If
                    End If
                End If
            Next

            'Check Alias name....
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' In VB a string compared with Nothing treats Nothing as an empty string, so a
                ' descriptor with an empty alias is skipped like one with no alias.
                If ef.Alias <> Nothing Then
                    If sDisplayName.ToUpper = ef.Alias.ToUpper Then
                        Return ef
                    Else
                        Dim Dummy As String = "sDummyString"
                    End If
                End If
            Next

            ' For example, "Cost" becomes "Product Cost", matching a field whose display name
            ' carries the product prefix.
            sPreferredDisplayName = "Product " & sDisplayName
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sPreferredDisplayName.ToUpper = ef.DisplayName.ToUpper Then
                    Return ef
                Else
                    Dim Dummy As String = "sDummyString"
                End If
            Next

            ' Replace is case-sensitive, so only the exact uppercase "PRODUCT_SERVICE " is
            ' removed; a label without it passes through unchanged.
            sNative = sDisplayName.Replace("PRODUCT_SERVICE ", "")
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sNative.ToUpper = ef.DisplayName.ToUpper Then
                    Return ef
                Else
                    Dim Dummy As String = "sDummyString"
                End If
            Next

            'Check for data coming back with the "PRODUCT_SERVICE" stuffc
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                ' AndAlso skips the ToUpper call when the alias is missing or empty.
                If ef.Alias <> Nothing AndAlso sNative.ToUpper = ef.Alias.ToUpper Then
                    Return ef
                Else
                    Dim Dummy As String = "sDummyString"
                End If
            Next

            'Check for data coming back with the "PRODUCT_SERVICE" stuff
            sSubString = sDisplayName.Replace("_SERVICE", "")
            ' Removing "_SERVICE" turns, for example, "PRODUCT_SERVICE Cost" into "PRODUCT Cost"
            ' for the display name check.
            For Each ef As CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                If sSubString.ToUpper = ef.DisplayName.ToUpper Then
                    Return ef
                Else
                    ' Maps the newer "Subtotal" label onto the legacy "Product Extended Amount"
                    ' field when no field is named "PRODUCT Subtotal" itself.
                    If sSubString.ToUpper = "PRODUCT Subtotal".ToUpper And ef.DisplayName.ToUpper = "Product Extended Amount".ToUpper Then
                        Return ef
                    End If
                    Dim Dummy As String = "sDummyString"
                End If
            Next
            ' Reached when all six passes fail; callers such as the default-layout builders treat
            ' this as "field not present".
            Return Nothing
        Catch ex As Exception

            ' Throw ex resets the stack trace to this method.
            Throw ex
        End Try

    End Function
#End Region

End Class
