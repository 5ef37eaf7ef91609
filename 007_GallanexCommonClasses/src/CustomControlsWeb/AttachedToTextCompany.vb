' Sets the inherited ACTTable and ACTTableOrder both to "Company" and TabIndex to 999 when built,
' adding nothing else to AttachedTo; the attributes only shape how designers list it, with a
' TextBox toolbox image.
Imports System.ComponentModel


Namespace CustomControlsWeb
<Category("ACT!"), _
Description("ACT! Table "), _
Browsable(True), _
 System.ComponentModel.Localizable(True), _
 System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox)), _
 Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
Public Class AttachedToTextCompany
    Inherits AttachedTo

#Region " Properties "

    Public Sub New()
        ACTTable = "Company"
        ACTTableOrder = "Company"
        Me.TabIndex = 999
    End Sub
#End Region

End Class
End Namespace
