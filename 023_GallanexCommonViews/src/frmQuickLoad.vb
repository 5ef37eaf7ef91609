' Declares the frmQuickLoad form class with an empty body, after importing reporting, grid,
' cryptography, SQL client and Act scripting namespaces.
Imports Gallanex.Common.Reporting
Imports System.Security
Imports System.Security.Cryptography
Imports Janus.Windows.GridEX
Imports Act.Script.Preference
Imports Act.Script.Application
Imports Act.Script.View
Imports Act.Script.Query
Imports Act.Script.Node
Imports Act.Script.Attribute
Imports Act.Script.Definition
Imports System.Diagnostics.Process
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports System.Data.SqlClient
Imports Gallanex.Common.Data

Public Class frmQuickLoad
End Class
