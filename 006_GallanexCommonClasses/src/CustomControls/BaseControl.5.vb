' Writes the value in the editor chosen by the field's data type back onto the Act record, and
' handles the control's events and border painting. SetValue works in two stages. First it reads
' one editor into setv according to ActFieldDataType, and may also write a Description taken from
' the pick list. Then it passes setv to DBFieldDescriptor, and TableTypeActive decides which
' record receives it. Errors are shown in a message box and logged. The event handlers pass editor
' changes on as control events, hook the form's closing and shown events when the control is
' hosted in the sub-entity edit form, and draw the border, keeping the rounded path in fields.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.MutableEntities
Imports Act.Shared.ComponentModel
Imports Act.UI
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes.CustomControls.Designer
Imports Act.Framework.Customization
Imports Gallanex.Common.Utilities

Namespace CustomControls
Partial Public Class BaseControl
    Inherits UserControl
    Implements IHostControlBoundComponent

    ''' <summary>
    ''' Turns the editor contents into a value for the bound field and stores it on the record the
    ''' active table points at. Only the inner Try blocks swallow their errors. Any other exception
    ''' stops the write and reaches the outer Catch.
    ''' </summary>
    Private Sub SetValue()

        Try

            ' In the designer there is no bound record or host, so nothing is read or written.
            If DesignMode Then Exit Sub

            ' setv stays Nothing for codes 14 and 102 and for any code with no Case below, so the
            ' write stage stores Nothing for them.
            Dim setv As Object = Nothing

            Select Case ActFieldDataType

                ' These codes read the date editor. An editor value of Date.MinValue becomes
                ' Nothing, so the field is cleared rather than set to that earliest date.
                Case CType(11, Act.Framework.Database.FieldDataType), CType(12, Act.Framework.Database.FieldDataType)
                    setv = DateEdit1.DateTime
                    If setv = Date.MinValue Then setv = Nothing
                ' Same reading as the codes above, in a separate Case that gives an identical
                ' result.
                Case CType(10, Act.Framework.Database.FieldDataType), CType(13, Act.Framework.Database.FieldDataType)
                    setv = DateEdit1.DateTime
                    If setv = Date.MinValue Then setv = Nothing

                ' Code 15 writes Nothing whatever the editors hold.
                Case CType(15, Act.Framework.Database.FieldDataType)
                    setv = Nothing
                Case CType(1, Act.Framework.Database.FieldDataType)
                    ' In multi-select mode every comma in the checked items' text becomes a
                    ' semicolon, so "Red, Blue" is stored as "Red; Blue".
                    If isMultiSelect Then
                        setv = (CheckedComboBoxEdit1.Text).Replace(",", ";")
                    Else
                        If hasPickList Then
                            ' With a pick list the stored value is the lookup's EditValue, not its
                            ' display text.
                            setv = LookUpEdit1.EditValue
                            ' This Try only writes the companion description field. Any failure
                            ' here is swallowed, including when no row is selected and .Row is
                            ' read on Nothing, so the main value is still written below.
                            Try
                                ' Runs only when a description field name is set and the lookup's
                                ' data has a Description column.
                                If Not String.IsNullOrEmpty(FieldNameDescription) Then
                                    If DirectCast(LookUpEdit1.GetSelectedDataRow(), System.Data.DataRowView).Row.Table.Columns("Description") IsNot Nothing Then
                                        ' asv is the selected row's Description text. It goes to
                                        ' the field DBFieldDescriptorDescription describes, on a
                                        ' record chosen by the active table much as in the main
                                        ' write below.
                                        Dim asv = CType(DirectCast(LookUpEdit1.GetSelectedDataRow(), System.Data.DataRowView).Row("Description"), String)


                                        Select Case TableTypeActive
                                            Case ACTData.ACTTableName.LST_CONTACT
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    DBFieldDescriptorDescription.SetValue(EntityBindingSource.Current, asv)
                                                End If
                                            Case ACTData.ACTTableName.LST_OPPORTUNITY
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                                        DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentOpportunity, asv)

                                                        ' Only the probability column saves the opportunity
                                                        ' with Update at this point.
                                                        If ColumnName = "PROBABILITYPCT" Then
                                                            HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                        End If

                                                    End If
                                                End If
                                            Case ACTData.ACTTableName.LST_COMPANY
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    DBFieldDescriptorDescription.SetValue(EntityBindingSource.Current, asv)
                                                End If
                                            Case ACTData.ACTTableName.LST_GROUP
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                                        DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentGroup, asv)
                                                    End If
                                                End If
                                            Case ACTData.ACTTableName.TBL_CUSTOM
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    DBFieldDescriptorDescription.SetValue(EntityBindingSource.Current, asv)
                                                End If

                                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                                If DBFieldDescriptorDescription IsNot Nothing Then

                                                    ' Columns whose upper-cased name starts with
                                                    ' "ACTIVITY " belong to the activity itself. The
                                                    ' template is preferred, and the activity is used
                                                    ' only when there is no template.
                                                    If ColumnName.ToUpper.StartsWith("ACTIVITY ") Then
                                                        If ActivityTemplate IsNot Nothing Then
                                                            DBFieldDescriptorDescription.SetValue(ActivityTemplate, asv)
                                                        Else
                                                            If Activity IsNot Nothing Then DBFieldDescriptorDescription.SetValue(Activity, asv)
                                                        End If
                                                    Else
                                                        DBFieldDescriptorDescription.SetValue(EntityBindingSource.Current, asv)
                                                    End If

                                                End If

                                            Case ACTData.ACTTableName.TBL_GROUP
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                                        DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentGroup, asv)
                                                    End If
                                                End If
                                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                                        DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentOpportunity, asv)

                                                        If ColumnName = "PROBABILITYPCT" Then
                                                            HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                        End If
                                                    End If
                                                End If
                                            Case ACTData.ACTTableName.TBL_CONTACT
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentContact, asv)
                                                End If
                                            Case ACTData.ACTTableName.TBL_COMPANY
                                                If DBFieldDescriptorDescription IsNot Nothing Then
                                                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                                        DBFieldDescriptorDescription.SetValue(HostApplication.ApplicationState.CurrentCompany, asv)
                                                    End If

                                                End If
                                            ' Notes, history, attachments, products and
                                            ' associations get no description write.
                                            Case ACTData.ACTTableName.TBL_NOTE

                                            Case ACTData.ACTTableName.TBL_HISTORY

                                            Case ACTData.ACTTableName.TBL_ATTACHMENT

                                            Case ACTData.ACTTableName.TBL_PRODUCTS

                                            Case ACTData.ACTTableName.TBL_ASSOCIATIONS

                                        End Select

                                        ' After any description write the binding source's current
                                        ' record is saved, even when the description went to the
                                        ' current opportunity, group or company.
                                        If DBFieldDescriptorDescription IsNot Nothing Then
                                            EntityBindingSource.Current.Update()
                                        End If


                                    End If
                                End If
                            Catch ex As Exception

                            End Try


                            Try
                                ' Runs for every pick-list value, with or without a description.
                                ' setv is passed as a string to UpdateTabControlPage, and its
                                ' errors are swallowed so they cannot stop the write.
                                UpdateTabControlPage(CType(setv, String))
                            Catch ex As Exception

                            End Try

                        Else

                            ' File and folder pickers keep their path in the hyperlink editor.
                            If TextBoxType = CustomControls.TextBoxType.FilePicker Then
                                setv = Me.HyperLinkEdit1.Text
                            ElseIf TextBoxType = CustomControls.TextBoxType.FolderPicker Then
                                setv = Me.HyperLinkEdit1.Text
                            Else
                                Dim s As String
                                ' Multi-line fields read the plain TextBox1. Single-line fields
                                ' read TextEdit1.
                                If MultiLine = True Then
                                    s = Me.TextBox1.Text
                                    setv = s
                                Else
                                    s = Me.TextEdit1.Text
                                    setv = s

                                    ' When a mask is set, the value comes from EditValue rather
                                    ' than from the displayed, formatted text.
                                    If TextEdit1.Properties.Mask.EditMask <> "" Then setv = TextEdit1.EditValue
                                End If
                            End If

                        End If
                    End If
                Case CType(17, Act.Framework.Database.FieldDataType)
                    ' Code 17 reads the hyperlink editor when UsePhoneHyperLink is set. Otherwise
                    ' it follows the single-line rule above, mask included.
                    If UsePhoneHyperLink Then
                        setv = HyperLinkEdit1.Text
                    Else
                        setv = TextEdit1.Text
                        If TextEdit1.Properties.Mask.EditMask <> "" Then setv = TextEdit1.EditValue
                    End If
                Case CType(9, Act.Framework.Database.FieldDataType)
                    If ShowAsPercentage Then
                        ' The culture's percent symbol is stripped and the rest is divided by 100,
                        ' so "25%" is stored as 0.25. A lone "." or nothing left counts as 0. Text that is still
                        ' not numeric throws, and nothing is written.
                        If TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.PercentSymbol, "") = "." OrElse TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.PercentSymbol, "") = "" Then
                            setv = 0D
                        Else
                            setv = Convert.ToDecimal(TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.PercentSymbol, "") / 100)
                        End If
                    Else
                        ' Without percentage display, the culture's currency symbol is stripped
                        ' first. A lone "." or empty text gives 0, and anything else goes through
                        ' Convert.ToDecimal. In an en-US culture "$12.50" becomes 12.50, and
                        ' non-numeric text throws into the outer Catch, so nothing is written.
                        If TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol, "") = "." Then
                            setv = 0D
                        Else
                            If TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol, "") = "" Then
                                setv = CType(0, Decimal)
                            Else

                                setv = Convert.ToDecimal(TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol, ""))
                            End If
                        End If
                    End If
                ' Code 7 stores the lookup's EditValue when there is a pick list. Otherwise the
                ' editor value is converted to Int32, and an editor value of Nothing gives 0.
                Case CType(7, Act.Framework.Database.FieldDataType)
                    If hasPickList Then
                        setv = LookUpEdit1.EditValue

                    Else
                        If (TextEdit1.EditValue IsNot Nothing) Then
                            setv = Convert.ToInt32(TextEdit1.EditValue)

                        Else
                            setv = 0
                        End If
                    End If
                ' Code 5 always reads TextBox1, whatever MultiLine is set to.
                Case CType(5, Act.Framework.Database.FieldDataType)
                    setv = TextBox1.Text
                ' Codes 16 and 6 both read the hyperlink editor's text.
                Case CType(16, Act.Framework.Database.FieldDataType)
                    setv = HyperLinkEdit1.Text
                Case CType(8, Act.Framework.Database.FieldDataType)
                    ' Code 8 checks the stripped text only for a lone ".". Otherwise EditValue is
                    ' converted, and Convert.ToDecimal turns Nothing into 0.
                    If TextEdit1.Text.Replace(Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencySymbol, "") = "." Then
                        setv = 0D
                    Else
                        setv = Convert.ToDecimal(TextEdit1.EditValue)
                    End If

                ' These codes store TextEdit1's raw text, with no mask or symbol handling.
                Case CType(2, Act.Framework.Database.FieldDataType), CType(3, Act.Framework.Database.FieldDataType), CType(4, Act.Framework.Database.FieldDataType)
                    setv = TextEdit1.Text
                ' Codes 14 and 102 assign nothing, so setv stays Nothing.
                Case CType(14, Act.Framework.Database.FieldDataType)

                Case CType(102, Act.Framework.Database.FieldDataType)

                Case CType(6, Act.Framework.Database.FieldDataType)
                    setv = HyperLinkEdit1.Text
                ' Code 0 reads the check state. Only Checked gives True, so Unchecked and
                ' Indeterminate both store False.
                Case CType(0, Act.Framework.Database.FieldDataType)
                    If Me.isChecked = CheckState.Checked Then
                        setv = True
                    Else
                        setv = False
                    End If

            End Select

            ' A write needs a descriptor that is not read-only. Otherwise the only write possible
            ' is the organizer change in the Else branch.
            If DBFieldDescriptor IsNot Nothing AndAlso Not DBFieldDescriptor.IsReadOnly Then 'Handles normal notes field setting
                Select Case TableTypeActive
                    ' Contacts shown in a list write to the binding source's current record and
                    ' save it at once with Update.
                    Case ACTData.ACTTableName.LST_CONTACT
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                If EntityBindingSource.Current IsNot Nothing Then
                                    DBFieldDescriptor.SetValue(EntityBindingSource.Current, setv)
                                    CType(EntityBindingSource.Current, MutableEntity).Update()
                                End If
                            End If
                        End If
                    ' Opportunity writes go to the host's current opportunity. Only the
                    ' probability column is saved with Update here; other columns are just set.
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        If DBFieldDescriptor IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, setv)

                                If ColumnName = "PROBABILITYPCT" Then
                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                End If

                            End If
                        End If

                    Case ACTData.ACTTableName.LST_COMPANY
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                If EntityBindingSource.Current IsNot Nothing Then
                                    DBFieldDescriptor.SetValue(EntityBindingSource.Current, setv)
                                    CType(EntityBindingSource.Current, MutableEntity).Update()
                                End If
                            End If
                        End If
                    ' Group writes set the current group without calling Update.
                    Case ACTData.ACTTableName.LST_GROUP
                        If DBFieldDescriptor IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, setv)
                            End If
                        End If


                    Case ACTData.ACTTableName.TBL_CONTACT
                        ' When the parent table is also contacts, nothing is written for this
                        ' field.
                        If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT Then


                        Else
                            If DBFieldDescriptor IsNot Nothing Then
                                ' Otherwise the value goes to the host's current contact, with no
                                ' Update here.
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, setv)
                            End If
                        End If

                    ' Company, group and opportunity writes target the host's current record of
                    ' that kind and are skipped when there is none.
                    Case ACTData.ACTTableName.TBL_COMPANY
                        If DBFieldDescriptor IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, setv)
                            End If
                        End If


                    Case ACTData.ACTTableName.TBL_GROUP
                        If DBFieldDescriptor IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, setv)
                            End If
                        End If

                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        If DBFieldDescriptor IsNot Nothing Then
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                DBFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, setv)
                                If ColumnName = "PROBABILITYPCT" Then
                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                End If
                            End If
                        End If


                    ' Custom-table fields are set on the binding source's current record, with no
                    ' Update call here.
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                If EntityBindingSource.Current IsNot Nothing Then
                                    DBFieldDescriptor.SetValue(EntityBindingSource.Current, setv)
                                End If
                            End If
                        End If
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        If DBFieldDescriptor IsNot Nothing Then
                            ' Same rule as the description write: "ACTIVITY " columns go to the
                            ' template first, and to the activity only when there is no template.
                            If ColumnName.ToUpper.StartsWith("ACTIVITY ") Then
                                If ActivityTemplate IsNot Nothing Then
                                    DBFieldDescriptor.SetValue(ActivityTemplate, setv)
                                Else
                                    If Activity IsNot Nothing Then
                                        DBFieldDescriptor.SetValue(Activity, setv)

                                    End If
                                End If
                            Else
                                ' Other activity columns go to the binding source's current record
                                ' when there is one.
                                If EntityBindingSource.Current IsNot Nothing Then
                                    DBFieldDescriptor.SetValue(EntityBindingSource.Current, setv)
                                End If

                            End If
                        End If
                    ' Notes, history, attachments, products and associations are not written by
                    ' this control.
                    Case ACTData.ACTTableName.TBL_NOTE

                    Case ACTData.ACTTableName.TBL_HISTORY

                    Case ACTData.ACTTableName.TBL_ATTACHMENT

                    Case ACTData.ACTTableName.TBL_PRODUCTS

                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS

                End Select

            Else
                ' With no writable descriptor, only "Scheduled For" is handled. The selected
                ' lookup item's ID is taken as the accessor GUID, the matching calendar delegate
                ' grantor becomes the organizer, and the template, or failing that the activity,
                ' is saved with Update.
                If ACTField = "Scheduled For" Then
                    ' Scheduled for. Must be done here
                    Dim cal As Act.Framework.CalendarDelegates.CalendarDelegateGrantor
                    Dim grant As Guid
                    If ActivityTemplate IsNot Nothing Then
                        ' The new Guid is replaced at once by the lookup ID, read late-bound from
                        ' EditValue. If there is no ID or it does not convert to Guid, the outer
                        ' Catch reports the error.
                        grant = New Guid
                        grant = CType(LookUpEdit1.EditValue.ID, Guid)
                        cal = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(grant)
                        ActivityTemplate.Organizer = cal
                        ActivityTemplate.Update()
                    Else
                        If Activity IsNot Nothing Then
                            grant = New Guid
                            grant = CType(LookUpEdit1.EditValue.ID, Guid)
                            cal = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(grant)
                            Activity.Organizer = cal
                            Activity.Update()
                        Else
                            'no org
                        End If
                    End If



                End If


            End If

            Exit Sub



        Catch ex As Exception
            ' Errors are both shown to the user and logged under the method's tag.
            MessageBox.Show("Error in SetValue: " & ex.Message)
            LogError.Write(ex, "BaseControl:SetValue")
        End Try

    End Sub

    ''' <summary>
    ''' Form closing and shown handlers are attached only when the control sits inside
    ''' frmSubEntityItemEditGallanex.
    ''' </summary>
    Private Sub MyBase_ParentChanged() Handles Me.ParentChanged
        Try

            ' Without a parent form nothing is attached.
            If Me.ParentForm IsNot Nothing Then
                If TypeOf FindForm() Is frmSubEntityItemEditGallanex Then

                    ' The targets are this class's FormClosing and FormOpened. Shown fires after
                    ' the form is first displayed.
                    AddHandler ParentForm.FormClosing, AddressOf FormClosing
                    AddHandler ParentForm.Shown, AddressOf FormOpened

                End If

            Else

            End If


        Catch ex As Exception
            LogError.Write(ex, "BaseControl:MyBase_ParentChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Exposes GetValue under a public name and adds no other work.
    ''' </summary>
    Public Sub UpdateValue()
        GetValue()
    End Sub

    ''' <summary>
    ''' The control that shows the bound field in the host's layout.
    ''' </summary>
    Public Property HostControl() As Control Implements IHostControlBoundComponent.HostControl

    ''' <summary>
    ''' A change typed in the text editors is passed on as TxtChanged and EditValueChanged, so that
    ''' forms recalculate what depends on the field.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged, TextEdit1.TextChanged
        ' TxtChanged is raised before EditValueChanged, so its handlers run first.
        RaiseEvent TxtChanged(Me, e)
        RaiseEvent EditValueChanged(Me, e)
    End Sub

    ''' <summary>
    ''' A date is taken when the date editor is left.
    ''' </summary>
    Private Sub DateEdit1_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles DateEdit1.LostFocus
        ' Leaving the editor raises EditValueChanged even when the date did not change.
        RaiseEvent EditValueChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Changes to the control's own Text, such as the path set by the picker button, are reported
    ''' as ValChanged.
    ''' </summary>
    Private Sub BaseControl_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        RaiseEvent ValChanged(Me, e)
    End Sub

    ''' <summary>
    ''' The "..." button picks a file or a folder for the picker text box types.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Other text box types ignore the click. A cancelled dialog leaves Text unchanged, so
        ' ValChanged is not raised.
        Select Case _textBoxType
            Case TextBoxType.FilePicker
                Using dlg As New OpenFileDialog()
                    If dlg.ShowDialog(Me) = DialogResult.OK Then Me.Text = dlg.FileName
                End Using
            Case TextBoxType.FolderPicker
                Using dlg As New FolderBrowserDialog()
                    If dlg.ShowDialog(Me) = DialogResult.OK Then Me.Text = dlg.SelectedPath
                End Using
        End Select
    End Sub

    ''' <summary>
    ''' Draws the border that ImpactBorderStyle names. The rounded path is kept until the size or
    ''' the corner diameter changes.
    ''' </summary>
    Private Sub BaseControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim rc As Rectangle = Me.ClientRectangle
        ' One pixel comes off the width and height so that lines drawn on Right and Bottom stay
        ' inside the client area.
        rc.Width -= 1
        rc.Height -= 1
        ' A focused control uses the pressed-button border colour. The pen is at least 1 pixel
        ' wide even when BorderSize is 0 or negative.
        Using borderPen As New Pen(If(isFocused, ProfessionalColors.ButtonPressedBorder, BorderColor), System.Math.Max(1, BorderSize))
            Select Case Me.ImpactBorderStyle
                Case ImpactBorderStyle.Underline
                    e.Graphics.DrawLine(borderPen, 0, rc.Bottom, rc.Right, rc.Bottom)
                Case ImpactBorderStyle.Classic
                    ' Classic always draws gray, so focus does not change its colour.
                    borderPen.Color = Color.Gray
                    e.Graphics.DrawRectangle(borderPen, rc)
                Case ImpactBorderStyle.Rounded
                    ' The path is rebuilt only when the rectangle or CornerDiameter differs from
                    ' the values kept with it, and the old path is disposed first.
                    If _roundedPath Is Nothing OrElse _roundedPathRect <> rc OrElse _roundedPathRadius <> CornerDiameter Then
                        If _roundedPath IsNot Nothing Then _roundedPath.Dispose()
                        _roundedPath = New Drawing2D.GraphicsPath()
                        ' The arc size is twice CornerDiameter, capped by the shorter side and
                        ' never below 1. For a 200 by 30 control rc is 199 by 29, so
                        ' CornerDiameter 8 gives d = 16 and CornerDiameter 20 gives d = 29.
                        Dim d As Integer = System.Math.Max(1, System.Math.Min(CornerDiameter * 2, System.Math.Min(rc.Width, rc.Height)))
                        ' The four arcs run clockwise from the top-left corner. The straight edges
                        ' join consecutive arcs, and CloseFigure joins the last arc back to the
                        ' first.
                        _roundedPath.AddArc(rc.X, rc.Y, d, d, 180, 90)
                        _roundedPath.AddArc(rc.Right - d, rc.Y, d, d, 270, 90)
                        _roundedPath.AddArc(rc.Right - d, rc.Bottom - d, d, d, 0, 90)
                        _roundedPath.AddArc(rc.X, rc.Bottom - d, d, d, 90, 90)
                        _roundedPath.CloseFigure()
                        _roundedPathRect = rc
                        _roundedPathRadius = CornerDiameter
                    End If
                    ' Anti-aliasing is turned on only for the rounded style.
                    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    e.Graphics.DrawPath(borderPen, _roundedPath)
                Case ImpactBorderStyle.NoBorder, ImpactBorderStyle.Indicator
                    ' NoBorder draws a rectangle only while focused. Indicator draws nothing here.
                    If isFocused AndAlso Me.ImpactBorderStyle = ImpactBorderStyle.NoBorder Then e.Graphics.DrawRectangle(borderPen, rc)
                Case Else
                    ' Any other style falls back to a plain rectangle in the pen's colour.
                    e.Graphics.DrawRectangle(borderPen, rc)
            End Select
        End Using
    End Sub


End Class
End Namespace
