' Runs a named math function against the record this button is bound to. At design time
' MathFunction and EntityName are chosen in the property grid. At run time the host must set
' HostFramework, HostApplication, EntityManager and EntityBindingSource. On each click the handler
' builds a Preferences_Impact for the current database, loads the math-function table for
' EntityName, and passes every row whose Name equals MathFunction to Math.CalculateMathRow. It
' passes the current record and the application's current contact, company, group and opportunity.
' Exceptions never leave the handler; they end in an error form or a message box.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.UI.ctKeys
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.UI.Designer

Namespace CustomControls

    ''' <summary>
    ''' The drawing and base behaviour come from ButtonGallanex. This class adds the ACT! binding
    ''' properties, the entity context and the click handler that runs the chosen function.
    ''' </summary>
    <ToolboxBitmap(GetType(Button))>
    Public Class ButtonMathFunctionGallanex '(* Reference ButtonGallanex for Math Button Approach *)    
        Inherits ButtonGallanex

#Region "Properties"
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Reads always give "Button", whatever was assigned. An assigned value is kept only in
        ''' _ACTField, and the getter never returns it.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTField() As String
            Get
                Return "Button"
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False)>
        <Description("Is this Bindable ")>
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ''' <summary>
        ''' Always returns the fixed string "Text", whatever the button's state.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        Private _isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                '(* Set background color based on enable state *)
                If value = False Then
                    ' Turning the button off copies the parent's back colour, or the inherited
                    ' default before the button sits on a parent. Turning it on always sets white,
                    ' whatever colour was there before.
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If

                ' Invalidate only queues a repaint so the new back colour shows. Nothing here
                ' changes the inherited Enabled property, so a button marked not enabled still
                ' raises Click.
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Setting this only stores the flag and repaints. It does not touch the inherited Visible
        ''' property, so the button stays on screen.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value

                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' The text is stored and a repaint is requested. No ToolTip component is attached in this
        ''' class, so showing it is left to whoever reads the property.
        ''' </summary>
        <Browsable(True)>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region
        Private _ACTisRemovable As Boolean = True

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Kept as a plain string and edited through myFormPropertyEditor in a property grid.
        ''' Nothing in this class checks it before running the math function.
        ''' </summary>
        <Browsable(False)>
        <Category("ACT!"), Description("The users and/or teams which have privileges to this feild"),
            Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the math function to run
        ''' </summary>
        <Category("Custom"), Browsable(True),
        Description("Math function name to run when the button is clicked."),
        Editor(GetType(MathFunctions), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property MathFunction() As String = ""

        ''' <summary>
        ''' A new instance replaces this on every click, so preferences are read fresh each time
        ''' rather than cached between clicks.
        ''' </summary>
        Private Preferences As Preferences_Impact

        ''' <summary>
        ''' Holds the data set loaded by the last click. Only Tables(0) is read, through its "Name"
        ''' and "Active" columns.
        ''' </summary>
        Private dsMathFunctions As DataSet = Nothing

        Private _RunDesignerWizard As Boolean = True
        ''' <summary>
        ''' A stored flag with a default of True. The click handler does not read it.
        ''' </summary>
        Public Property RunDesignerWizard() As Boolean
            Get
                Return _RunDesignerWizard
            End Get
            Set(ByVal Value As Boolean)
                _RunDesignerWizard = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same fixed name whatever RunDesignerWizard holds.
        ''' </summary>
        Public ReadOnly Property RunDesignerWizardName() As String
            Get
                Return "EditorGetMathFunctions"
            End Get
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Public Sub New()
            '(* Enable Visual Styles *)
            Me.UseVisualStyleBackColor = True

            ' With DialogResult None, clicking the button does not close a modal form that
            ' contains it.
            Me.DialogResult = DialogResult.None

            '(* Set Defaults *)
            Me.Text = "Math Function"
            ' The default caption and the 140 by 30 size apply until the designer or host changes
            ' them.
            Me.Width = 140
            Me.Height = 30
        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        '(* Button Click Event *)
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
            ' Clicks on the design surface do nothing, so no database work runs while the form is
            ' being designed.
            If Not Me.DesignMode Then
                Try
                    ' When no one is logged on, the path stays empty and the name stays
                    ' "_Startup", so preferences load for that name instead of a real database. If
                    ' HostFramework was never set, the next line throws and the Catch below shows
                    ' the message.
                    Dim DatabasePath = String.Empty
                    Dim DatabaseName = "_Startup"
                    If HostFramework.IsLoggedOn Then
                        DatabasePath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        DatabaseName = HostFramework.CurrentDatabase
                    End If
                    ' The preferences folder sits under the user's Personal folder. The database
                    ' name is passed to the constructor and then assigned to CurrentDatabaseName
                    ' as well.
                    Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", DatabasePath, DatabaseName)
                    Preferences.CurrentDatabaseName = DatabaseName

                    ' The table is fetched again on every click for the current EntityName. An
                    ' EntityName that has no functions gives a table with no rows, and the click
                    ' then does nothing.
                    dsMathFunctions = Preferences.GetMathFunctionsDataSet(EntityName)

                    ' Every row is compared, not just the first match. Two rows with the same Name
                    ' both run in table order, and an empty or unknown MathFunction matches
                    ' nothing, silently.
                    For Each dr As DataRow In dsMathFunctions.Tables(0).Rows
                        If dr("Name") = MathFunction Then

                            'Current Record - Row that the Button is on that is clicked.

                            'Run the current record.
                            dr("Active") = True

                            ' The matched row goes in with EntityBindingSource.Current as the
                            ' record to calculate, the button's EntityManager, and the host's
                            ' current contact, company, group and opportunity. The table is always
                            ' TBL_CUSTOM, and the containing form comes from FindForm.
                            Math.CalculateMathRow(HostApplication, HostFramework, dr,
                                             EntityBindingSource.Current,
                                             EntityManager,
                                             Nothing,
                                             HostApplication.ApplicationState.CurrentContact,
                                             HostApplication.ApplicationState.CurrentCompany,
                                             HostApplication.ApplicationState.CurrentGroup,
                                             HostApplication.ApplicationState.CurrentOpportunity,
                                             Nothing, ACTData.ACTTableName.TBL_CUSTOM,
                                             FindForm)
                        End If
                    Next
                Catch ex As Exception
                    ' Assembly-load and missing-file failures are recognised only by the start of
                    ' the exception message. These get the detailed error form, and every other
                    ' failure gets a plain message box.
                    If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                        '(* Errors may occur in this block on Viewer Load *)
                        Dim frm As New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click")
                        ' The error form is kept on top, shown modally with the host application
                        ' as its owner, and disposed as soon as it closes.
                        frm.TopMost = True
                        frm.ShowDialog(HostApplication)
                        frm.Dispose()
                    Else
                        ' When there is an inner exception, its message is shown first, then a
                        ' blank line, then the outer message.
                        If ex.InnerException IsNot Nothing Then
                            MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If

                End Try
            End If

        End Sub
#Region "CustomEntity"
        ''' <summary>
        ''' Picks which math-function table GetMathFunctionsDataSet returns on click. The
        ''' TypeConverter offers the allowed names in the property grid.
        ''' </summary>
        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' The name of the Entity
        ''' </summary>
        ''' <remarks>
        ''' This is used to identify the correct DataSet/BindingSource for Metadata
        ''' </remarks>
        <Browsable(True), Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property
        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' The Entity which is associated with this Form
        ''' </summary>
        ''' <remarks>
        ''' This is set in ucDockedFormEditorCustomEntity
        ''' </remarks>
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set before a click, because the handler passes it straight to CalculateMathRow.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' The Manager for the Entity for instances that don't belong to a form, button, menu etc
        ''' </summary>
        ''' <remarks>
        ''' This is set in frmDocked
        ''' </remarks>
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        ''' <summary>
        ''' The click uses this source's Current item as the record to calculate, so the source must
        ''' be set and positioned before the button is pressed.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' The BindingSource defined on the mainform
        ''' </summary>
        ''' <remarks>
        ''' This is set in frmDockedForm
        ''' </remarks>
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' A DataList which holds the records
        ''' </summary>
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        ''' <summary>
        ''' Reads straight through EntityDescriptor, so it throws a NullReferenceException while no
        ''' descriptor has been assigned.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        Private _EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        ''' <summary>
        ''' The click handler reads both host properties, so they must be set before the button is
        ''' used at run time.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework() As ActFramework
        Public Property HostApplication() As Act.UI.ActApplication
#End Region
    End Class
End Namespace
