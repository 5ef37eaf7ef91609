' Fills in the display of an attached-record grid, row by row, as the Janus GridEX formats it. For
' each visible cell the data binding left empty, the upper-cased DataMember prefix picks a source:
' the linked contacts, companies or groups, the custom table's own fields, unbound fields of the
' managed entity, or else a field of the record's parent entity. The custom sub-entity behind the
' row is looked up from the row's GUID column the first time a cell needs it, then reused by later
' cells of the same row. Pictures become cell images, memo RTF becomes plain text, and other
' values become text. After the cells, the row may be tinted from an optional colour column.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Util = Gallanex.Common.Utilities

Namespace CustomControls
Partial Public Class AttachedToCustomTable
  Inherits usrAttachedToCustomTable

  ''' <summary>
  ''' Exceptions are logged here rather than thrown, so one failing row does not stop the grid from
  ''' formatting the others.
  ''' </summary>
  Private Sub GridEX_CustomTables_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_CustomTables.FormattingRow

    Try
      ' Only data records are filled; other row types, such as group headers, have no entity
      ' behind them to read.
      If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

        If e.Row.DataRow IsNot Nothing Then
          ' oCE and ccsd cache the row's sub-entity. It is loaded from the RecordGUIDColumnKey
          ' value through ChildEntityManager the first time a cell needs it, so several filled
          ' cells in one row share a single lookup per variable. ccsd is used only by the
          ' custom-table branch; all other branches share oCE.
          Dim oCE As Custom.CustomSubEntityGallanex = Nothing
          Dim ccsd As Custom.CustomSubEntityGallanex = Nothing

          ' Each cell has its own Try, so a failure in one column is logged and the remaining
          ' cells of the row are still filled.
          For Each oCell As Janus.Windows.GridEX.GridEXCell In e.Row.Cells
            Try
              ' Only visible, empty cells are computed, so a bound column that already has data
              ' keeps it. The prefix tests run on the upper-cased DataMember, so 'Contact Phone'
              ' matches 'CONTACT '.
              If oCell.Column.Visible And oCell.Text = String.Empty Then
                If oCell.Column.DataMember.ToUpper.StartsWith("CONTACT ") Then
                  Try
                    ' The whole DataMember, prefix included, goes to
                    ' GetContactFieldDescriptorByANY; a Nothing result leaves the cell empty.
                    Dim oContactFD As MutableEntities.MutableEntityFieldDescriptor = Nothing
                    'Try by field name
                    oContactFD = Contacts.GetContactFieldDescriptorByANY(oCell.Column.DataMember, HostFramework)
                    If oContactFD IsNot Nothing Then
                      ' The descriptor's ACTFieldType picks the display: picture as image, memo as
                      ' converted text, anything else as joined text.
                      Select Case oContactFD.ACTFieldType
                        Case FieldDataType.dtPicture
                          If oCE Is Nothing Then
                            ' The row's GUID cell is turned into a string and parsed. An empty or
                            ' malformed value makes New Guid throw, and the catch below logs it as
                            ' FormatRow:Visible:CONTACT.
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            ' Pictures come only from the first linked contact, scaled by
                            ' CreateThumbNail to the column's BoundImageSize height.
                            If oContactFD.GetValue(oCE.GetContacts()(0)) IsNot Nothing Then
                              Dim bmp As Bitmap = oContactFD.GetValue(oCE.GetContacts()(0))
                              bmp = Util.Images.CreateThumbNail(bmp, oCell.Column.BoundImageSize.Height)
                              oCell.Image = bmp
                              ' These change the button settings of the whole column, not only
                              ' this cell, and are set again for every row that has a picture.
                              oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                              oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                            End If
                          End If
                        Case FieldDataType.dtMemo
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            ' Only the first contact's memo is used; RTF.ConvertRTFtoTXT with
                            ' RTFTextBox turns it into plain text for the cell.
                            If oContactFD.GetValue(oCE.GetContacts()(0)) IsNot Nothing Then
                              oCell.Text = RTF.ConvertRTFtoTXT(oContactFD.GetValue(oCE.GetContacts()(0)), RTFTextBox)
                            End If
                          End If
                        Case Else ' All Other Field types 
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If

                          If oCE IsNot Nothing Then
                            Dim sDisp As String = String.Empty
                            ' Any exception inside the loop is swallowed without logging, so the
                            ' cell then shows whatever was joined before the failure, possibly an
                            ' empty string.
                            Try
                              ' Values of all linked contacts are joined with ', '. A value that
                              ' compares equal to Nothing adds an empty entry, but only once some
                              ' text exists. For values 'A', Nothing, 'C' the result is 'A, , C',
                              ' while Nothing, 'B', Nothing gives 'B, ' because the leading empty
                              ' value is dropped.
                              For Each oContact As Act.Framework.Contacts.Contact In oCE.GetContacts()
                                If Not oContactFD.GetValue(oContact) = Nothing Then
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + DirectCast(oContactFD.GetValue(oContact), Object).ToString
                                Else
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + ""
                                End If
                              Next
                            Catch ex As Exception
                            End Try
                            oCell.Text = sDisp
                          End If
                      End Select

                    End If
                  Catch ex As Exception
                    Util.LogError.Write(ex, "FormatRow:Visible:CONTACT")
                  End Try

                ElseIf oCell.Column.DataMember.ToUpper.StartsWith("COMPANY ") Then
                  Try
                    ' Same steps as the contact branch, applied to the companies linked to the
                    ' row's entity: the first company for pictures and memos, and all companies
                    ' joined with ', ' for other types.
                    Dim oCompanyFD As MutableEntities.MutableEntityFieldDescriptor = Nothing
                    'Try by field name
                    oCompanyFD = Companies.GetCompanyFieldDescriptorByANY(oCell.Column.DataMember, HostFramework)
                    If oCompanyFD IsNot Nothing Then
                      Select Case oCompanyFD.ACTFieldType
                        Case FieldDataType.dtPicture
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            If oCompanyFD.GetValue(oCE.GetCompanies()(0)) IsNot Nothing Then
                              Dim bmp As Bitmap = oCompanyFD.GetValue(oCE.GetCompanies()(0))
                              bmp = Util.Images.CreateThumbNail(bmp, oCell.Column.BoundImageSize.Height)
                              oCell.Image = bmp
                              oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                              oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                            End If
                          End If
                        Case FieldDataType.dtMemo
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            If oCompanyFD.GetValue(oCE.GetCompanies()(0)) IsNot Nothing Then
                              oCell.Text = RTF.ConvertRTFtoTXT(oCompanyFD.GetValue(oCE.GetCompanies()(0)), RTFTextBox)
                            End If
                          End If
                        Case Else ' All Other Field types 
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If

                          If oCE IsNot Nothing Then
                            Dim sDisp As String = String.Empty
                            Try
                              For Each oCompany As Act.Framework.Companies.Company In oCE.GetCompanies()
                                ' Same joining rule as for contacts: 'X', Nothing gives 'X, ', and
                                ' Nothing, 'X' gives 'X'.
                                If Not oCompanyFD.GetValue(oCompany) = Nothing Then
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + DirectCast(oCompanyFD.GetValue(oCompany), Object).ToString
                                Else
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + ""
                                End If
                              Next
                            Catch ex As Exception
                            End Try
                            oCell.Text = sDisp
                          End If
                      End Select

                    End If
                  Catch ex As Exception
                    Util.LogError.Write(ex, "FormatRow:Visible:COMPANY")
                  End Try
                ElseIf oCell.Column.DataMember.ToUpper.StartsWith("GROUP ") Then
                  Try
                    ' Same pattern again for the linked groups, with errors logged under the GROUP
                    ' tag.
                    Dim oGroupFD As MutableEntities.MutableEntityFieldDescriptor = Nothing
                    'Try by field name
                    oGroupFD = Groups.GetGroupFieldDescriptorByANY(oCell.Column.DataMember, HostFramework)
                    If oGroupFD IsNot Nothing Then
                      Select Case oGroupFD.ACTFieldType
                        Case FieldDataType.dtPicture
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            If oGroupFD.GetValue(oCE.GetGroups()(0)) IsNot Nothing Then
                              Dim bmp As Bitmap = oGroupFD.GetValue(oCE.GetGroups()(0))
                              bmp = Util.Images.CreateThumbNail(bmp, oCell.Column.BoundImageSize.Height)
                              oCell.Image = bmp
                              oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                              oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                            End If
                          End If
                        Case FieldDataType.dtMemo
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If oCE IsNot Nothing Then
                            If oGroupFD.GetValue(oCE.GetGroups()(0)) IsNot Nothing Then
                              oCell.Text = RTF.ConvertRTFtoTXT(oGroupFD.GetValue(oCE.GetGroups()(0)), RTFTextBox)
                            End If
                          End If
                        Case Else ' All Other Field types
                          If oCE Is Nothing Then
                            oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If

                          If oCE IsNot Nothing Then
                            Dim sDisp As String = String.Empty
                            Try
                              For Each oGroup As Act.Framework.Groups.Group In oCE.GetGroups()
                                If Not oGroupFD.GetValue(oGroup) = Nothing Then
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + DirectCast(oGroupFD.GetValue(oGroup), Object).ToString
                                Else
                                  sDisp = IIf(sDisp = String.Empty, "", sDisp & ", ") + ""
                                End If
                              Next
                            Catch ex As Exception
                            End Try
                            oCell.Text = sDisp
                          End If
                      End Select

                    End If
                  Catch ex As Exception
                    Util.LogError.Write(ex, "FormatRow:Visible:GROUP")
                  End Try
                ElseIf oCell.Column.DataMember.ToUpper.StartsWith(Me.ACTCustomTable & " ") Then
                  If oCell.Text = String.Empty Then
                    If ccsd Is Nothing Then
                      ' This lookup and the descriptor below sit outside any branch Try, so a bad
                      ' GUID here is logged by the per-cell catch under FormatRow.
                      ccsd = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                    End If
                    ' The field key is everything after the first space: 'MYTABLE Status Date'
                    ' gives 'Status Date', which GetFieldDescriptorByANYString resolves against
                    ' ChildEntityManager.
                    Dim cfdCCSD As MutableEntities.MutableEntityFieldDescriptor = Custom.CustomSubEntity.GetFieldDescriptorByANYString(oCell.Column.DataMember.Substring(oCell.Column.DataMember.IndexOf(" ") + 1), ChildEntityManager)

                    If cfdCCSD IsNot Nothing Then
                      Select Case cfdCCSD.ACTFieldType
                        Case FieldDataType.dtPicture
                          If ccsd Is Nothing Then
                            ccsd = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If ccsd IsNot Nothing Then
                            If cfdCCSD.GetValue(ccsd) IsNot Nothing Then
                              ' Unlike the linked-entity branches, the Bitmap constructor
                              ' stretches the picture to the column's full BoundImageSize, width
                              ' and height, without keeping proportions.
                              oCell.Image = New Bitmap(cfdCCSD.GetValue(ccsd), oCell.Column.BoundImageSize)
                              oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                              oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                            End If
                          End If
                        Case FieldDataType.dtMemo
                          If ccsd Is Nothing Then
                            ccsd = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If ccsd IsNot Nothing Then
                            If cfdCCSD.GetValue(ccsd) IsNot Nothing Then
                              oCell.Text = RTF.ConvertRTFtoTXT(cfdCCSD.GetValue(ccsd), RTFTextBox)
                            End If
                          End If
                        Case Else
                          If ccsd Is Nothing Then
                            ccsd = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                          End If
                          If ccsd IsNot Nothing Then
                            If cfdCCSD.GetValue(ccsd) IsNot Nothing Then
                              ' The returned value is converted implicitly to String for the cell.
                              oCell.Text = cfdCCSD.GetValue(ccsd)
                            End If
                          End If
                      End Select
                    End If
                  End If
                ElseIf oCell.Column.DataMember.ToUpper.StartsWith(Me.EntityManager.ManagedEntity.Name.ToUpper & " ") Then
                  Try
                    ' Only unbound columns are filled here; a bound column's value comes from the
                    ' data source. The field is found by alias from the text after the first
                    ' space, looked up in ChildEntityManager.
                    If oCell.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Unbound Then
                      Dim fe As MutableEntities.MutableEntityFieldDescriptor
                      'Custom Fields 
                      fe = Custom.CustomSubEntity.GetFieldDescriptorByAlias(oCell.Column.DataMember.Substring(oCell.Column.DataMember.IndexOf(" ") + 1), ChildEntityManager)

                      If fe IsNot Nothing Then
                        Select Case fe.ACTFieldType
                          Case FieldDataType.dtPicture
                            If oCE Is Nothing Then
                              oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                            End If
                            If oCE IsNot Nothing Then
                              If fe.GetValue(oCE) IsNot Nothing Then
                                oCell.Image = New Bitmap(fe.GetValue(oCE), oCell.Column.BoundImageSize)
                                oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                                oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                              End If
                            End If
                          Case FieldDataType.dtMemo
                            If oCE Is Nothing Then
                              oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                            End If
                            If oCE IsNot Nothing Then
                              If fe.GetValue(oCE) IsNot Nothing Then
                                oCell.Text = RTF.ConvertRTFtoTXT(fe.GetValue(oCE), RTFTextBox)
                              End If
                            End If
                          Case Else
                            If oCE Is Nothing Then
                              oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                            End If
                            If oCE IsNot Nothing Then
                              ' The value is assigned without a Nothing check, unlike the picture
                              ' and memo cases above it.
                              oCell.Text = fe.GetValue(oCE)
                            End If

                        End Select
                      End If
                    End If
                  Catch ex As Exception
                    Util.LogError.Write(ex, "FormatRow:Visible:ENTITY:UnBound")
                  End Try

                Else
                  'Must Be Parent  

                  If oCE Is Nothing Then
                    Try
                      ' This lookup has its own silent catch, so a missing or malformed GUID
                      ' leaves oCE as Nothing and the cell is skipped with no log entry.
                      oCE = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(DirectCast(e.Row.DataRow(RecordGUIDColumnKey).ToString, String)), ChildEntityManager)
                    Catch ex As Exception
                    End Try
                  End If

                  If oCE IsNot Nothing Then
                    Dim sParentID As String = String.Empty
                    Dim sParentEntityName As String = String.Empty

                    ' ParentEntityID and ParentEntityName are read through descriptors from
                    ' Me.EntityManager, not ChildEntityManager. Each descriptor is fetched twice:
                    ' once for the Nothing test and once for the value.
                    If Not Custom.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(oCE) Is Nothing Then sParentID = Custom.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(oCE).ToString
                    If Not Custom.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(oCE) Is Nothing Then sParentEntityName = Custom.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(oCE)
                    ' A record missing either value has no parent, and its cell stays empty.
                    If sParentID = String.Empty Or sParentEntityName = String.Empty Then
                      'NO Parent
                    Else

                      ' The parent's own entity manager is obtained by its name. The parent record
                      ' is then loaded by the stored ID, which must parse as a GUID or the
                      ' per-cell catch logs the failure.
                      Dim emParent As  _
                        CustomEntities.CustomSubEntityManager(Of Custom.CustomSubEntityGallanex) _
                        = Custom.CustomSubEntity.GetEntityManager(HostFramework, sParentEntityName)
                      Dim oCEParent As Custom.CustomSubEntityGallanex = Custom.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(sParentID), emParent)

                      If oCEParent IsNot Nothing Then
                        ' The alias is the DataMember with the upper-cased parent name and a space
                        ' removed: for parent 'Project', 'PROJECT Status' becomes 'Status'.
                        ' Replace is case-sensitive and removes every occurrence, so the prefix
                        ' must already be upper case in the DataMember.
                        Dim fdParent As MutableEntities.MutableEntityFieldDescriptor = Custom.CustomSubEntity.GetFieldDescriptorByAlias(oCell.Column.DataMember.Replace(sParentEntityName.ToUpper & " ", ""), emParent)
                        If fdParent IsNot Nothing Then
                          Select Case fdParent.ACTFieldType
                            Case FieldDataType.dtPicture
                              If fdParent.GetValue(oCEParent) IsNot Nothing Then
                                ' Stretched to the full BoundImageSize, as in the custom-table
                                ' branch.
                                oCell.Image = New Bitmap(fdParent.GetValue(oCEParent), oCell.Column.BoundImageSize)
                                oCell.Column.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.ImagePicker
                                oCell.Column.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always
                              End If
                            Case FieldDataType.dtMemo
                              ' Memo RTF is converted to plain text with the same RTFTextBox used
                              ' by the other branches.
                              If fdParent.GetValue(oCEParent) IsNot Nothing Then oCell.Text = RTF.ConvertRTFtoTXT(fdParent.GetValue(oCEParent), RTFTextBox)
                            Case Else
                              If Not fdParent.GetValue(oCEParent) Is Nothing Then
                                oCell.Text = fdParent.GetValue(oCEParent)

                              End If
                          End Select


                        End If

                      End If
                    End If
                  End If
                End If
              End If
            Catch ex As Exception
              ' The generic FormatRow tag covers failures from the custom-table and parent
              ' branches, which have no Try of their own, and from the GUID parse of the parent
              ' record.
              Util.LogError.Write(ex, "FormatRow")
            End Try
          Next
          Try
            ' Row colouring is optional. It runs only when the grid table has a
            ' ColorInListColumnKey column and the row's value there is neither DBNull nor 0.
            If Not e.Row.Table.Columns(ColorInListColumnKey) Is Nothing Then
              If e.Row.DataRow(ColorInListColumnKey) IsNot System.DBNull.Value Then
                If e.Row.DataRow(ColorInListColumnKey) <> 0 Then
                  ' The stored integer is read as ARGB: -65536 (0xFFFF0000) gives opaque red. A
                  ' value such as 255 has a zero alpha byte and gives a fully transparent blue.
                  Dim oColor As Color = Color.FromArgb(e.Row.DataRow(ColorInListColumnKey))
                  ' An existing row style gets the colour as its text colour. When the row has no
                  ' style, a new one is created with the colour as its background.
                  If Not e.Row.RowStyle Is Nothing Then
                    e.Row.RowStyle.ForeColor = oColor
                  Else
                    Dim gs As New Janus.Windows.GridEX.GridEXFormatStyle
                    gs.BackColor = oColor
                    e.Row.RowStyle = gs
                  End If
                End If
              End If
            End If

          Catch ex As Exception
            ' A failure here, such as a value that is not numeric, is logged and leaves the row
            ' uncoloured without affecting the cells already filled.
            Util.LogError.Write(ex, "FormatRow:ColorInListColumnKey")
          End Try

        End If
      End If
    Catch ex As Exception
      ' This outer catch handles failures outside the per-cell and colour blocks, such as reading
      ' e.Row.DataRow, and logs them under GridEX1_FormattingRow.
      Util.LogError.Write(ex, "GridEX1_FormattingRow")
    End Try

  End Sub


End Class
End Namespace
