' Exposes the view's grid state and its sub-item data to callers, and turns grid and UI choices
' into query inputs. Row, selection and position read straight from the wrapped GridEX, and Count
' reads the binding source. FilterText turns the filter panels' SQL where-string into a shorter
' display string. The sub-item data set can be read or filled from an XML file. SortCriteriaACT
' and FilterCriteriaACT build framework sort and filter arrays, and FilterCriteriaACT writes a
' fallback date field back into the view preferences.
Imports Act.Framework.CustomEntities

'Common Class
Imports Gallanex.Common.Classes.CustomSubEntityGallanex
Imports Gallanex.Common.Classes.CustomEntityGallanex
Imports Gallanex.Common.Classes.CommonFunctions
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Imports Janus.Windows.GridEX
Imports gSearchTools
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.EntityReportCriteria
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports System.Drawing
Imports System.IO

Imports System.Data
Imports System.Linq
Imports System.Windows.Forms
Imports gExtension
Imports gData
Imports DevExpress.XtraPrinting

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Friend Shared VirtualModeColor As System.Drawing.Color = System.Drawing.Color.AliceBlue

    Public ReadOnly Property RowCurrent() As GridEXRow
        Get
            ' Looks the row up by the grid's current row position, so it follows the cursor rather
            ' than the selection.
            Return Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row)
        End Get
    End Property

    Public ReadOnly Property RowsSelected() As GridEXSelectedItemCollection
        Get
            Return Me.usrGridExGeneric.GridEX.SelectedItems
        End Get
    End Property

    Public ReadOnly Property RowPosition() As Integer
        Get
            Return Me.usrGridExGeneric.GridEX.Row
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return EntityBindingSource.Count
        End Get
    End Property

    Public ReadOnly Property FilterText() As String
        Get
            Dim vFilterText As String = GetSQLWhereStringfromFilterPanels()
            ' Hidden Private and Completed clauses are removed or shortened to a keyword. The "
            ' AND " forms must be replaced before the bare clause, or a dangling AND is left
            ' behind. For example, "([CONTACT].[Private] != 'YES') AND (x)" becomes "(x)". The
            ' entity name is upper-cased, so it must match the case the where-string builder
            ' writes.
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Private] != 'YES') AND ", "")
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Private] != 'YES')", "")
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Private] = 'YES') AND ", "PRIVATE ")
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Completed] != '1') AND ", "")
            vFilterText = vFilterText.Replace(" AND ([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Completed] != '1')", "")
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Completed] != '1')", "")
            vFilterText = vFilterText.Replace("([" & EntityManager.ManagedEntity.Name.ToUpper & "].[Completed] = '1')", "COMPLETED  ")
            Return vFilterText
        End Get
    End Property

    Public Function GetDataSet() As System.Data.DataSet
        Try
            ' Returns the field as it stands, which is Nothing until SetDataSet or other code
            ' creates it.
            Return oDSEntitySubItems
        Catch ex As Exception
            LogError.Write(ex, "GetDataSet")
        End Try
        Return Nothing
    End Function

    Public Function SetDataSet(FileNameandPath As String) As System.Data.DataSet
        Try
            ' If the file is missing, nothing is read and the current data set is returned,
            ' possibly Nothing. Otherwise ReadXml loads into the existing data set rather than
            ' replacing it.
            If File.Exists(FileNameandPath) Then
                If oDSEntitySubItems Is Nothing Then oDSEntitySubItems = New DataSet
                ' With DTDs ignored and no resolver, the reader does not fetch external entities
                ' named in the file.
                Dim vSettings As New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing}
                Using vReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FileNameandPath, vSettings)
                    oDSEntitySubItems.ReadXml(vReader)
                End Using
            End If
            Return oDSEntitySubItems
        Catch ex As Exception
            LogError.Write(ex, "SetDataSet")
        End Try
        Return Nothing
    End Function

    Public ReadOnly Property GetGridExControl() As Janus.Windows.GridEX.GridEX
        Get
            Return usrGridExGeneric.GridEX
        End Get
    End Property

    Private Property CurrentGridEXColumn() As GridEXColumn
        Get
            Return _CurrentGridEXColumn
        End Get
        Set(ByVal value As GridEXColumn)
            _CurrentGridEXColumn = value
            ' Keeps the grid's search column in step with the stored column on every assignment.
            usrGridExGeneric.GridEX.SearchColumn = value
        End Set
    End Property

    Public ReadOnly Property GetPreferencesEntity() As Preferences_View
        Get
            Return PreferencesEntity
        End Get
    End Property

    Public ReadOnly Property GetPreferences() As Preferences_Impact
        Get
            Return Preferences
        End Get
    End Property

    Private ReadOnly Property SortCriteriaACT() As SortCriteria()
        Get
            Try
                If Me.usrGridExGeneric.GridEX.RootTable.SortKeys Is Nothing = False Then
                    Dim vCount As Integer = 0

                    ' Only sort keys whose DataMember starts with the entity name and a space are
                    ' counted. This first pass sizes the array, and keys for other tables are
                    ' ignored.
                    For Each col As GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                        If col.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") = True Then vCount = vCount + 1
                    Next


                    If vCount = 0 Then Return Nothing

                    Dim SortArray(vCount - 1) As SortCriteria
                    ' Never true at this point, since at least one matching key was already
                    ' counted.
                    If Me.usrGridExGeneric.GridEX.RootTable.SortKeys.Count = 0 Then Return Nothing
                    Dim vSortCriteria As SortCriteria
                    Dim vSortPos As Integer = 0

                    For Each col As GridEXSortKey In Me.usrGridExGeneric.GridEX.RootTable.SortKeys
                        If col.Column.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") = True Then
                            ' A matching key without a PropertyDescriptor in its Tag is skipped,
                            ' so trailing slots stay Nothing. For example, 3 matching keys with 1
                            ' tagged give an array of 3 with slots 1 and 2 empty.
                            If col.Column.Tag Is Nothing = False Then
                                If col.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                                    vSortCriteria = New SortCriteria(DirectCast(col.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Ascending)
                                Else
                                    vSortCriteria = New SortCriteria(DirectCast(col.Column.Tag, System.ComponentModel.PropertyDescriptor), System.ComponentModel.ListSortDirection.Descending)
                                End If
                                SortArray(vSortPos) = vSortCriteria
                                vSortPos = vSortPos + 1
                            End If
                        End If
                    Next
                    ' If no key had a Tag, slot 0 is empty and Nothing is returned instead of an
                    ' array of empty slots.
                    If SortArray Is Nothing = False Then if SortArray(0) is nothing then SortArray=nothing
                    Return SortArray
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Dim vProc As String = ""
                LogError.Write(ex, "SortCriteriaACT")
            End Try
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property FilterCriteriaACT() As Act.Framework.IFilterCriteria()
        Get
            ' Two slots: index 0 holds the date-range criterion and index 1 holds the
            ' record-manager user criterion.
            Dim myFilterArray(1) As Act.Framework.IFilterCriteria

            ' Start and end dates come from the UI as strings.
            Dim startDateString As String = GetDateFromUI(1).ToString
            Dim endDateString As String = GetDateFromUI(2).ToString

            ' The date field is kept per entity under "<EntityName>.Filter.CurrentDateField". An
            ' empty value falls back to CREATEDATE, and the fallback is saved.
            Dim dateFieldString As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
            If dateFieldString = String.Empty Then
                dateFieldString = "CREATEDATE"
                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATEDATE")
            End If

            Dim cfdField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(dateFieldString, Me.EntityManager)
            ' A stored name that no longer resolves to a field also falls back to CREATEDATE and
            ' overwrites the preference.
            If cfdField Is Nothing Then
                cfdField = CustomSubEntity.GetFieldDescriptorByANYString("CREATEDATE", Me.EntityManager)
                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATEDATE")
            End If
            myFilterArray(0) = CriteriaDate(cfdField, startDateString, endDateString)

            Dim cfdField2 As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Record Manager", EntityManager)
            myFilterArray(1) = CriteriaUsers(cfdField2)

            Return myFilterArray
        End Get
    End Property

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            ' Only stores the mode; the setter does not reload or redraw the view.
            _EntityViewMode = value

        End Set
    End Property

    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            ' Like EntityViewMode, only stores the value.
            _EntityTabMode = value

        End Set
    End Property

End Class
