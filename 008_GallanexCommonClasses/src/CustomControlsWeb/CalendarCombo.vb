' Wraps the Janus web calendar combo so an ACT! form can bind it to a date field. Render has the
' base control write its HTML into a string, then adds an ACTField attribute holding the ACTField
' property to the value input before writing the result out. DateValue, whose name ACTPropertyName
' reports, forwards to the base Value. Size and Location read and write the inline Width, Height,
' Left and Top style entries as "x, y" strings. The remaining properties hold framework, entity,
' field and flag values that other code sets and reads; apart from EntityName at design time, none
' of them act on the control.
Imports Act.Framework


Namespace CustomControlsWeb

    <System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))>
    Public Class CalendarCombo
        Inherits Janus.Web.GridEX.EditControls.CalendarCombo.CalendarCombo


        ' this extension is adding the ACT! field name to the rendered input html tag 
        ' makes for easier handling when postidng back from the server to form when using the command name
        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)

            Dim html As String = ""

            ' The base control renders into an in-memory writer rather than the response, so its
            ' markup can be edited before anything is sent.
            Using stringWriter As New System.IO.StringWriter()
                Using htmlWriter As New System.Web.UI.HtmlTextWriter(stringWriter)
                    MyBase.Render(htmlWriter)
                End Using
                ' The text is read only after the HtmlTextWriter has been disposed, so everything
                ' written through it has reached the StringWriter by this point.
                html = stringWriter.ToString()
            End Using

            ' Worked example: with ID "dtStart" and ACTField "Start Date", the markup input
            ' name="dtStart_value" becomes input name="dtStart_value" ACTField="Start Date". The
            ' quote that first closed the name now closes the new attribute. Every match is
            ' replaced, and markup with no such input passes through unchanged.
            html = html.Replace("input name=""" + Me.ID + "_value", "input name=""" + Me.ID + "_value"" ACTField=""" + ACTField)
            ' Only the edited markup reaches the page; nothing is written to writer before this
            ' line.
            writer.Write(html)

        End Sub

#Region " Custom Control Properties "

        ''' <summary>
        ''' Returns "DateValue", the name of the property below, which reads and writes the
        ''' control's date.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "DateValue"
            End Get
        End Property


        ' parameter has to be a valid date to enable vb control rubbish saving object properties when at design time !!!
        <System.ComponentModel.Browsable(False)> _
        Public Property DateValue() As DateTime
            Get
                ' Reads from and writes to the base control's Value, so DateValue and Value always
                ' agree.
                Return Me.Value
            End Get
            Set(ByVal Value As DateTime)
                If IsDate(Value) Then
                    Me.Value = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' In this class it is read only by EntityName's design-time lookup, which passes it to
        ''' CustomSubEntity.GetEntityManager.
        ''' </summary>
        Private _HostFramework As ActFramework
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        'Not used yet..
        Private _EntityName As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
        <System.ComponentModel.Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value

                ' _EntityName is stored before this block runs, and any exception from the lookup
                ' is caught and dropped, so the assignment always takes effect.
                Try

                    'Only bind if designer is selecting a field !!!
                    If Me.DesignMode Then
                        ' The lookup runs only in the designer and only when ACTField is
                        ' non-empty. In VB, comparing a string with Nothing treats Nothing as "",
                        ' so ACTField = Nothing is True for an empty field.
                        If Not _EntityName Is Nothing And Not ACTField = Nothing Then

                            ' Changed from GetFieldByAlias which retrieved by display name
                            Dim fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, CustomSubEntity.GetEntityManager(Me.HostFramework, _EntityName))
                            If Not fieldDescriptor Is Nothing Then
                                'This should never be a system field
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try

            End Set
        End Property

        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = value
            End Set
        End Property



        ''' <summary>
        ''' Assigning a manager only stores it; unlike in the check box, no lookup is triggered
        ''' here.
        ''' </summary>
        Private _EntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                If Not value Is Nothing Then
                End If

            End Set
        End Property

        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException if EntityDescriptor has not been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As System.Drawing.Icon
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property


        Private _EntityBitMap As System.Drawing.Bitmap
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property


        ''' <summary>
        ''' Holds the ACT! field alias. Render writes it into the input's ACTField attribute, and
        ''' EntityName's lookup uses it. It starts empty, and while it is empty the design-time
        ''' lookup does not run.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
         <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
         <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
         <System.ComponentModel.Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        <System.ComponentModel.Browsable(False)> _
                     Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to Date, matching the date this control edits; the value is only stored and is
        ''' never checked against the bound field.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Date
        <System.ComponentModel.Browsable(False)> _
            Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor, but the setter discards its value,
        ''' so assignments must go through ACTFieldDescriptor.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
            Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        <System.ComponentModel.Browsable(False)> _
            Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' A String view of a Boolean field. The getter turns the flag into "True" or "False", and
        ''' the setter parses with CBool, so "False" or "0" clears it. Text that CBool cannot read
        ''' throws InvalidCastException.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
         <System.ComponentModel.DefaultValue(True)> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property


#Region " Disable using Enable property drop down box "

        ' using Enable = false does not do well in VMWARE situations.
        '  ==> Setting Enable = False, does not allow control to be updated if it disables when a user clicks on, and modifies
        ' the embedded DnV file. ACT! barphs over these actions...therefore use a hidden "shadow property", and
        ' set the colour if the system is not enabling - previously USED GRAY as a colour - that was rubbish on a red screen
        'ANd as it turns out 'not' good on a white screen background !!!

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True

        <System.ComponentModel.Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                ' Either value sets BackColor to white, and the control's own Enabled property is
                ' never changed here; only _isEnabled records the flag.
                _isEnabled = value

                If value = False Then
                    Me.BackColor = System.Drawing.Color.White
                Else
                    Me.BackColor = Color.White
                End If
            End Set
        End Property

#End Region

        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Only records the flag; the control's Visible property is not changed.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)

                _isVisible = value

            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
        Public Property [Size]() As String
            Get
                ' Returns the stored entries as they are, for example "120px, 24px". The setter
                ' strips px before adding it back, so this string can be assigned back unchanged.
                Return Me.Style.Item("Width") + ", " + Me.Style.Item("Height")
            End Get
            Set(ByVal Value As String)
                ' Expects "width, height", with or without px: "120, 24" gives Width 120px and
                ' Height 24px. Without a comma, Height gets the whole string and the
                ' Width line then throws ArgumentOutOfRangeException.
                Me.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
                Me.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") + "px"
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property Location() As String
            Get
                Return Me.Style.Item("Left") + ", " + Me.Style.Item("Top")
            End Get
            Set(ByVal Value As String)
                ' Uses the same parsing as Size: "10, 20" gives Left 10px and Top 20px, and "10px,
                ' 20px" gives the same result.
                Me.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
                Me.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") + "px"
            End Set
        End Property


#End Region


#Region " Custom Control Event Procedures "

        Private _tooltip As String = String.Empty

#End Region


    End Class


End Namespace
