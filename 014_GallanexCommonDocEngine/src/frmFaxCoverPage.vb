Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Shared.Collections

Partial Public Class frmFaxCoverPage

    ''' <summary>
    ''' This only builds the designer layout. The form has no controls.
    ''' </summary>
    Public Sub New()
        ' Required for Windows Form Designer support.
        InitializeComponent()
    End Sub

End Class
