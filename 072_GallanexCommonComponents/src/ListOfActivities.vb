' Provides ready-made layout-designer components that differ only in the settings their
' constructors apply. Most list classes derive from ComponentsBaseGallanex. After the base
' constructor runs, each one points the component at a table through ACTTableName and TableName,
' picks the grid style, hides the mode panel and sets a tab mode, leaving loading and display to
' the base class. The shared LayoutToolboxFriendlyName property supplies the caption the toolbox
' shows for a class. The remaining classes preset a field, column or lookup type on other base
' controls in the same way.
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Act.Shared.ComponentModel
Imports Act.UI.Framework
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

''' <summary>
''' Grid list bound to the Activity table. This ToolboxBitmap takes only a type, so the icon is the
''' default toolbox image associated with ListControl rather than a named resource.
''' </summary>
<ToolboxBitmap(GetType(ListControl))> _
Public Class ListofActivities
    Inherits ComponentsBaseGallanex


    ''' <summary>
    ''' Declared Shared, so the caption can be read from the type without creating a control.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Activities"
        End Get
    End Property

    ''' <summary>
    ''' MyBase.New runs first, so each assignment below replaces whatever default the base
    ''' constructor left in place.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' ACTTableName picks the entity kind and TableName the concrete table name. The two are
        ' not one-to-one: in other classes the Group kind maps to Group_Membership or
        ' Contact_Groups, and Company maps to three different tables.
        Me.ACTTableName = ACTTableName.Activity
        Me.TableName = "Activity"
        Me.EntityDisplayName = "Activity"

        ' BaseGrid, a hidden mode panel and LIST tab mode are the combination repeated across
        ' nearly every list in this file.
        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub

End Class

''' <summary>
''' The type given to ToolboxBitmap only locates the named image among that type's embedded
''' resources. Reusing ListOfDocuments here therefore does not tie this class to documents.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Groups.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfGroupsDynamic
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Groups Dynamic"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Group
        ' Same Group entity as ListOfGroups, but it reads Group_Membership instead of
        ' Contact_Groups. Unlike that class, it keeps the base border and background.
        Me.TableName = "Group_Membership"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub



End Class

<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Groups.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfGroups
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Groups "
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Group
        Me.TableName = "Contact_Groups"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        ' Among the lists here, only this one sets a fixed single border. Its WhiteSmoke
        ' background also differs from the transparent one in ChartOfOpportunities.
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.BackColor = Color.WhiteSmoke
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub



End Class

<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Company.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfCompanyDynamic
    Inherits ComponentsBaseGallanex


    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Companies Dynamic"
        End Get
    End Property

    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Company
        ' Company counterpart of ListOfGroupsDynamic: the same Company entity as ListOfCompany,
        ' but reading Company_Membership instead of Contact_Company.
        Me.TableName = "Company_Membership"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub




End Class
''' <summary>
''' Company grid that reads the Company table itself rather than a membership or contact link table.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Company.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfCompanyOpps
    Inherits ComponentsBaseGallanex

    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Company
        Me.TableName = "Company"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        ' Unlike the other Company lists, this one uses the Company tab mode instead of LIST.
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Company
    End Sub




End Class
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Company.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfCompany
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Companies "
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Company
        ' Lists companies through the Contact_Company table while sharing the Company entity kind
        ' with the two classes above.
        Me.TableName = "Contact_Company"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub



End Class

''' <summary>
''' Contact grid with the toolbar hidden, like the group and company lists.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_CContact.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfContacts
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Contacts "
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Contact
        Me.TableName = "Contact"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Contact
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub


