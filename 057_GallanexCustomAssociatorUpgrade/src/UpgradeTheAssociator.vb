' Plugs into the host application as an IPlugin that, while a user is logged on, offers one Tools
' menu command that opens frmAbout. OnLoad keeps the host application and framework and subscribes
' to logon and logoff. After logon, AddMenuItem registers the command and inserts a button under
' the Connected Menus bar; before logoff, RemoveMenuItem revokes the command and takes the button
' out. Both derive the parent menu from the item's urn. Two public helpers stand apart from the
' menu flow: a qualifier-aware line splitter and a filler that copies contact field values into a
' DataTable.
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections

Public Class UpgradeTheAssociator
    Implements IPlugin

    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' This is shared, so every instance reads the same assembly attributes; its Product text
    ''' becomes the menu caption.
    ''' </summary>
    Friend Shared AssemblyInfo As New Gallanex.Custom.AssociatorUpgrade.AssemblyInfo

    Friend Sub OnLoad(ByVal App As ActApplication) Implements IPlugin.OnLoad
        HostApplication = App
        HostFramework = App.ActFramework
        ' The menu is not built here but after each logon, and it is removed before each logoff,
        ' so it follows the logged-on session.
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
    End Sub

    'Temporary Reverse compatibility for plugin interface
    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Me.AddMenuItem(Gallanex_URN_ViewName, AssemblyInfo.Product & "...", New Act.UI.CommandHandler(AddressOf OpenAbout), HostApplication, 0, True, Nothing)
        Catch Ex As Exception


            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Me.RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)
        Catch Ex As Exception

            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub OpenAbout()
        Try
            ' The form gets the host application and framework and is shown modally over the host
            ' window; Using disposes it afterwards.
            Using oForm As New frmAbout(HostApplication, HostFramework)
                oForm.ShowDialog(HostApplication)
            End Using
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "ACTAPPFunctions substutute"
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As ActApplication, ByVal Position As Int32, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)
        'Purpose:  Parameterized Menu Items
        'Builds a Parameterized Menu Item


        'See if the menu already exists.
        If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
            ' Without the Connected Menus bar, nothing is added and no command is registered.
            Exit Sub
        End If

        ' Removing any earlier copy first keeps a repeated logon from adding the same urn twice.
        If MenuItemExists(urn, ACTAPP) Then
            RemoveMenuItem(urn, ACTAPP)
        End If

        Try
            Dim cbcParent As CommandBarControl
            cbcParent = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim cbMenuItem As CommandBarButton

            cbMenuItem = New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)

            ' Registering the urn ties the button's command to the handler; RemoveMenuItem revokes
            ' it again.
            ACTAPP.RegisterCommand(urn, Handler)


            If Not ico Is Nothing Then
                cbMenuItem.Icon = ico
                cbMenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextAndIcon
            Else
                cbMenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text
            End If
            ' When the parent already has exactly one sub item, the new item gets a separator
            ' whatever HasSeperator says.
            If cbcParent.SubItems.Length = 1 Then
                'the first one should have a seperator
                cbMenuItem.HasSeparator = True
            Else
                cbMenuItem.HasSeparator = HasSeperator
            End If
            ' Position 0 appends at the end; any other value is passed to AddSubItem as an index.
            If Position = 0 Then
                cbcParent.AddSubItem(cbMenuItem)
            Else
                cbcParent.AddSubItem(cbMenuItem, Position)
            End If
        Catch ex As Exception
            ' The failure is wrapped with a fixed tag and reaches the message box in
            ' HostApplicationAfterLogon.
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try

    End Sub

    Private Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As ActApplication) As Boolean
        'Purpose:  Parameterized Menu Items
        'determines if this menu has already been added

        Try
            If Not (ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing) Then
                'we are not gtg till this menu does not exist ( if it is the first time after the start up
                If Not (ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection(urn) Is Nothing) Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try

    End Function

    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As ActApplication)
        'Purpose:  Parameterized Menu Items
        'removes a menu

        Try
            'we are not gtg till this menu does not exist ( if it is the first time after the start up

            If ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus") Is Nothing Then
                Exit Sub
            End If

            ' The command is revoked before the control is looked up, so it is revoked even when
            ' no button is found.
            ACTAPP.RevokeCommand(urn)

            Dim cbChildControl As CommandBarControl

            cbChildControl = ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection(urn)

            ' An urn that starts with GALLANEX: in any casing has those nine characters dropped
            ' before its parent is derived; other urns use their full text.
            If Not cbChildControl Is Nothing Then
                ' The urn needs at least 9 characters, because Substring throws otherwise.
                ' That failure is wrapped below.
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    'this might be an Autogenerated Menu Item, it needs to be removed from the bottom
                    ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(cbChildControl)
                Else
                    ACTAPP.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(cbChildControl)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try

    End Sub

    Private Function GetParentControlURN(ByVal urn As String) As String
        'Purpose:  Parameterized Menu Items
        'Gets the parent controls urn based on the childs urn

        Try
            ' LastIndexOf gives -1 when there is no slash, and Substring with a negative length
            ' throws, which surfaces as the wrapped exception.
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' InString starts True and means outside a qualified run; each qualifier character flips it
    ''' and is itself dropped, and delimiters split only outside a run. For example, a,"b,c",d with
    ''' comma and double quote gives three items: a, b,c and d. The items are MySection objects,
    ''' read through Section, in a one-based Collection.
    ''' </summary>
    Public Shared Function SplitDelimitedLine(ByVal CurrentLine As String, ByVal Delimiter As String, ByVal Qualifier As String) As Collection
        ' ----------------------------------------------------------------
        ' Place all delimited data entries into a collection of strings.
        ' Return the collection of strings.
        ' ----------------------------------------------------------------

        Dim ArrayCount As Integer = 0
        Dim InString As Boolean = True
        Dim CurrentString As String = ""
        Dim MyCharacter As Char
        Dim MyCollection As New Collection

        For NearChar As Integer = 1 To Len(CurrentLine)

            MyCharacter = CChar(Mid(CurrentLine, NearChar, 1))

            Select Case MyCharacter

                ' If Qualifier and Delimiter are the same character, the qualifier case wins
                ' because it is tested first.
                Case CChar(Qualifier)
                    If InString Then
                        InString = False
                    Else
                        InString = True
                    End If

                Case CChar(Delimiter)
                    If InString = True Then

                        MyCollection.Add(New MySection(CurrentString))
                        CurrentString = ""
                        ArrayCount += 1
                    Else
                        CurrentString = CurrentString & MyCharacter
                    End If

                Case Else
                    CurrentString = CurrentString & MyCharacter

            End Select

        Next NearChar

        ' The last segment is added only when the qualifiers balanced; with an odd count the
        ' trailing text is lost. An empty line, or a line ending in a delimiter, still adds one
        ' item with an empty Section.
        If InString = True Then
            MyCollection.Add(New MySection(CurrentString))
        End If

        Return MyCollection

    End Function

    ''' <summary>
    ''' The table must have Contact ContactID, ID and ParentID columns. Each row gets the contact's
    ''' ID twice and the parent's ID as ParentID. Other columns are filled only where a contact
    ''' field descriptor's name matches a column name. HostFramework must already be set by OnLoad.
    ''' </summary>
    Public Sub PopulateGridExTableFromContactList(ByVal dtGridEx As DataTable, ByVal cList As Act.Framework.Contacts.ContactList, ByVal ParentContact As Act.Framework.Contacts.Contact)
        Try

            For i As Integer = 0 To cList.Count - 1
                Dim c As Act.Framework.Contacts.Contact = cList(i)
                Try
                    Dim dr As DataRow = dtGridEx.NewRow

                    dr("Contact ContactID") = c.ID.ToString
                    dr("ID") = c.ID.ToString
                    dr("ParentID") = ParentContact.ID.ToString

                    For Each ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        Try
                            If Not dtGridEx.Columns(ContactFieldDescriptor.Name) Is Nothing Then
                                ' A Nothing field value is stored as DBNull. A failing field shows
                                ' a message and the loop goes on to the next field, so the row is
                                ' still added.
                                If ContactFieldDescriptor.GetValue(c) Is Nothing Then
                                    dr(ContactFieldDescriptor.Name) = DBNull.Value
                                Else
                                    dr(ContactFieldDescriptor.Name) = ContactFieldDescriptor.GetValue(c)
                                End If
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Next

                    dtGridEx.Rows.Add(dr)

                Catch ex As Exception
                    ' A failure for one contact, such as a missing fixed column, skips that row
                    ' and goes on to the next contact.
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/UpgradeTheAssociator"

End Class
