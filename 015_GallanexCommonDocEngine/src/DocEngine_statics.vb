' Holds shared template folder names, a two-value object-type enum, one DataSet per template
' group, a first-run flag and a check for a running Word process.
imports Gallanex.Common.DocEngine.DocEngine
Imports Gallanex.Common.Classes
Imports System.Data
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports TemplateEngine
Imports ACT.Common
imports System.Windows.Forms

Public Class TemplateFoldersNames
	Public Const CalendarView As String = "CalendarTemplates"
	Public Const OpportunityView As String = "OpportunityTemplates"
	Public Const Email As String = "EmailTemplates"
	Public Const Activity As String = "ActivityTemplates"
	Public Const CustomView As String = "CustomViewTemplates"
End Class


Friend Class DocEngine
	''' <summary>
	''' Shared, so one flag serves every caller in the application domain; it starts True.
	''' </summary>
	Friend Shared FirstTime As Boolean = True


	Public Enum ACTObjectType As Integer
		Activity = 0
		Opportunity = 1
	End Enum

	''' <summary>
	''' Each DataSet is shared and created with the class, so all callers read and fill the same
	''' instance.
	''' </summary>
	Friend Shared oDSTemplatesCalendar As New DataSet
	Friend Shared oDSTemplatesActivities As New DataSet
	Friend Shared oDSTemplatesOpportunities As New DataSet
	Friend Shared oDSTemplatesEmail As New DataSet
	Friend Shared oDSTemplatesCustomViews As New DataSet

	Friend Shared AssemblyInfo As New AssemblyInfo

	Public Shared Function IsWordRunning() As Boolean
		Dim wordProcesses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("winword")
		' GetProcessesByName matches the name without ".exe"; an empty array gives False, one or
		' more gives True.
		If Not (wordProcesses.Length < 1) Then
			Return True
		Else
			Return False
		End If
	End Function

End Class
