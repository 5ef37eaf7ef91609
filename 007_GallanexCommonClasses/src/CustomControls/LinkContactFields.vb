' Provides a Windows Forms button that lets the user pick a record from the contact, company,
' group, opportunity or a custom table and copies chosen field values from it into the current row
' of a custom sub-entity. A click picks the populate routine by LinkedTable. Each routine reads
' LinkedFields as semicolon-separated source:destination pairs. For each pair it reads the source
' value from the picked record and writes it, through a destination descriptor from EntityManager,
' into EntityBindingSource.Current. HostFramework, HostApplication, EntityManager and
' EntityBindingSource are set from outside and must be assigned before a click. A failed pair is
' reported to the user and the loop goes on, while other errors are written to the log.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Utilities
Imports Act.Framework.Opportunities
Imports Act.Framework.histories

Namespace CustomControls

    ''' <summary>
    ''' Button subclass that shows the standard Button toolbox bitmap in the designer and adds the
    ''' link, host and entity properties the populate routines read.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> Public Class LinkContactFields
        Inherits System.Windows.Forms.Button

        ''' <summary>
        ''' Sets defaults: LinkedTable starts as "Contact", so an unconfigured button opens the
        ''' contact picker, and the button is 140 by 30 pixels.
        ''' </summary>
        Sub New()
            LinkedTable = "Contact"
            Me.Text = "Lookup Contacts"
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Width = 140
            Me.Height = 30
            ' TabStop False keeps the button out of the keyboard tab order; TabIndex 999 only
            ' matters if TabStop is turned back on.
            Me.TabStop = False
            Me.TabIndex = 999
            If Me.DesignMode Then
                Me.SetStyle(ControlStyles.UserPaint, True)
            End If
        End Sub

        Private Sub SetVisibleControls()
            Me.Enabled = True
        End Sub

        Dim _LinkedTable As String = String.Empty
        Dim _LinkedFields As String = String.Empty

        ''' <summary>
        ''' Holds pairs such as "Phone:CUST_Phone;City:CUST_City"; the left side names a field of
        ''' the linked table and the right side a field resolved through EntityManager. In the
        ''' property grid it is edited with myFormPropertyEditor.
        ''' </summary>
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> <System.ComponentModel.Description("Set the field to link to")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.Category("Custom")> Property LinkedFields As String
            Get
                Return _LinkedFields
            End Get
            Set(ByVal value As String)
                _LinkedFields = value
            End Set
        End Property
        ''' <summary>
        ''' Hidden from the property grid; always returns the same value as LinkedTable.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> ReadOnly Property ACTLookupTable As String
            Get
                Return LinkedTable
            End Get
        End Property

        ''' <summary>
        ''' btn_Click compares this case-insensitively to Company, Contact, Group and Opportunity.
        ''' Any other value, including an empty string, is treated as the name of a custom table.
        ''' </summary>
        <System.ComponentModel.Category("Custom")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.TypeConverter(GetType(ACTLinkTableList))> <System.ComponentModel.Description("Set the linked table to pull the fields from")> Property LinkedTable() As String
            Get
                Return _LinkedTable
            End Get
            Set(ByVal value As String)
                _LinkedTable = CStr(value)
            End Set
        End Property

        ''' <summary>
        ''' Constant property name, hidden from the property grid.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> ReadOnly Property ACTPropertyName As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' The default "Open Pick List" differs from the "Lookup Contacts" Text set in the
        ''' constructor, so ButtonText and the caption disagree until ButtonText is assigned.
        ''' </summary>
        Dim _buttontext As String = "Open Pick List"
        <System.ComponentModel.Description("The text on the button.")> <System.ComponentModel.Browsable(True)> <System.ComponentModel.Category("Custom")> Property ButtonText As String
            Get
                ' The fallback to Text only applies if the backing field is empty, which the
                ' setter never causes because it ignores empty values.
                If _buttontext = String.Empty Then
                    Return Me.Text
                Else
                    Return _buttontext
                End If

            End Get
            Set(ByVal value As String)
                ' Assigning an empty string is ignored, so both the caption and the stored text
                ' keep their previous value.
                If value <> String.Empty Then
                    Me.Text = value
                    _buttontext = value
                End If
            End Set
        End Property

        Private _RunDesignerWizard As Boolean = True
        Public Property RunDesignerWizard As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal value As Boolean)
                _RunDesignerWizard = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same fixed name whatever RunDesignerWizard is set to.
        ''' </summary>
        Public ReadOnly Property RunDesignerWizardName As String
            Get
                Return "EditorLinkedFields"
            End Get
        End Property


        ''' <summary>
        ''' Passed to every picker and used to resolve source field descriptors and the linked
        ''' custom-table manager, so it must be set before the button is clicked.
        ''' </summary>
        Dim _HostFramework As ActFramework
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to the pickers; for the contact picker it is the dialog owner instead of a
        ''' constructor argument.
        ''' </summary>
        Dim _HostApplication As Act.UI.ActApplication
        <System.ComponentModel.Browsable(False)> _
        Public Property HostApplication As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property
#Region "Custom Table Properties"
        Dim _EntityName As String = String.Empty
        <System.ComponentModel.Category("ACT!")> <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> <System.ComponentModel.Browsable(True)> Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        Dim _EntityDescriptor As CustomEntityDescriptor
        <System.ComponentModel.Browsable(True)> Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' Current is the row the populate routines write into, and Position is the item refreshed
        ''' afterwards.
        ''' </summary>
        Dim _EntityBindingSource As BindingSource
        <System.ComponentModel.Browsable(False)> Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        ''' <summary>
        ''' Resolves every destination field name in LinkedFields, whatever table is linked.
        ''' </summary>
        Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Only a non-null manager triggers RefreshUI, which enables the button; assigning
                ' Nothing leaves Enabled as it was.
                If Not value Is Nothing Then RefreshUI(Nothing)
            End Set
        End Property
        Dim _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> Property EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value
            End Set
        End Property
        Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Dim _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> Property EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value
            End Set
        End Property
        ''' <summary>
        ''' Reads through EntityDescriptor, so EntityDescriptor must be assigned first or the getter
        ''' fails.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        Dim _EntityIcon As System.Drawing.Icon
        <System.ComponentModel.Browsable(False)> Property EntityIcon As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Dim _EntityBitMap As System.Drawing.Bitmap
        <System.ComponentModel.Browsable(False)> Property EntityBitMap As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Runs on every click and hands the work to one populate routine chosen by LinkedTable.
        ''' </summary>
        Public Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
            Try
                Dim EA As New CustomEventArgs
                If Not EA.Cancel Then
                    ' Upper-casing both sides makes the match case-insensitive: "opportunity"
                    ' selects PopulateFieldsFromOpportunity, while "Contacts" matches no case and
                    ' goes to the custom-table routine.
                    Select Case LinkedTable.ToUpper
                        Case "Company".ToUpper : PopulateFieldsFromCompany()
                        Case "Contact".ToUpper : PopulateFieldsFromContact()
                        Case "Group".ToUpper : PopulateFieldsFromGroup()
                        Case "Opportunity".ToUpper : PopulateFieldsFromOpportunity()
                        Case Else : PopulateFieldsFromCustomTable()
                    End Select
                End If
            Catch ex As Exception
                ' The populate routines catch their own errors, so this mostly logs a LinkedTable
                ' of Nothing, where ToUpper fails.
                LogError.Write(ex, "btn_Click")
            End Try
        End Sub

        ''' <summary>
        ''' Shows the contact picker, then copies each mapped field from the first selected contact
        ''' into the bound row.
        ''' </summary>
        Private Sub PopulateFieldsFromContact()
            Try
                ' Unlike the other routines, this passes Nothing for the application and the
                ' control's Name as the last argument; HostApplication is used as the dialog owner
                ' instead.
                Dim fp As New Views.frmEntityPicker(Nothing, HostFramework, ACTData.ACTTableName.Contacts, LinkedTable, Nothing, False, Name)
                If fp.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                    ' Only the first selected contact is used; any further selections are ignored.
                    Dim Contact As Contact = fp.SelectedContactList(0)
                    If LinkedFields <> String.Empty Then
                        ' Worked example: "Phone:CUST_Phone;Notes;City:CUST_City" splits into
                        ' three entries; the loop runs for indexes 0 to 2 and copies two pairs.
                        For I As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            ' Entries without a colon are skipped, such as "Notes" above or the
                            ' empty entry a trailing semicolon produces.
                            If Split(LinkedFields, ";")(I).ToString.Contains(":") Then
                                ' Part 1 is the destination and part 0 the source; an entry like
                                ' "a:b:c" copies a into b and ignores c.
                                Dim strDestFld As String = Split(Split(LinkedFields, ";")(I), ":")(1)
                                Dim strsourcefld As String = Split(Split(LinkedFields, ";")(I), ":")(0)
                                Try
                                    Dim gtf As Object = GetContactFieldDescriptorByANY(strsourcefld, HostFramework).GetValue(Contact)
                                    ' The cast requires a mutable descriptor. A descriptor of
                                    ' another type raises InvalidCastException, which the inner
                                    ' catch below reports for this pair only.
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString(strDestFld, Me.EntityManager), MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, gtf)
                                Catch ex As Exception
                                    ' Tells the user which pair failed and why, then the loop goes
                                    ' on with the next pair.
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & ControlChars.Cr & ControlChars.Cr & "Source Field = " & strsourcefld & ControlChars.Cr & "Destination Field = " & strDestFld, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                End Try


                            End If
                        Next
                    End If
                End If
                ' Also runs when the picker is cancelled; an exception raised earlier skips it and
                ' goes to the outer handler.
                fp.Dispose()
                ' ResetItem makes controls bound to the current row reread it, so copied values
                ' appear; it also runs after a cancel.
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
            Catch ex As Exception
                ' Catches errors outside the pair loop, such as an OK result with no selected
                ' contact or an unset EntityBindingSource, and logs them under this routine's
                ' name.
                LogError.Write(ex, "PopulateFieldsFromContact")
            End Try
        End Sub
        ''' <summary>
        ''' Same flow as the contact routine, but HostApplication goes to the picker constructor
        ''' with "Company" as the last argument, and ShowDialog is called without an owner.
        ''' </summary>
        Private Sub PopulateFieldsFromCompany()
            Try
                Dim fp As New Views.frmEntityPicker(Me.HostApplication, HostFramework, ACTData.ACTTableName.Companies, LinkedTable, Nothing, False, "Company")
                If fp.ShowDialog = DialogResult.OK Then
                    Dim C As Company = fp.SelectedCompanyList(0)
                    If LinkedFields <> String.Empty Then
                        For I As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(I).ToString.Contains(":") Then
                                Dim strDestFld As String = Split(Split(LinkedFields, ";")(I), ":")(1)
                                Dim strsourcefld As String = Split(Split(LinkedFields, ";")(I), ":")(0)
                                Try
                                    ' Source fields are resolved among company fields through
                                    ' HostFramework.
                                    Dim gtf As Object = GetCompanyFieldDescriptorByANY(strsourcefld, HostFramework).GetValue(C)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString(strDestFld, Me.EntityManager), MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, gtf)
                                Catch ex As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & ControlChars.Cr & ControlChars.Cr & "Source Field = " & strsourcefld & ControlChars.Cr & "Destination Field = " & strDestFld, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End If
                        Next
                    End If
                End If
                fp.Dispose()
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromCompany")
            End Try
        End Sub

        ''' <summary>
        ''' Same flow for groups; the first selected group is the source record.
        ''' </summary>
        Private Sub PopulateFieldsFromGroup()
            Try
                Dim fp As New Views.frmEntityPicker(Me.HostApplication, HostFramework, ACTData.ACTTableName.Groups, LinkedTable, Nothing, False, "Group")
                If fp.ShowDialog = DialogResult.OK Then
                    Dim G As Act.Framework.Groups.Group = fp.SelectedGroupList(0)
                    If LinkedFields <> String.Empty Then
                        For I As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(I).ToString.Contains(":") Then
                                Dim strDestFld As String = Split(Split(LinkedFields, ";")(I), ":")(1)
                                Dim strsourcefld As String = Split(Split(LinkedFields, ";")(I), ":")(0)
                                Try
                                    ' Source fields are resolved among group fields through
                                    ' HostFramework.
                                    Dim gtf As Object = GetGroupFieldDescriptorByANY(strsourcefld, HostFramework).GetValue(G)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString(strDestFld, Me.EntityManager), MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, gtf)
                                Catch ex As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & ControlChars.Cr & ControlChars.Cr & "Source Field = " & strsourcefld & ControlChars.Cr & "Destination Field = " & strDestFld, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End If
                        Next
                    End If
                End If
                fp.Dispose()
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
            Catch ex As Exception
                ' The log label is "PopulateFieldsFromGroups", with a plural that differs from the
                ' method name; search logs for that text.
                LogError.Write(ex, "PopulateFieldsFromGroups")
            End Try
        End Sub

        ''' <summary>
        ''' Same flow for opportunities; the first selected opportunity is the source record.
        ''' </summary>
        Private Sub PopulateFieldsFromOpportunity()
            Try
                Dim fp As New Views.frmEntityPicker(Me.HostApplication, HostFramework, ACTData.ACTTableName.Opportunities, LinkedTable, Nothing, False, "Opportunity")
                If fp.ShowDialog = DialogResult.OK Then
                    Dim O As Opportunity = fp.SelectedOpportunityList(0)
                    If LinkedFields <> String.Empty Then
                        For I As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(I).ToString.Contains(":") Then
                                Dim strDestFld As String = Split(Split(LinkedFields, ";")(I), ":")(1)
                                Dim strsourcefld As String = Split(Split(LinkedFields, ";")(I), ":")(0)
                                Try
                                    ' This lookup takes the framework first and the field name
                                    ' second, the reverse of the contact, company and group
                                    ' lookups.
                                    Dim gtf As Object = GetOpportunityFieldDescriptorByANYMutable(HostFramework, strsourcefld).GetValue(O)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString(strDestFld, Me.EntityManager), MutableEntities.MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, gtf)
                                Catch ex As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & ControlChars.Cr & ControlChars.Cr & "Source Field = " & strsourcefld & ControlChars.Cr & "Destination Field = " & strDestFld, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End If
                        Next
                    End If
                End If
                fp.Dispose()
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromOpportunity")
            End Try
        End Sub

        ''' <summary>
        ''' Handles every LinkedTable value that is not one of the four built-in tables, treating it
        ''' as a custom table name.
        ''' </summary>
        Private Sub PopulateFieldsFromCustomTable()
            Try
                ' EntityName, not LinkedTable, is the last picker argument here, so both
                ' properties must be set for a custom-table link.
                Dim fp As New Views.frmEntityPicker(Me.HostApplication, HostFramework, ACTData.ACTTableName.Custom, LinkedTable, Nothing, False, Me.EntityName)
                If fp.ShowDialog = DialogResult.OK Then
                    Dim CT As CustomEntity = fp.SelectedEntityList(0)

                    ' A separate manager for the linked table resolves source fields, while
                    ' EntityManager still resolves destinations; the two can refer to different
                    ' tables.
                    Dim LinkedCustMgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, LinkedTable)

                    If LinkedFields <> String.Empty Then
                        For I As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(I).ToString.Contains(":") Then
                                Dim strDestFld As String = Split(Split(LinkedFields, ";")(I), ":")(1)
                                Dim strsourcefld As String = Split(Split(LinkedFields, ";")(I), ":")(0)
                                Try
                                    ' Both source and destination descriptors are cast to the
                                    ' mutable type, so a failed cast on either side is reported
                                    ' for that pair.
                                    Dim gtf As Object = CType(CustomSubEntity.GetFieldDescriptorByANYString(strsourcefld, LinkedCustMgr), MutableEntities.MutableEntityFieldDescriptor).GetValue(CT)
                                    CType(CustomSubEntity.GetFieldDescriptorByANYString(strDestFld, EntityManager), MutableEntities.MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, gtf)
                                Catch ex As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & ControlChars.Cr & ControlChars.Cr & "Source Field = " & strsourcefld & ControlChars.Cr & "Destination Field = " & strDestFld, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End If
                        Next
                    End If
                End If
                fp.Dispose()
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromCustomTable")
            End Try
        End Sub

        ''' <summary>
        ''' Changes only the background colour and repaints; the button's own Enabled property is
        ''' left untouched.
        ''' </summary>
        Dim _isEnabled As Boolean = True
        <System.ComponentModel.Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If value = False Then
                    ' Uses the parent's background, so the control must already be on a parent
                    ' before this is set to False.
                    Me.BackColor = Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the flag and repaints; the button's Visible property is not changed.
        ''' </summary>
        Dim _isVisible As Boolean = True
        <System.ComponentModel.Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the text and repaints; nothing else in this class reads it.
        ''' </summary>
        Dim _tooltip As String = String.Empty
        <System.ComponentModel.Category("Custom")> <System.ComponentModel.Browsable(True)> Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = CStr(value)
                Invalidate()
            End Set
        End Property

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Enables the button once an entity manager exists; a missing manager is thrown and caught
        ''' here so it only reaches the log, tagged with LinkedTable. The sender argument is not
        ''' used.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Me.EntityManager Is Nothing Then
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                Me.Enabled = True
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & LinkedTable)
            End Try
        End Sub

        ''' <summary>
        ''' Has the signature of an event handler and forwards its sender to RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

    End Class
End Namespace
