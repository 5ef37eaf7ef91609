''' <summary>
''' Runs the designer setup and then keeps the host application and framework objects passed to its
''' constructor; the file also defines TimeLine_ComboItem, a pair of display text and a value.
''' </summary>
Public Class usrSchedule
  Friend HostApplication As Act.UI.ActApplication
  Friend HostFramework As Act.Framework.ActFramework

  Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal VisualStyle As Janus.Windows.GridEX.VisualStyle)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
  End Sub

End Class

#Region " TimeLine_ComboItem "

''' <summary>
''' Both the text and the value can be replaced after construction and neither is checked, so either
''' may be Nothing.
''' </summary>
Public Class TimeLine_ComboItem

  Private mValue As Object
  Private mText As String

  Public Sub New(ByVal text As String, ByVal itemValue As Object)
    mText = text
    mValue = itemValue
  End Sub

  Public Property Value() As Object
    Get
      Return mValue
    End Get
    Set(ByVal Value As Object)
      mValue = Value
    End Set
  End Property

  Public Property Text() As String
    Get
      Return mText
    End Get
    Set(ByVal Value As String)
      mText = Value
    End Set
  End Property
End Class

#End Region
