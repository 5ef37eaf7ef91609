''' <summary>
''' Holds string constants for five kinds of template folders: relative paths under
''' Gallanex.Templates, the bare folder names, and plugin install locations.
''' </summary>
Public Class TemplateFolderPaths
    ''' <summary>
    ''' The leading and trailing backslashes let a base directory go before and a file name after
    ''' with no extra separator.
    ''' </summary>
    Public Const CalendarView As String = "\Gallanex.Templates\Calendar Templates\"
    Public Const OpportunityView As String = "\Gallanex.Templates\Opportunity Templates\"
    Public Const Email As String = "\Gallanex.Templates\Email Templates\"
    Public Const Activity As String = "\Gallanex.Templates\Activity Templates\"

    Public Const CustomView As String = "\Gallanex.Templates\CustomView Templates\"
End Class
''' <summary>
''' Joining TemplateFolder and a kind name reproduces the matching TemplateFolderPaths value without
''' its backslashes.
''' </summary>
Public Class TemplateFoldersNames

    Public Const TemplateFolder As String = "Gallanex.Templates"

    Public Const CalendarView As String = "Calendar Templates"
    Public Const OpportunityView As String = "Opportunity Templates"
    Public Const Email As String = "Email Templates"
    Public Const Activity As String = "Activity Templates"

    Public Const CustomView As String = "CustomView Templates"


End Class

''' <summary>
''' These names drop the spaces, so CalendarTemplates cannot be built from TemplateFoldersNames.
''' </summary>
Public Class InstallerTemplateFoldersNames
    Public Const CalendarView As String = "\Plugins\Gallanex Computing\CalendarTemplates\"
    Public Const OpportunityView As String = "\Plugins\Gallanex Computing\OpportunityTemplates\"
    Public Const Activity As String = "\Plugins\Gallanex Computing\ActivityTemplates\"
    Public Const Email As String = "\Plugins\Gallanex Computing\EmailTemplates\"

    Public Const CustomView As String = "\Plugins\Gallanex Computing\CustomViewTemplates\"
End Class
