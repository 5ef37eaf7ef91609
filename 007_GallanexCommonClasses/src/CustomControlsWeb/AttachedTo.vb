' A web TextBox that shows the contacts, groups, companies or opportunities linked to the current
' custom sub-entity row of a Windows Forms BindingSource, with a "..." child button for changing
' those links. A button click raises the shared ButtonClick event, picks an Attach routine by
' ACTTable, writes the picker's list back to the current item and calls EntityChanged, which
' rebuilds Text through RefreshUI. RefreshUI also runs on each CurrentItemChanged of the bound
' source and whenever a non-null EntityManager is assigned. HostFramework and EntityBindingSource
' should therefore be set before EntityManager; otherwise RefreshUI's inner empty Catch swallows
' the failure and Text keeps its old value. Several designer properties only store a value or
' ignore it.
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Shared
Imports ACTUtilities = Gallanex.Common.Utilities
Imports ActUTILITY = Gallanex.Common.Classes.UtilityExtensions
Imports Act.UI.Controls.EntityPicker
Imports System.Windows.Forms
Namespace CustomControlsWeb
	<System.ComponentModel.Description("ACT! Table ")> _
	<System.ComponentModel.Localizable(True)> _
	<System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
	<System.ComponentModel.Browsable(True)> _
	<System.ComponentModel.Category("ACT!")> _
	Public Class AttachedTo
		Inherits System.Web.UI.WebControls.TextBox

		''' <summary>
		''' Caption texts handed to the CustomSubEntity picker helpers as their last argument, one
		''' per kind of linked record.
		''' </summary>
		Private _ACTEntityContactText As String = "Contacts"
		Private _ACTEntityGroupText As String = "Groups"
		Private _ACTEntityCompanyText As String = "Companies"
		Private _ACTEntityOpportunityText As String = "Opportunities"
		Private _ACTVerifyContactWhenAdding As Boolean = True


		''' <summary>
		''' Matched as "Company", "Contact", "Group" or "Opportunity" by btn_Click, where any other
		''' value does nothing. RefreshUI shows contacts for every value except the other three.
		''' </summary>
		Private _ACTTable As String = "Contact"


		''' <summary>
		''' Passed unchanged, together with ACTTableOrder, to the CustomSubEntity Get...ListText
		''' helpers that build the displayed Text.
		''' </summary>
		Private _ACTTableDisplay As String = "Contacts and Users ( ACT! default)"


		Private _ACTTableOrder As String = "LastName"

		<System.ComponentModel.Browsable(False)> _
		Public Property HostFramework As Act.Framework.ActFramework

		<System.ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverter))> _
		Public Property ACTTable As String
			Get
				Return _ACTTable
			End Get
			Set(value As String)
				_ACTTable = value


			End Set
		End Property

		<System.ComponentModel.DefaultValue("Contacts and Users ( ACT! default)")> _
		<System.ComponentModel.TypeConverterAttribute(GetType(ACTTableDisplayConverter))> _
		<System.ComponentModel.Description("The display contents of the list")> _
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Browsable(True)> _
		Public Property ACTTableDisplay As String
			Get
				Return _ACTTableDisplay
			End Get
			Set(value As String)
				_ACTTableDisplay = value

			End Set
		End Property

		<System.ComponentModel.DefaultValue("LastName")> _
		<System.ComponentModel.TypeConverterAttribute(GetType(ACTContactTableFieldList))> _
		<System.ComponentModel.Browsable(True)> _
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Description("The display order of the list")> _
		Public Property ACTTableOrder As String
			Get
				Return _ACTTableOrder
			End Get
			Set(value As String)
				_ACTTableOrder = value

			End Set
		End Property

		<System.ComponentModel.Browsable(False)> _
		Public ReadOnly Property ACTPropertyName As String
			Get
				' Names the member that carries the control's value; RefreshUI writes its list
				' summary into Text.
				Return "Text"
			End Get
		End Property

		''' <summary>
		''' Created with the instance and added to Controls in the constructor, so every AttachedTo
		''' renders its own "..." button.
		''' </summary>
		Friend WithEvents btn As New System.Web.UI.WebControls.Button

		Public Delegate Sub CustomEventArgs()

		''' <summary>
		''' Shared, so one handler receives clicks from every instance, and the parameterless
		''' delegate gives no hint which control fired.
		''' </summary>
		Public Shared Event ButtonClick As CustomEventArgs

		Public Sub New()
			MyBase.New()
			btn.Text = "..."
			Controls.Add(btn)
			btn.Visible = True
			' The Click handler is attached only when DesignMode reads False at construction time.
			If MyBase.DesignMode Then
			Else
				AddHandler btn.Click, AddressOf btn_Click
			End If
			Try

			Catch ex As Exception

			End Try

			' Default size and tab order; both can be overwritten after construction.
			Me.Width = System.Web.UI.WebControls.Unit.Pixel(300)
			Me.TabIndex = CShort(999)
		End Sub

		''' <summary>
		''' The base web TextBox supplies an empty control collection that refuses children.
		''' Returning an ordinary collection lets the constructor's Controls.Add(btn) succeed.
		''' </summary>
		Protected Overrides Function CreateControlCollection() As System.Web.UI.ControlCollection
			Return New System.Web.UI.ControlCollection(Me)
		End Function

		Private Sub SetVisibleControls()
			Enabled = True
		End Sub


		''' <summary>
		''' Runs the picker for the kind named by ACTTable. Companies, groups and opportunities
		''' receive HostFramework as an argument, while AttachContacts reads the property itself.
		''' Any exception is logged under "txtAttachedTo_ButtonClick" instead of reaching the page.
		''' </summary>
		Public Sub btn_Click(sender As Object, e As EventArgs)

			Try


				Dim args As Gallanex.Common.Classes.CustomEventArgs
				args = New Gallanex.Common.Classes.CustomEventArgs
				RaiseEvent ButtonClick()
				If Not args.Cancel Then


					' String match on ACTTable, for example "Group" goes to AttachGroups; a value
					' outside the four cases leaves the record unchanged.
					Select Case ACTTable
						Case "Company"
							AttachCompanies(HostFramework)

						Case "Contact"
							AttachContacts()


						Case "Group"
							AttachGroups(HostFramework)

						Case "Opportunity"
							AttachOpportunity(HostFramework)

					End Select
				End If


			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "txtAttachedTo_ButtonClick")
			End Try
		End Sub
		Private Sub AttachContacts()
			Try

				' A picker result of Nothing leaves the record's contacts untouched. A current
				' item that is not a CustomSubEntityGallanex makes DirectCast throw, and that is
				' logged here.
				Dim clist As Act.Framework.Contacts.ContactList = CustomSubEntity.GetContactsfromPicker(CommonPlugin.ACTAPP, HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityContactText, False)
				If clist IsNot Nothing Then
					' Current is typed Object, so SetContacts is a late-bound call resolved at run
					' time; an item without that member throws here and is logged below.
					' EntityChanged is then called directly so Text is rebuilt from the new links
					' at once.
					EntityBindingSource.Current.SetContacts(clist)
					EntityChanged(EntityBindingSource, Nothing)

				End If
			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "txtContact_ButtonClick")
			End Try

		End Sub


		''' <summary>
		''' Same pattern as AttachContacts for opportunities: a Nothing result from the picker
		''' changes nothing, otherwise the list is stored on the current item and the text
		''' refreshed.
		''' </summary>
		Private Sub AttachOpportunity(ByVal HostFramework As Act.Framework.ActFramework)
			Try

				Dim CompList As Act.Framework.Opportunities.OpportunityList = CustomSubEntity.GetOpportunitiesFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityOpportunityText)
				If CompList IsNot Nothing Then
					EntityBindingSource.Current.SetOpportunities(CompList)
					EntityChanged(EntityBindingSource, Nothing)
				End If

			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "txtGroup_ButtonClick:AttachOpportunity")
			End Try
		End Sub
		''' <summary>
		''' Groups version of the picker, store and refresh sequence; failures are logged as
		''' "txtGroup_ButtonClick".
		''' </summary>
		Private Sub AttachGroups(ByVal HostFramework As Act.Framework.ActFramework)
			Try

				Dim gList As Act.Framework.Groups.GroupList = CustomSubEntity.GetGroupsFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityGroupText)
				If gList IsNot Nothing Then
					EntityBindingSource.Current.SetGroups(gList)
					EntityChanged(EntityBindingSource, Nothing)
				End If

			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "txtGroup_ButtonClick")
			End Try
		End Sub

		''' <summary>
		''' Companies version of the picker, store and refresh sequence; failures are logged as
		''' "txtCompany_ButtonClick".
		''' </summary>
		Private Sub AttachCompanies(ByVal HostFramework As Act.Framework.ActFramework)
			Try

				Dim CompList As Act.Framework.Companies.CompanyList = CustomSubEntity.GetCompaniesFromPicker(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _ACTEntityCompanyText)
				If CompList IsNot Nothing Then
					EntityBindingSource.Current.SetCompanies(CompList)
					EntityChanged(EntityBindingSource, Nothing)
				End If

			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "txtCompany_ButtonClick")
			End Try
		End Sub


		Private _EntityName As String = String.Empty
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Browsable(True)> _
		<System.ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
		Public Property EntityName As String
			Get
				Return _EntityName
			End Get
			Set(value As String)
				_EntityName = value
			End Set
		End Property


		Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
		<System.ComponentModel.Browsable(True)> _
		Public Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
			Get
				Return _EntityDescriptor
			End Get
			Set(value As CustomEntityDescriptor)
				_EntityDescriptor = value
			End Set
		End Property
		''' <summary>
		''' Manager for the custom sub-entity type; it has to be non-null for RefreshUI to get past
		''' its first check.
		''' </summary>
		Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
		<System.ComponentModel.Browsable(False)> _
		Public Property EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
			Get
				Return _EntityManager
			End Get
			Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
				' Assigning Nothing only clears the field. A non-null value refreshes the text and
				' enables the control right away.
				_EntityManager = value
				If value IsNot Nothing Then
					RefreshUI(Nothing)
					SetVisibleControls()
				End If
			End Set
		End Property

		Private _EntityBindingSource As System.Windows.Forms.BindingSource
		<System.ComponentModel.Browsable(False)> _
		Public Property EntityBindingSource As System.Windows.Forms.BindingSource
			Get
				Return _EntityBindingSource
			End Get
			Set(value As System.Windows.Forms.BindingSource)
				' Detaches EntityChanged from the previous source so a replaced source no longer
				' drives this control.
				If _EntityBindingSource IsNot Nothing Then
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				End If
				_EntityBindingSource = value
				If value IsNot Nothing Then
					' Removing before adding keeps a single subscription when the same source is
					' assigned twice, since RemoveHandler on a handler that is not attached does
					' nothing.
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
					AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				Else
					If _EntityBindingSource IsNot Nothing Then
						RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
					End If
				End If

			End Set
		End Property
		Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
		<System.ComponentModel.Browsable(False)> _
		Public Property EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
			Get
				Return _EntityList
			End Get
			Set(value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
				_EntityList = value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> _
		Public ReadOnly Property EntityDisplayName As String
			Get
				' Throws a NullReferenceException when EntityDescriptor has not been set.
				Return EntityDescriptor.DisplayName
			End Get
		End Property


		Private _EntityIcon As System.Drawing.Icon
		<System.ComponentModel.Browsable(False)> _
		Public Property EntityIcon As System.Drawing.Icon
			Get
				Return _EntityIcon
			End Get
			Set(value As System.Drawing.Icon)
				_EntityIcon = value
			End Set
		End Property
		Private _EntityBitMap As System.Drawing.Bitmap

		<System.ComponentModel.Browsable(False)> _
		Public Property EntityBitMap As System.Drawing.Bitmap
			Get
				Return _EntityBitMap
			End Get
			Set(value As System.Drawing.Bitmap)
				_EntityBitMap = value
			End Set
		End Property


		Private _ACTField As String = String.Empty
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
		<System.ComponentModel.Description("Leave BLANK for this control")> _
		<System.ComponentModel.Browsable(False)> _
		Public Property ACTField As String
			Get
				' Always empty and the setter ignores input, so the RefreshUI error log always
				' reads "ACTFIELD:" with nothing after it.
				Return String.Empty
			End Get
			Set(value As String)

				'intentionally does nothing
			End Set
		End Property


		Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
		Private _ACTBindable As Boolean = True


		Private _ACTisRemovable As Boolean = True
		Private _ACTSecurity As String = String.Empty

		<System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
		<System.ComponentModel.Browsable(True)> _
		Public Property ACTSecurity As String
			Get
				Return _ACTSecurity
			End Get
			Set(value As String)
				_ACTSecurity = value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> _
		Public Property ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
			Get
				Return _ACTFieldDescriptor
			End Get
			Set(value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
				_ACTFieldDescriptor = value
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> _
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
		Public Property ACTBindable As Boolean
			Get
				Return _ACTBindable
			End Get
			Set(value As Boolean)
				_ACTBindable = value
			End Set
		End Property

		<System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Browsable(False)> _
		<System.ComponentModel.DefaultValue(True)> _
		<System.ComponentModel.TypeConverterAttribute(GetType(DesignerTypeConverter))> _
		Public Property ACTisRemovable As String
			Get
				' Boolean exposed as a string: CStr gives "True" or "False". In the setter CBool
				' accepts those words and numeric strings ("0" becomes False, "5" becomes True);
				' any other text throws InvalidCastException.
				Return CStr(_ACTisRemovable)
			End Get
			Set(value As String)
				_ACTisRemovable = CBool(value)
			End Set
		End Property

		<System.ComponentModel.Browsable(False)> _
		Public Property FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
			Get
				' Shares the field behind ACTFieldDescriptor but ignores writes, so only
				' ACTFieldDescriptor can change the value.
				Return _ACTFieldDescriptor
			End Get
			Set(value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
				'intentionally does nothing

			End Set
		End Property

		Public Property ButtonStyle As String
			Get
				' Always Nothing; the setter discards its input.
				Return Nothing
			End Get
			Set(value As String)
				'intentionally does nothing
			End Set
		End Property

		''' <summary>
		''' Overlay images used by MyPaint; nothing in this class assigns them.
		''' </summary>
		Private imgNotEnabled As System.Drawing.Bitmap = Nothing
		Private imgNotVisible As System.Drawing.Bitmap = Nothing

		Private _isEnabled As Boolean = True
		<System.ComponentModel.Browsable(False)> _
		Public Property isEnabled As Boolean
			Get
				Return _isEnabled
			End Get
			Set(value As Boolean)
				_isEnabled = value
				' Only True changes the look, setting a white background; False leaves BackColor
				' as it was.
				If value Then
					BackColor = Drawing.Color.White
				End If
			End Set
		End Property

		Private _isVisible As Boolean = True
		<System.ComponentModel.Browsable(False)> _
		Public Property isVisible As Boolean
			Get
				Return _isVisible
			End Get
			Set(value As Boolean)
				_isVisible = value
			End Set
		End Property
		Private _tooltip As String = String.Empty

		<System.ComponentModel.Category("ACT!")> _
		<System.ComponentModel.Browsable(True)> _
		Public Property Tooltip As String
			Get
				Return _tooltip
			End Get
			Set(value As String)
				_tooltip = value
			End Set
		End Property

		''' <summary>
		''' Draws an overlay in the bottom-right corner of the clip rectangle. With a 300x20 clip
		''' and a 16x16 image it is placed at x = 300 - 16 = 284, y = 20 - 16 = 4.
		''' </summary>
		Protected Sub MyPaint(sender As Object, e As PaintEventArgs)
			If Not Enabled Then
				e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
			End If

			If Not Enabled Then
				e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
			End If
		End Sub


		Private Sub Me_Changed() Handles Me.TextChanged
			Try


			Catch ex As Exception
				Throw ex


			End Try

		End Sub
		''' <summary>
		''' Rebuilds Text from the links of the current item. The outer Try logs a missing
		''' EntityManager; the inner Try swallows every other failure, such as no current item or an
		''' item of another type, leaving Text unchanged.
		''' </summary>
		Private Sub RefreshUI(sender As Object)
			Try
				If EntityManager Is Nothing Then
					Throw New System.Exception("Entity Manager name can not be blank: RefreshUI")
				End If

				Enabled = True
				' Read-only because links change only through the "..." button and the picker,
				' never by typing.
				[ReadOnly] = True

				Try


					Select Case ACTTable
						Case "Group"

							Text = CustomSubEntity.GetGroupListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(Nothing), True, ACTTableDisplay, ACTTableOrder)
						Case "Company"

							Text = CustomSubEntity.GetCompanyListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(Nothing), True, ACTTableDisplay, ACTTableOrder)
						Case "Opportunity"

							' Unlike the other branches this calls GetOpportunities late-bound on
							' Current, without DirectCast to CustomSubEntityGallanex.
							Text = CustomSubEntity.GetOpportunityListText(HostFramework, EntityBindingSource.Current.GetOpportunities(Nothing), True, ACTTableDisplay, ACTTableOrder)



						' Covers "Contact" and any unrecognised ACTTable value, so contacts are
						' the fallback display.
						Case Else


							Text = CustomSubEntity.GetContactListText(HostFramework, DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(Nothing), True, ACTTableDisplay, ACTTableOrder)
					End Select

				Catch

				End Try


			Catch ex As Exception
				Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
			End Try
		End Sub

		''' <summary>
		''' Matches the EventHandler signature so it can serve as the CurrentItemChanged handler.
		''' The Attach routines also call it directly with a Nothing argument.
		''' </summary>
		Private Sub EntityChanged(sender As Object, e As System.EventArgs)
			RefreshUI(sender)
		End Sub
	End Class
End Namespace
