' Extends the ASP.NET Calendar with string-valued Size, Location and Font properties that write
' inline CSS style entries, plus ACT! binding values that form code reads. Size and Location split
' an "x, y" string at its comma into pixel values. Font parses a font description with the
' framework's FontConverter and maps its name, size and style flags to CSS entries. ACTFieldType
' always reports Date and ACTPropertyName always reports "SelectionStart"; the other ACT!
' properties only store what they are given.
Imports Act.Framework
Imports Act.UI
Imports System.Web.UI



Namespace CustomControlsWeb

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.MonthCalendar))> _
    Public Class CalendarMonthGallanex
        Inherits System.Web.UI.WebControls.Calendar

        <System.ComponentModel.Browsable(False)> _
            Public Property [Size]() As String
            Get
                Return Me.Style.Item("Width") + ", " + Me.Style.Item("Height")
            End Get
            Set(ByVal Value As String)
                ' Splits at the first comma and strips any px before adding it back: "200, 150px"
                ' gives Width 200px and Height 150px. Without a comma, Height is set first and the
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
                ' Uses the same split as Size: "15, 40" gives Left 15px and Top 40px.
                Me.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
                Me.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") + "px"
            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
             Public Property Font() As String
            Get
                ' Reports only family and size, for example "Arial, 9pt". Bold, italic and
                ' decoration entries are left out, so reading this value and assigning it back
                ' removes them.
                Return Me.Style.Item("font-family") + ", " + Me.Style.Item("font-size")
            End Get
            Set(ByVal value As String)
                Dim font1 As System.Drawing.Font
                Dim cvt As System.ComponentModel.TypeConverter
                cvt = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Parsed with CurrentUICulture, so the separators and decimal mark in the string
                ' must match that culture. For example, "Arial, 9pt, style=Bold, Italic" yields
                ' Arial at 9 points, bold and italic. Text the converter rejects throws before any
                ' style entry changes.
                font1 = DirectCast(cvt.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)

                Me.Style.Item("font-family") = font1.Name
                ' Formatted with the invariant culture so the CSS size always uses a dot, for
                ' example 8.25pt, whatever culture was used for parsing.
                Me.Style.Item("font-size") = font1.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"
                ' Style flags that are off remove their entry, so nothing set by an earlier call
                ' stays in place.
                If font1.Bold Then
                    Me.Style.Item("font-weight") = "700"
                Else
                    Me.Style.Remove("font-weight")
                End If

                If font1.Italic Then

                    Me.Style.Item("font-style") = "italic"
                Else
                    Me.Style.Remove("font-style")
                End If

                If font1.Underline Then

                    Me.Style.Item("text-decoration") = "underline"
                Else
                    Me.Style.Remove("text-decoration")
                End If

                ' Runs after the underline check and adds to it, so a font with both gets both.
                If font1.Strikeout Then
                    Me.Style.Item("text-decoration") = (Me.Style.Item("text-decoration") + " line-through").Trim
                End If
                ' The Font object is needed only for its properties, so it is disposed once they
                ' have been copied into the style.
                font1.Dispose()
            End Set
        End Property


#Region " Custom Control Properties "

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                ' Always returns Date; the _ACTFieldType field is never read.
                Return Act.Framework.Database.FieldDataType.Date
            End Get
        End Property

        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' A String view of a Boolean field: "True" or "False" comes out, and CBool parses what
        ''' goes in, so unreadable text throws InvalidCastException.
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

        ''' <summary>
        ''' The ACT! field alias; it is stored only, and nothing in this class reads it.
        ''' </summary>
        Private _ACTField As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
        <System.ComponentModel.Description("Set the ACT! field ")> _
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


        Private _ACTBindable As Boolean = True
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Description("Is this Bindable ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property


        ' Squezed in here to fudge ACT! (setting ACTPropertyName worked for vb form builder
        ' but ACT! base form did not set it [similar to issue at loading form with existing custom controls :(  ]
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "SelectionStart"
            End Get
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Private _isEnabled As Boolean = True

        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Stores the flag only; the base Visible property is not changed.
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

        Private _tooltip As String = String.Empty

#End Region

#Region " Custom Control Method Startup "

        ''' <summary>
        ''' Only calls the base Calendar constructor; unlike the check box, it sets no size or
        ''' colour defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

#End Region


    End Class

End Namespace
