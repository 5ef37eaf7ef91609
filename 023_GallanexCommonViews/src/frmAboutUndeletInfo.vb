''' <summary>
''' Reads a deleted record's XML file into a DataSet and lists contact values in a two-column grid.
''' For a table named CONTACT in any letter case, each column whose name matches a contact field's
''' alias or display name adds a row holding the first data row's value and the column name. Other
''' recognised table names are matched but do nothing.
''' </summary>
Public Class frmAboutUndeletInfo

    Public Sub New(HostFramework As Act.Framework.ActFramework, DeletedFile As String)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim ds As New DataSet
        Dim settings As New System.Xml.XmlReaderSettings
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        ' DtdProcessing.Prohibit makes the reader throw on a DOCTYPE, and with no resolver no
        ' external resources are fetched while the file is read.
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(DeletedFile, settings)
            ds.ReadXml(reader)
        End Using

        Dim contact As Act.Framework.Contacts.Contact = Nothing
        Dim Opportunity As Act.Framework.Opportunities.Opportunity = Nothing
        For Each table As DataTable In ds.Tables

            Select Case table.TableName.ToUpper
                Case "CONTACT"
                    For Each tableColumn As DataColumn In table.Columns
                        For Each fieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                            ' The descriptors are scanned for every column, so a column that
                            ' matches several descriptors adds one row for each match.
                            If tableColumn.ColumnName = fieldDescriptor.Alias Or tableColumn.ColumnName = fieldDescriptor.DisplayName Then
                                Try
                                    ' Only row 0 is shown; if the table has no rows, Rows(0)
                                    ' throws, the empty Catch swallows it, and that column is
                                    ' skipped.
                                    Me.DataGridView1.Rows.Add( _
                                    table.Rows(0).Item(tableColumn), tableColumn.ColumnName)
                                Catch
                                End Try


                            End If
                        Next
                    Next

                Case "OPPORTUNITY"
                Case "NOTE"
                Case "HISTORY"
                Case "ACTIVITY"
                Case "COMPANY"
                Case "GROUP"
                Case Else
                    If table.TableName.ToUpper.StartsWith("CUSTOM_") Then
                    Else
                    End If
            End Select


        Next


    End Sub
End Class
