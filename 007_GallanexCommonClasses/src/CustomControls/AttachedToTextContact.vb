' A text control built on AttachedTo that is set to the ACT! Contact table and ordered by
' LastName.
Imports Act.Framework
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Gallanex.Common.Classes._ComponentEditors


Namespace CustomControls

    <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Category("Custom"), _
   System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox)), _
   System.ComponentModel.Localizable(True), _
   System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
   System.ComponentModel.Description("ACT! Table ")> _
    Public Class AttachedToTextContact
        Inherits Gallanex.Common.Classes.CustomControls.AttachedTo

        ''' <summary>
        ''' Presets the base table and sort field; TabIndex 999 with TabStop False keeps the control
        ''' out of keyboard tab order.
        ''' </summary>
        Sub New()

            MyBase.ACTTable = "Contact"
            MyBase.ACTTableOrder = "LastName"

            MyBase.TabIndex = 999
            MyBase.TabStop = False
        End Sub

    End Class

End Namespace
