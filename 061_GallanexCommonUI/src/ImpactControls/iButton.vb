' Subclasses the WinForms Button so that some property assignments are redirected to fixed values.
' BackColor reports a shared light gray, a Flat style request becomes the System style, and a null
' font or the DefaultFont instance becomes a shared Tahoma 8.25 point font.
Imports System.ComponentModel


Namespace ImpactControls

Public Class iButton
    Inherits System.Windows.Forms.Button
    Private FlatStyleAct As Boolean = False
    Private _defaultFlatStyle As FlatStyle = FlatStyle.System
    Private Shared _BackColor As Color = Color.FromArgb(230, 230, 230)
    Private Shared _defaultFont As Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(178, Byte))

    Public Overloads Property BackColor As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            ' The passed value is not used; the base always receives the shared gray.
            MyBase.BackColor = _BackColor
        End Set
    End Property

    <DefaultValue(GetType(System.Windows.Forms.FlatStyle), "Flat")>
    Public Overloads Property FlatStyle As FlatStyle
        Get
            Return MyBase.FlatStyle
        End Get
        Set(ByVal value As FlatStyle)
            ' Flat is replaced by _defaultFlatStyle, which is System; every other style passes to
            ' the base unchanged.
            If value = FlatStyle.Flat Then
                MyBase.FlatStyle = _defaultFlatStyle
            Else
                MyBase.FlatStyle = value
            End If
        End Set
    End Property
    Public Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(value As Font)
            If value Is Nothing Then
                MyBase.Font = _defaultFont
            Else
                ' This is a reference check: only the DefaultFont instance itself is swapped, and
                ' an equal but separate Font is kept.
                If value Is DefaultFont Then
                    MyBase.Font = _defaultFont
                Else
                    MyBase.Font = value
                End If
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New
        Me.FlatStyle = FlatStyle.System
    End Sub

End Class

End Namespace
