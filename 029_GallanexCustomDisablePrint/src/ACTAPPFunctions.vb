Imports Act.UI

Public Class ACTAPPFunctions

	''' <summary>
	''' Withdraws the command with this URN only when it appears on the "Connected Menus" bar.
	''' Otherwise nothing changes.
	''' </summary>
	Public Shared Sub MonitorMenuItemRevoke(ByVal URN As String, ByVal ACTAPP As Act.UI.ActApplication)
		Try

			If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
				'assume ACT! 11
			Else

				'see if there is a existing menu item
				Dim CurrentMenu As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(URN)
				If CurrentMenu Is Nothing Then Exit Sub
				'remove

				ACTAPP.RevokeCommand(URN)


			End If
		Catch ex As Exception
			' Failures are rethrown wrapped, with the original kept as the inner exception.
			Throw New Exception("ACTAPPFunctions:MonitorMenuItem", ex)

		End Try
	End Sub


	''' <summary>
	''' Hiding keeps the item, so ShowMenuItem can make it visible again by the same URN.
	''' </summary>
	Public Shared Sub HideMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)

		Try

			If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
				'assume ACT! 11
			Else

				'see if there is a existing menu item
				Dim CurrentMenu As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
				If CurrentMenu Is Nothing Then Exit Sub

				CurrentMenu.IsVisible = False


			End If
		Catch ex As Exception
			Throw New Exception("ACTAPPFunctions:HideMenuItem", ex)

		End Try

	End Sub

	''' <summary>
	''' Use to get a control based on its name
	''' </summary>
	''' <param name="ControlName">Name of control</param>
	''' <param name="CurrentControl">current control</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function FindControl(ByVal ControlName As String, _
									   ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control

		Try

			'Search all controls directly on control
			Dim tmpCtrl As Windows.Forms.Control


			' Depth-first: each child and then its descendants are searched before the next
			' sibling. Names compare case-insensitively, so "btnPrint" matches "BTNPRINT".
			For Each tmpCtrl In CurrentControl.Controls

				'If control found, return it
				If tmpCtrl.Name.ToUpper = ControlName.ToUpper Then
					Return tmpCtrl
				End If

				'Find any nested controls
				tmpCtrl = FindControl(ControlName, tmpCtrl)

				If tmpCtrl IsNot Nothing Then Return tmpCtrl

			Next

		Catch ex As Exception
			Throw ex
		End Try

		' Nothing means no descendant has that name. CurrentControl itself is never tested.
		Return Nothing

	End Function

	''' <summary>
	''' Unlike HideMenuItem, any error here is swallowed, so this never throws.
	''' </summary>
	Public Shared Sub ShowMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)

		Try

			If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
				'assume ACT! 11
			Else

				'see if there is a existing menu item
				Dim CurrentMenu As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
				If CurrentMenu Is Nothing Then Exit Sub

				CurrentMenu.IsVisible = True


			End If
		Catch ex As Exception


		End Try

	End Sub


End Class
