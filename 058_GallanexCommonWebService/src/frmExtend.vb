''' <summary>
''' No code of its own. Extend and Cancel end a modal showing with OK or Cancel. The installation
''' code box is read-only.
''' </summary>
Friend Class frmExtend

#Region "Explanation of Module"
    'This is a simple massively re-usable  dialog box that will allow triaol applications 
    'to ask a customer for an extension code. 
#End Region


#Region "Declarations."
#Region "Instance Variables. There are no instance variables."
#End Region
#Region "Class-wide vars. There are no class-wide vars."
#End Region
#Region "User-defined types. There are no user-defined-types"
#End Region
#Region "Enums. There are no enums."
#End Region
#Region "Constants"
#End Region
#End Region

#Region "Implementation."

#Region "Methods."

#End Region

#Region "Events."

#End Region

#End Region

End Class
