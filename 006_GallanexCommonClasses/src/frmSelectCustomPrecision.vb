' Modal prompt that asks the user for a whole number: the constructor puts the caller's word into
' the title and label, OK sets DialogResult.OK and closes, and the caller then reads
' GetFieldPrecision.
Imports Act.Framework
Imports Act.Framework.BLL
Imports Act.Framework.DAL
Imports Gallanex.Common.BLL.Securities

Public Class frmSelectCustomPrecision
#Region "members"

#End Region

#Region "constructors"
Public Sub New(ByVal type As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = "Select " + type
        Me.lblText.Text = "Select the " + type
    End Sub
#End Region

#Region "properties"

    Public ReadOnly Property GetFieldPrecision As Integer
        Get


            ' The control's Value is Decimal and is narrowed to Integer here, so any fractional
            ' value is rounded.
            Return NumericUpDown1.Value


        End Get


    End Property

    
#End Region

#Region "methods"

#End Region

#Region "events"

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region


End Class
