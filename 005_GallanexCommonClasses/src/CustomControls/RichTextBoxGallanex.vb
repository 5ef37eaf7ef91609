' Wraps the rich edit control inherited from usrRTFEditor as an editor for one field of an ACT!
' custom sub-entity. It exposes the content as plain text or RTF, gives access to the selection,
' inserts text at the caret and saves to RTF files. Binding works through shared state: assigning
' EntityManager, or a CurrentItemChanged event on the subscribed EntityBindingSource, runs
' RefreshUI, which resolves ACTFieldDescriptor from the ACTField alias once and applies its
' attributes. On forms of type frmSubEntityItemEditGallanex, losing focus checks the field's
' AllowEmpty rule and reports through the control's own ErrorProvider. Most editor accesses guard
' against a missing richEditControl1 and fall back to an empty or default value.
Imports System.Windows
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Namespace CustomControls
<ToolboxBitmap(GetType(Forms.RichTextBox))>
Public Class RichTextBoxGallanex
	Inherits Gallanex.Common.Classes.usrRTFEditor

#Region "Properties"
	<Browsable(False)>
	Public ReadOnly Property ACTPropertyName As String
		Get
			Return "TextRTF"
		End Get
	End Property
	''' <summary>
	''' Without an editor the control reports itself as editable, and setting the flag is ignored.
	''' </summary>
	Public Property IsReadOnly As Boolean
		Get
			If richEditControl1 IsNot Nothing Then
				Return richEditControl1.ReadOnly
			End If
			Return False
		End Get
		Set(value As Boolean)
			If richEditControl1 IsNot Nothing Then
				richEditControl1.ReadOnly = value
			End If
		End Set
	End Property
	<Browsable(True)>
	Public Property RichTextEditor As DevExpress.XtraRichEdit.RichEditControl
		Get
			Return Me.richEditControl1
		End Get
		Set(value As DevExpress.XtraRichEdit.RichEditControl)
			Me.richEditControl1 = value
		End Set
	End Property

	<Browsable(True)>
	Public Property TextASC As String
		Get
			If richEditControl1 IsNot Nothing Then
				Return richEditControl1.Text
			Else
				Return String.Empty
			End If
		End Get
		Set(value As String)
			' In VB, comparing a String to Nothing is also true for an empty string, so both
			' Nothing and "" leave the text unchanged; clearing the editor has to go through
			' TextRTF.
			If value = Nothing Then Exit Property
			If richEditControl1 IsNot Nothing Then
				richEditControl1.Text = value
			End If
		End Set
	End Property
	<Browsable(True)>
	Public Property TextRTF As String
		Get
			If richEditControl1 IsNot Nothing Then
				Return richEditControl1.RtfText
			Else
				Return String.Empty
			End If
		End Get
		Set(value As String)
			If richEditControl1 IsNot Nothing Then
				' True for both Nothing and "", and either one clears the editor.
				If value = Nothing Then
					richEditControl1.Text = String.Empty
				Else
					' Strings shorter than five characters skip format detection and load as plain
					' text, e.g. "abc".
					If value.Length >= 5 Then 'safety
						' The order of detection matters: an RTF header wins, then an HTML
						' doctype, then any closing span tag; e.g. "{\rtf1\ansi Hi}" loads as
						' RtfText, while "<p><span>Hi</span></p>" goes through
						' RTF.ConvertSpantoTXT and is assigned as plain text.
						If value.StartsWith("{\rtf") Then
							richEditControl1.RtfText = value
						Else
							If value.StartsWith("<!DOCTYPE html") Then
								' The converted result is assigned to Text, so the editor receives
								' plain text rather than markup.
								richEditControl1.Text = RTF.ConvertHTMLtoTXT(value)
							Else
								If value.ToString.Contains("</span>") Then
									richEditControl1.Text = RTF.ConvertSpantoTXT(value)
								Else
									richEditControl1.Text = value
								End If
							End If
						End If
					Else
						richEditControl1.Text = value
					End If
				End If
			End If

		End Set
	End Property
	<Browsable(False)>
	Public ReadOnly Property SelectedRtf As String
		Get
			' Returns the selected range as RTF; any failure, including a missing editor, is
			' logged and yields an empty string.
			Try
				Return richEditControl1.Document.GetRtfText(richEditControl1.Document.Selection)
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:SelectedRtf")
			End Try
			Return ""
		End Get
	End Property
	<Browsable(False)>
	Public ReadOnly Property SelectionStart As Integer
		Get
			Try
				' Returns 0 in the designer, -1 when there is no editor and otherwise the caret
				' offset; after a logged exception it also returns 0.
				If Me.DesignMode Then Return 0
				If richEditControl1 IsNot Nothing Then
					Return richEditControl1.Document.CaretPosition.ToInt
				Else
					Return -1
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:SelectionStart")
			End Try
			Return 0
		End Get
	End Property
	''' <summary>
	''' Inserts SelectedText at the caret without replacing any selection; both branches below make
	''' the same call, so SelectionStart and SelectionLength do not change where the text goes.
	''' Returns True in the designer and when there is no editor, and False only after a logged
	''' exception.
	''' </summary>
	Public Function TextPaste(SelectionStart As Integer, SelectionLength As Integer, SelectedText As String) As Boolean
		'SelectionStart & SelectionLength only relevant in readonly textcontrol otherwise it pastes at current position
		'only place text where the cursor is, don't replace text
		Try
			If Me.DesignMode Then Return True
			If richEditControl1 IsNot Nothing Then
				If SelectionStart = -1 Then
					richEditControl1.Document.InsertText(richEditControl1.Document.CaretPosition, SelectedText)
				Else
					richEditControl1.Document.InsertText(richEditControl1.Document.CaretPosition, SelectedText)
				End If
				If SelectionLength = -1 Then
				Else
				End If
				Return True
			End If
			Return True
		Catch ex As Exception
			LogError.Write(ex, "RichtextBoxGallanex:TextPaste")
		End Try
		Return False
	End Function
	Public Function FindText(textToFind As String) As Integer
		If richEditControl1 IsNot Nothing Then
			richEditControl1.ShowSearchForm()
		End If
	End Function
	''' <summary>
	''' Plain text of the current selection; a failure is logged and gives String.Empty.
	''' </summary>
	Public Function TextSelected() As String
		Try
			Try
				Return richEditControl1.Document.GetText(richEditControl1.Document.Selection)

			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:TextSelected")
			End Try
		Catch ex As Exception
			Throw ex
		End Try
		Return String.Empty
	End Function

	Public Property SelectFields As Boolean = False
	Public Property SelectFieldBracketLeft As String = "<"
	Public Property SelectFieldBracketRight As String = ">"

	''' <summary>
	''' The colour lives on the editor's simple view, not on the UserControl itself; with no editor,
	''' reads give White and writes are dropped.
	''' </summary>
	Public Overrides Property BackColor As Color
		Get
			If richEditControl1 IsNot Nothing Then
				Return richEditControl1.Views.SimpleView.BackColor

			End If
			Return Color.White
		End Get
		Set(value As Color)
			If richEditControl1 IsNot Nothing Then
				richEditControl1.Views.SimpleView.BackColor = value
			End If
		End Set
	End Property

	<DefaultValue(False)>
	<Category("Custom")>
	<Browsable(True)>
	<Obsolete("Back ground transparent not supported.")>
	Public Property BackGroundTransparent As Boolean
		Get
			' With no editor the getter reports True; otherwise it reports True only when the
			' simple view's colour is exactly Color.Transparent.
			Try
				If richEditControl1 IsNot Nothing Then
					If richEditControl1.Views.SimpleView.BackColor = Color.Transparent Then
						Return True
					Else
						Return False
					End If
				End If
				Return True
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:BackGroundTransparent:Get")
			End Try
			Return False
		End Get
		Set(value As Boolean)
			Try
				If richEditControl1 IsNot Nothing Then
					' Turning transparency off resets the view to White, replacing any colour set
					' through BackColor.
					If value = True Then
						richEditControl1.Views.SimpleView.BackColor = Color.Transparent
						Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
					Else
						richEditControl1.Views.SimpleView.BackColor = Color.White
						Me.SetStyle(ControlStyles.SupportsTransparentBackColor, False)
					End If
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:BackGroundTransparent:Set")
			End Try
		End Set
	End Property

	Public Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

		Try
			' ToolbarState(False) is applied on each designer repaint; at runtime painting does
			' nothing here.
			If Me.DesignMode Then
				ToolbarState(False)
			End If
		Catch ex As Exception
			LogError.Write(ex, "Me_Paint")
		End Try
	End Sub

	Private _FontDefault As Font = New System.Drawing.Font("Tahoma", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

	Private _EntityName As String = String.Empty
	Private _ACTField As String = String.Empty
	Private _ACTFieldType As FieldDataType = FieldDataType.Memo
	Private _ACTBindable As Boolean = True
	Private _ACTisRemovable As Boolean = True
	Private _ACTSecurity As String = String.Empty

	''' <summary>
	''' Resolved on the first lost focus that finds it missing, then kept for later checks.
	''' </summary>
	Private _CustomFieldDescriptor As FieldDescriptor
	Private _ErrorProvider As ErrorProvider

	''' <summary>
	''' Each instance gets its own ErrorProvider, with the icon at the middle right of this control,
	''' blinking continuously every 1000 ms.
	''' </summary>
	Public Sub New()
		_ErrorProvider = New ErrorProvider()
		_ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
		_ErrorProvider.BlinkRate = 1000
		_ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

	End Sub
	''' <summary>
	''' Validation runs only when the hosting form is a frmSubEntityItemEditGallanex. The error is
	''' cleared first so a corrected value removes the icon; the custom descriptor is looked up once
	''' and cached. Text that is empty after trimming sets the error when the field disallows empty
	''' values, e.g. three spaces fail while "x" passes.
	''' </summary>
	Private Sub RichTextBoxGallanex_LostFocus(sender As Object, e As EventArgs) Handles richEditControl1.LostFocus
		Try
			If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then
				'Usercontrols dont have the details window, we can show errors in the error provider.
				_ErrorProvider.SetError(Me, String.Empty)
				If _CustomFieldDescriptor Is Nothing And Me.ACTFieldDescriptor IsNot Nothing Then _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
				If _CustomFieldDescriptor IsNot Nothing Then
					If Not _CustomFieldDescriptor.AllowEmpty And richEditControl1.Text.Trim = "" Then
						_ErrorProvider.SetError(Me, "Field can not be empty.")
					End If
				End If
			End If
		Catch ex As Exception
			LogError.Write(ex, "DropDownListGallanex_LostFocus")
		End Try
	End Sub
	Private Sub SetVisibleControls()
	End Sub
	''' <summary>
	''' Prompts for a target path and writes the whole document as RTF; a cancelled dialog or a
	''' missing editor writes nothing, and errors are only logged.
	''' </summary>
	Public Sub Save()
		Try
			' Get the hard copy
			Dim SFD As New SaveFileDialog
			SFD.DefaultExt = "*.rtf"
			SFD.Filter = "RTF Files|*.rtf"

			If SFD.ShowDialog = (DialogResult.OK) And SFD.FileName.Length > 0 Then
				' DocumentFormat.Rtf
				If richEditControl1 IsNot Nothing Then
					richEditControl1.SaveDocument(SFD.FileName, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
				End If
			End If
		Catch ex As Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:Save")
		End Try
	End Sub
	''' <summary>
	''' Asks before overwriting an existing file, with Cancel as the default button, and Cancel
	''' returns False. The old file is deleted before saving, and the output is RTF whatever
	''' filetype holds. Returns True even with no editor, and False after a logged exception.
	''' </summary>
	Public Function Save(FileName As String, filetype As RichTextBoxStreamType) As Boolean
		' filetype => RichTextBoxStreamType.RichText

		Try
			If System.IO.File.Exists(FileName) Then
				If MessageBox.Show("The file already exists. Do you want to replace the file?", _
															"File Save", _
															MessageBoxButtons.OKCancel, _
															MessageBoxIcon.Question, _
															MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
					Return False
				End If
			End If
			If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
			If richEditControl1 IsNot Nothing Then
				richEditControl1.SaveDocument(FileName, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
			End If
			Return True
		Catch ex As Exception
			Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:Save:FileName")
		End Try
		Return False
	End Function
#End Region

	Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
	Private _HostFramework As ActFramework
	<Browsable(False)>
	Public Property HostFramework As ActFramework
		Get

			Return _HostFramework
		End Get
		Set
			' Clearing the framework detaches EntityChanged from the current binding source so its
			' item changes stop triggering RefreshUI; the source itself stays assigned.
			_HostFramework = Value
			Try
				If Value Is Nothing And _EntityBindingSource IsNot Nothing Then
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:HostFramework:Set")
			End Try

		End Set
	End Property

	<Browsable(True)>
	<Category("ACT!")>
	<TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
	Public Property EntityName As String
		Get
			Return _EntityName
		End Get
		Set(value As String)
			_EntityName = value
		End Set
	End Property
	<Browsable(True)>
	Public Property EntityDescriptor As CustomEntityDescriptor

	<Browsable(False)>
	Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Get
			Return _EntityManager
		End Get
		Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
			_EntityManager = value
			Try
				' Assigning a manager resolves the field at once; RefreshUI leaves an already
				' resolved descriptor untouched.
				If value IsNot Nothing Then
					RefreshUI(Nothing)
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:EntityManager:Set")
			End Try

		End Set
	End Property
	Private _EntityBindingSource As BindingSource
	<Browsable(False)>
	Public Property EntityBindingSource As BindingSource
		Get
			Return _EntityBindingSource
		End Get
		Set(value As BindingSource)
			Dim previousSource As BindingSource = _EntityBindingSource
			_EntityBindingSource = value

			Try
				If value IsNot Nothing Then
					' Removing the handler from the old source, then from the new one before
					' adding it, keeps exactly one subscription: assigning the same source twice
					' removes it twice and adds it once. Assigning Nothing only detaches from the
					' old source.
					If previousSource IsNot Nothing Then RemoveHandler previousSource.CurrentItemChanged, AddressOf EntityChanged
					RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
					AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
				Else
					If previousSource IsNot Nothing Then
						RemoveHandler previousSource.CurrentItemChanged, AddressOf EntityChanged
					End If
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:EntityBindingSource:Set")
			End Try
		End Set
	End Property

	<Browsable(False)>
	Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)

	<Browsable(False)>
	Public ReadOnly Property EntityDisplayName As String
		Get
			If Me.EntityDescriptor IsNot Nothing Then
				Return Me.EntityDescriptor.DisplayName
			Else
				Return ""
			End If
		End Get
	End Property
	Private _EntityIcon As Drawing.Icon
	<Browsable(False)>
	Public Property EntityIcon As Drawing.Icon
		Get
			Return _EntityIcon
		End Get
		Set(value As Drawing.Icon)
			_EntityIcon = value
		End Set
	End Property
	Private _EntityBitMap As Drawing.Bitmap
	<Browsable(False)>
	Public Property EntityBitMap As Drawing.Bitmap
		Get
			Return _EntityBitMap
		End Get
		Set(value As Drawing.Bitmap)
			_EntityBitMap = value
		End Set
	End Property
	<Description("Set the ACT! field to bind to")>
	<Browsable(True)>
	<Category("ACT!")>
	<TypeConverter(GetType(ACTCustomTableFieldList))>
	Public Property ACTField As String
		Get
			Return _ACTField
		End Get
		Set(value As String)
			_ACTField = value
			Try

				' In the designer, a white fill panel named Pnl and a 614 by 31 toolbar panel with
				' an image from the usrRTFEditor resources are added once, since the Find check
				' skips later assignments; at runtime every assignment runs
				' CustomizedInitializeComponent.
				If Me.DesignMode Then
					If Me.Controls.Find("Pnl", True).Length = 0 Then
						Dim pnlTemp As New Panel()

						pnlTemp.BackColor = Color.White
						pnlTemp.Name = "Pnl"
						pnlTemp.Dock = DockStyle.Fill
						Me.Controls.Add(pnlTemp)
						pnlTemp.Visible = True
						pnlTemp.BringToFront()

						pnlDesignerToolbar = New System.Windows.Forms.Panel
						Me.pnlDesignerToolbar.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			   Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
						Me.pnlDesignerToolbar.BackColor = System.Drawing.Color.White
						Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrRTFEditor))
						Me.pnlDesignerToolbar.BackgroundImage = CType(resources.GetObject("pnlDesignerToolbar.BackgroundImage"), System.Drawing.Image)
						Me.pnlDesignerToolbar.Location = New System.Drawing.Point(0, 0)
						Me.pnlDesignerToolbar.Name = "pnlDesignerToolbar"
						Me.pnlDesignerToolbar.Size = New System.Drawing.Size(614, 31)
						Me.pnlDesignerToolbar.TabIndex = 6
						Me.Controls.Add(Me.pnlDesignerToolbar)
						Me.pnlDesignerToolbar.Visible = True
						Me.pnlDesignerToolbar.BringToFront()

					End If
				Else
					CustomizedInitializeComponent()
				End If
			Catch ex As Exception
				LogError.Write(ex, "RichtextBoxGallanex:ACTField:Set")
			End Try

		End Set
	End Property
	<Category("ACT!")>
	<Browsable(True)>
	<Description("The users and/or teams which have privileges to this feild")>
	<Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
	Public Property ACTSecurity As String
		Get

			Return _ACTSecurity
		End Get
		Set
			_ACTSecurity = Value
		End Set
	End Property
	Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
	<Browsable(False)>
	Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
		Get
			Return _ACTFieldDescriptor
		End Get
		Set(value As CustomEntityFieldDescriptor)
			_ACTFieldDescriptor = value
		End Set
	End Property
	<Browsable(False)>
	Public Property ACTFieldType As FieldDataType
		Get
			Return _ACTFieldType
		End Get
		Set(value As FieldDataType)
			_ACTFieldType = value
		End Set
	End Property
	<Browsable(False)>
	<System.ComponentModel.Description("Is this control bindable to an ACT! field ")>
	Public Property ACTBindable As Boolean
		Get
			Return _ACTBindable
		End Get
		Set(value As Boolean)
			_ACTBindable = value
		End Set
	End Property
	<Category("ACT!")>
	<DefaultValue(True)>
	<Browsable(False)>
	<Description("Can the end-user remove this control from the form.")>
	<TypeConverter(GetType(DesignerTypeConverter))>
	Public Property ACTisRemovable As String
		Get
			' The Boolean field goes through VB string conversion both ways, so "True" and "False"
			' round-trip.
			Return _ACTisRemovable
		End Get
		Set(value As String)
			_ACTisRemovable = value
		End Set
	End Property
	<Browsable(False)>
	Public Property FieldDescriptor As CustomEntityFieldDescriptor
		Get
			' Reads return the ACTFieldDescriptor value; assignments here are discarded, so
			' changes must go through ACTFieldDescriptor.
			Return _ACTFieldDescriptor
		End Get
		Set(value As CustomEntityFieldDescriptor)
		End Set
	End Property

	Private Sub Me_Changed() Handles Me.TextChanged
		Try
			Dim tmp As String = ""
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Resolves the bound field only once: after ACTFieldDescriptor is set, later calls return
	''' immediately. With no manager, an empty ACTField does nothing, while a named field raises an
	''' exception that is caught and logged with the field name. The descriptor is looked up by the
	''' ACTField alias; if found, SetAttributes.ck applies it to this control, and if not, the
	''' control is disabled and hidden unless the name starts with "ACTIVITY " or "TBL_ACTIVITY ".
	''' </summary>
	Private Sub RefreshUI(sender As Object)
		Try
			If ACTFieldDescriptor IsNot Nothing Then
				Exit Sub
			End If
			If EntityManager Is Nothing Then
				If ACTField = String.Empty Then
					Exit Sub
				Else
					Throw New Exception("Entity Manager name can not be blank: RefreshUI")
				End If
			Else
				ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
				If ACTFieldDescriptor IsNot Nothing Then
					SetAttributes.ck(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
					SetVisibleControls()
				Else
					'Is OK for ACTIVTY fields 
					If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
						Me.Enabled = False
						Me.Visible = False
					End If

				End If
			End If
		Catch ex As Exception
			LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
		End Try
	End Sub
	''' <summary>
	''' Receives CurrentItemChanged from the binding source and passes the sender on to RefreshUI.
	''' </summary>
	Private Sub EntityChanged(sender As Object, e As EventArgs)
		RefreshUI(sender)
	End Sub

	Public Sub SetFont(ByVal font As Font)
	End Sub
	Public Property SelectedFont As Font
		Get
		End Get
		Set(ByVal Value As Font)
		End Set
	End Property

End Class
End Namespace
