' Declares the nested delegate and enumeration types that the AttachedToCustomTable control
' exposes to its other parts and callers; the control is a partial class built on
' usrAttachedToCustomTable.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Windows.Forms.Design
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports Act.UI.Controls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Database
Imports Act.Framework
Imports Gallanex.Common.Views
Imports Gallanex.UI.Mail
Imports Gallanex.Data
Imports Gallanex.Common.Views.ProcessingForms
Imports Gallanex.Common.Views.ThreadProcessing
Imports Act.Shared.Collections
Imports Gallanex.Common.DocEngine
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Windows.Forms
Imports Gallanex.Common.Classes.Procedures
Imports Gallanex.Common.Classes.Settings
Imports System.Diagnostics.CodeAnalysis
Imports System.Web
Imports Gallanex.Common.ImportEngine
Imports System.Text.RegularExpressions

#End Region

Namespace CustomControls
    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable

        ''' <summary>
        ''' Follows the sender-plus-arguments event shape, with CustomEntityItemEventArgs as the
        ''' argument type.
        ''' </summary>
        Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

        ''' <summary>
        ''' Values are set explicitly from 0 to 5, so the integer behind each mode stays the same
        ''' even if members are reordered.
        ''' </summary>
        Public Enum GridMode As Integer
            Contact = 0
            Company = 1
            Group = 2
            ContactList = 3
            CompanyList = 4
            GroupList = 5
        End Enum

        ''' <summary>
        ''' Each member has an explicit integer, so code converting to or from Integer keeps the
        ''' same mapping.
        ''' </summary>
        Public Enum GroupAddMode As Integer
            AttachCurrentGroup = 0
            AttactParentGroups = 1
            AttachNoGroup = 2
            PickfromGroupAttached = 3
            PickfromAllGroup = 4
        End Enum

        ''' <summary>
        ''' Matches GroupAddMode member for member, using the same numbers 0 to 4.
        ''' </summary>
        Public Enum OpportunityAddMode As Integer
            AttachCurrentOpportunity = 0
            AttactParentOpportunities = 1
            AttachNoOpportunities = 2
            PickfromOpportunitiesAttached = 3
            PickfromAllOpportunity = 4
        End Enum

        ''' <summary>
        ''' Takes no arguments and returns nothing, so any parameterless Sub matches it.
        ''' </summary>
        Public Delegate Sub SetDataBindingCallback()

        Public Delegate Sub SetDataSourceCallback()

    End Class
End Namespace