End Class
''' <summary>
''' Here the bitmap type is the class itself, so Nav_Notes.png is looked up among this class's own
''' resources. No grid settings are applied, unlike the ComponentsBaseGallanex lists.
''' </summary>
<ToolboxBitmap(GetType(ListOfProducts), "Nav_Notes.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfProducts
    Inherits ComponentsBaseOppProductGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Products"
        End Get
    End Property

    Public Sub New()
        ' Everything for this list comes from ComponentsBaseOppProductGallanex; the constructor
        ' adds no settings.
        MyBase.New

    End Sub


End Class
''' <summary>
''' Custom-table list with no table fixed by the constructor. TableName and EntityDisplayName start
''' empty, so the table shown depends on values assigned after construction.
''' </summary>
<ToolboxBitmap(GetType(ListOfCustomTable), "imgListView.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfCustomTable
    Inherits ComponentsBaseGallanex


    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Custom Table"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Custom
        Me.TableName = ""
        Me.EntityDisplayName = ""

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        ' Unlike the standard entity lists, both custom-table classes turn the toolbar on.
        Me.ShowToolbar = True
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub


End Class
''' <summary>
''' Configured the same way as ListOfCustomTable; only the class name and toolbox caption differ.
''' </summary>
<ToolboxBitmap(GetType(ListOfCustomTable), "imgListView.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfChildTables
    Inherits ComponentsBaseGallanex


    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Child Table"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Custom
        Me.TableName = ""
        Me.EntityDisplayName = ""

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.ShowToolbar = True
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST

    End Sub


End Class


''' <summary>
''' Opportunity grid set up like ListOfOpportunities except for a transparent background. Both
''' classes return the same toolbox caption string.
''' </summary>
<ToolboxBitmap(GetType(ListOfOpportunities), "Nav_Opportunity.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ChartOfOpportunities
    Inherits ComponentsBaseGallanex


    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Opportunities"
        End Get
    End Property

    Public Sub New()

        MyBase.New
        Me.ACTTableName = ACTTableName.Opportunity
        Me.TableName = "Opportunity"
        Me.EntityDisplayName = "Opportunity"
        ' Transparent lets the parent's background show through the component's area.
        Me.BackColor = Color.Transparent
        Me.ComponentStyle = ComponentStyle.BaseGrid

        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST


    End Sub


End Class
''' <summary>
''' Radio-button control preset to the opportunity StatusNum field, with the table, table type and
''' parent type all set to Opportunity.
''' </summary>
Public Class StatusGroup
    Inherits BaseControlRadioOpportunity


    ''' <summary>
    ''' No MyBase.New is written, so Visual Basic calls the base class's parameterless constructor
    ''' implicitly before these assignments.
    ''' </summary>
    Public Sub New()

        Me.Fieldname = "StatusNum"
        Me.Tablename = ACTTableName.Opportunity
        Me.TableType = ACTData.ACTTableName.Opportunity
        Me.TableTypeParent = ACTTableName.Opportunity
        Me.RunDesignerWizard = False
        Me.setDefaultToStatusNum()
    End Sub

End Class
''' <summary>
''' Number control preset to the opportunity PROBABILITYPCT column. It is drawn without a label or
''' border and with the designer wizard turned off.
''' </summary>
Public Class OpportunitySpinner
    Inherits BaseControlNumber


    Public Sub New()
        MyBase.New
        Me.FieldName = "Probability"
        Me.TableType = ACTData.ACTTableName.Opportunity
        Me.FieldName = "Probability of Close"
        Me.ColumnName = "PROBABILITYPCT"
        Me.ShowLabel = False
        Me.RunDesignerWizard = False
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
    End Sub

End Class
''' <summary>
''' Adds no settings to BaseControlStage; all stage behaviour comes from the base class.
''' </summary>
Public Class ProcessStageListControl
    Inherits BaseControlStage


    Public Sub New()
        MyBase.New


    End Sub

End Class

''' <summary>
''' Standard Opportunity grid with the same table and entity settings as ChartOfOpportunities, but
''' without the transparent background.
''' </summary>
<ToolboxBitmap(GetType(ListOfOpportunities), "Nav_Opportunity.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfOpportunities
    Inherits ComponentsBaseGallanex


    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Opportunities"
        End Get
    End Property

    Public Sub New()

        MyBase.New
        Me.ACTTableName = ACTTableName.Opportunity
        Me.TableName = "Opportunity"
        Me.EntityDisplayName = "Opportunity"
        Me.ComponentStyle = ComponentStyle.BaseGrid

        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST


    End Sub


End Class
''' <summary>
''' Note grid configured like the history and document lists, with the toolbar setting left to the
''' base class.
''' </summary>
<ToolboxBitmap(GetType(ListOfNotes), "Nav_Notes.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfNotes
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Notes"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Note
        Me.TableName = "Note"
        Me.EntityDisplayName = "Note"


        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST

    End Sub




End Class
''' <summary>
''' History grid whose image is resolved through ListOfDocuments' resources.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_History.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfHistories
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Histories"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.History
        Me.TableName = "History"
        Me.EntityDisplayName = "History"


        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub


End Class
''' <summary>
''' Document grid; several classes in this file pass this type to ToolboxBitmap to find their
''' images.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Documents.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfDocuments
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Documents"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.Document
        Me.TableName = "Document"
        Me.EntityDisplayName = "Document"

        Me.ComponentStyle = ComponentStyle.BaseGrid
        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub



End Class
''' <summary>
''' Secondary-contact grid on the uppercase SECONDARY_CONTACT table. Its display name is plural,
''' unlike the singular names of the other lists.
''' </summary>
<ToolboxBitmap(GetType(ListOfDocuments), "Nav_Documents.png"), CustomControl(True), LayoutToolboxItemFriendlyName()>
Public Class ListOfSecondayContacts
    Inherits ComponentsBaseGallanex

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-List Secondary Contacts"
        End Get
    End Property
    Public Sub New()
        MyBase.New
        Me.ACTTableName = ACTTableName.SecondaryContact
        Me.TableName = "SECONDARY_CONTACT"
        Me.EntityDisplayName = "Secondary Contacts"

        Me.ComponentStyle = ComponentStyle.BaseGrid


        Me.ShowModePanel = False
        Me.EntityTabMode = GallanexEnumorators.EntityTabMode.LIST
    End Sub




End Class
''' <summary>
''' Toolbox wrapper around CascadingPanel. The constructor adds nothing, so all behaviour belongs to
''' the base panel.
''' </summary>
<ToolboxBitmap(GetType(CascadingDropDown), "imgCascadeDropDown.png"), CustomControl(True), LayoutToolboxItemFriendlyName()> _
Public Class CascadingDropDown
    Inherits CascadingPanel

    Public Shared ReadOnly Property LayoutToolboxFriendlyName As String
        Get
            Return "I-Control Cascading Drop Downs"
        End Get
    End Property

    Public Sub New()
        MyBase.New



    End Sub




End Class

''' <summary>
''' The lookup classes from here to the end differ only in the LookupContactType value they set on
''' ContactByType.
''' </summary>
Public Class ContactByCompany
    Inherits ContactByType
#Region " Constructors "

    Public Sub New()
        ' The base constructor runs implicitly first, so this value replaces any LookupType the
        ' base set.
        LookupType = LookupContactType.Companies
    End Sub
#End Region

End Class

''' <summary>
''' Email lookup variant of ContactByType.
''' </summary>
Public Class ContactByEmail
    Inherits ContactByType
#Region " Constructors "

    Public Sub New()
        LookupType = LookupContactType.Email
    End Sub
#End Region

End Class

''' <summary>
''' Preset identically to ContactByEmail; the two classes differ only in name.
''' </summary>
Public Class EmailsByURL
    Inherits ContactByType
#Region " Constructors "

    Public Sub New()
        LookupType = LookupContactType.Email
    End Sub
#End Region

End Class
