' Imports for one member of the partial class MergeDocuments, a function that turns a merge-field
' name into a value that can be placed inside a math formula. The name is upper-cased and sorted
' by prefix. Contact fields go to the Contacts helper. Custom-entity fields are found through a
' field descriptor on the current entity or its parent, then turned into text according to their
' data type, using format strings kept in the print preferences. The function reads class state
' (HostFramework, CurrentContact, EmptyReturnString, Entity, EntityParent, their managers and
' EntityDataRow), so that state must be set before the call.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.IdentityAccess
Imports Act.Framework.EntityFramework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Reporting
Imports Act.Framework.Qualifier
Imports Act.Framework.MutableEntities

Imports Gallanex.Common.Classes

Imports DevExpress.Office
Imports DevExpress.Office.Utils
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraRichEdit.API.Native

Imports System.Drawing
Imports System.Linq
Imports System.Data
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Xml.Schema
Imports Act.Framework.EmbeddedReporting
Imports Act.Framework.Documents
Imports DevExpress.XtraEditors
Imports Gallanex.Utilities

Partial Public Class MergeDocuments


#Region "Properties"

#End Region

    ''' <summary>
    ''' Returns an Object rather than a String because URL values and some fallback paths pass the
    ''' raw field value through unchanged. PreferencesPrint may be written to when a format key is
    ''' missing. The EntityToMerge argument is replaced inside the method, but it is passed ByVal,
    ''' so the caller's reference is not affected.
    ''' </summary>
    Private Function MergeACTFieldforMathFormula(ByVal FieldName As String,
                                         ByVal EntityToMerge As Gallanex.Common.Classes.CustomSubEntityGallanex,
                                         ByVal PreferencesPrint As PreferencesDataSet) As Object
        ' Stays Nothing in any branch that assigns nothing, and the checks at the end then turn it
        ' into EmptyReturnString.
        Dim MergeValue As Object = Nothing
        ' Every prefix test below uses upper-case literals, so upper-casing here makes the
        ' matching case-insensitive. This line is outside any Try, so a Nothing FieldName raises
        ' an exception to the caller.
        FieldName = FieldName.ToString.Trim.ToUpper
        ' The tests are substring searches taken in order, and the first one that matches decides
        ' the branch, so moving a branch can change which one handles a name.
        If (FieldName.IndexOf("MY:") <> -1) Or _
           (FieldName.IndexOf("[ACTFIELD]MY:") <> -1) Then
            'UserDefined Field My:
        ElseIf (FieldName.IndexOf("L:") <> -1) Or _
            (FieldName.IndexOf("[ACTFIELD]L:") <> -1) Then
            'pre-Act9 literals
        ElseIf (FieldName.IndexOf("[ACTFIELD]OBJ:OPPORTUNITY.") <> -1) Then
            Dim hostassembly As Version = System.Reflection.Assembly.GetEntryAssembly().GetName().Version
            If hostassembly > New Version(12, 0, 0, 0) Then
                'Opportunity fields
            Else
                'Opportunity fields
            End If

        ElseIf (FieldName.IndexOf("[ACTFIELD]OBJ:ACTIVITY.") <> -1) Then
            'Activity fields
        ElseIf (FieldName.IndexOf("[ACTFIELD]TBL_ACTIVITY.") <> -1) Or _
           (FieldName.IndexOf("[ACTFIELD]ACTIVITY.") <> -1) Then
            'Activity fields
        ElseIf (FieldName.IndexOf("[ACTFIELD]TBL_GROUP.") <> -1) Or
           (FieldName.IndexOf("[ACTFIELD]GROUP.") <> -1) Or
           (FieldName.IndexOf("[ACTFIELD]CUST_GROUPSTABLE") <> -1) Then
            'Groups merge fields

        ElseIf (FieldName.IndexOf("[ACTFIELD]TBL_COMPANY.") <> -1) Or
           (FieldName.IndexOf("[ACTFIELD]COMPANY.") <> -1) Or
            (FieldName.IndexOf("[ACTFIELD]CUST_COMPANYTABLE") <> -1) Then
            'Company fields
        ElseIf FieldName.StartsWith("CONTACT.") Then
            ' A name that starts with "CONTACT." normally has no "]", so IndexOf returns -1 and
            ' Substring(0) passes the whole name, for example "CONTACT.CITY", to the lookup.
            MergeValue = Gallanex.Common.Classes.Contacts.GetTableValueforMathFormula(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
        Else
            Try
                ' Placeholder names stand in when a manager is absent, so the Contains tests below
                ' cannot match by accident when FieldName is empty.
                Dim ParentEntityName As String = "Unused_Entity_Name"
                Dim ParentEntityParentName As String = "Unused_EntityParent_Name"
                Dim ParentEntityListChildName As String = "Unused_EntityListChild_Name"

                If Not Entity Is Nothing Then
                    ' The prefix includes the trailing dot, so an entity named ORDER does not
                    ' match a field of an entity named ORDERLINE.
                    ParentEntityName = "CUST_" + EntityManager.ManagedEntity.Name + "."
                End If
                If Not EntityParentManager Is Nothing Then
                    ParentEntityParentName = "CUST_" + EntityParentManager.ManagedEntity.Name + "."
                End If
                If Not EntityListChildManager Is Nothing Then
                    ParentEntityListChildName = "CUST_" + EntityListChildManager.ManagedEntity.Name + "."
                End If

                ' The current entity is tested first, so when a name contains both prefixes it
                ' resolves against the current entity, not the parent.
                If (FieldName.Contains(ParentEntityName)) Or FieldName.Contains(ParentEntityParentName) Then
                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                    ' Removes the "[ACTFIELD]" marker and keeps the text after the first dot. For
                    ' example, "[ACTFIELD]CUST_ORDERS.TOTAL" becomes "CUST_ORDERS.TOTAL" and then
                    ' "TOTAL".
                    Dim MyFieldName As String = FieldName.Replace("[ACTFIELD]", "").Substring(FieldName.Replace("[ACTFIELD]", "").IndexOf(".") + 1)
                    If FieldName.Contains(ParentEntityName) Then
                        MyFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(MyFieldName, EntityManager)
                        EntityToMerge = Entity
                    Else
                        MyFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(MyFieldName, EntityParentManager)
                        EntityToMerge = EntityParent
                    End If
                    If Not MyFieldDescriptor Is Nothing Then
                        Select Case MyFieldDescriptor.ACTFieldType
                            Case Database.FieldDataType.Memo 'Use them as RTF data
                                Try
                                    MergeValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(MyFieldDescriptor.GetValue(EntityToMerge), New RichTextBox)
                                    MergeValue = Convert.ToString(MyFieldDescriptor.GetValue(EntityToMerge))

                                    ' Memo content is sorted by how it begins: "{\rtf1" is treated
                                    ' as RTF, a known HTML tag opening is converted as HTML, and
                                    ' any other leading "<" is tried as HTML, keeping the raw
                                    ' value if the conversion yields nothing.
                                    If MergeValue.ToUpper.StartsWith("{\RTF1") Then
                                        MergeValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(MyFieldDescriptor.GetValue(EntityToMerge), New RichTextBox)
                                    ElseIf MergeValue.ToUpper.StartsWith("<SPAN ") Or
                                        MergeValue.ToUpper.StartsWith("<!DOCTYPE ") Or
                                        MergeValue.ToUpper.StartsWith("<P ") Or
                                        MergeValue.ToUpper.StartsWith("<TABLE ") Or
                                        MergeValue.ToUpper.StartsWith("<OL ") Or
                                        MergeValue.ToUpper.StartsWith("<A ") Or
                                        MergeValue.ToUpper.StartsWith("<UL ") Then
                                        MergeValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MyFieldDescriptor.GetValue(EntityToMerge))
                                    ElseIf MergeValue.ToUpper.StartsWith("<") Then
                                        MergeValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MyFieldDescriptor.GetValue(EntityToMerge))
                                        If MergeValue Is String.Empty Then
                                            MergeValue = MyFieldDescriptor.GetValue(EntityToMerge)
                                        End If
                                    End If
                                    ' The converted text is wrapped in double quotes so the
                                    ' formula reads it as one string literal.
                                    MergeValue = """" & MergeValue & """"
                                Catch ex As Exception
                                    ' If conversion fails for any reason, the bare field name is
                                    ' returned so the formula still receives a token.
                                    MergeValue = MyFieldName
                                End Try

                            Case Database.FieldDataType.Url
                                Try
                                    ' URL values are returned unformatted, and the check further
                                    ' down also exempts them from being replaced by
                                    ' EmptyReturnString.
                                    MergeValue = MyFieldDescriptor.GetValue(EntityToMerge)
                                Catch ex As Exception
                                    MergeValue = MyFieldName
                                End Try
                            Case Database.FieldDataType.AnnualEvent
                                ' Each typed case reads a preference keyed "FieldDataType." plus a
                                ' type name. When the key is empty, the default is written back,
                                ' so the preferences hold it for later calls. PreferencesPrint
                                ' must not be Nothing for these types.
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.AnnualEvent")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    FormatString = "{0:d}"
                                End If
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.CurrencyAmount
                                ' The key here is "FieldDataType.Currency", not the enum name
                                ' CurrencyAmount.
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.Currency")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Currency", "{0:c}")
                                    FormatString = "{0:c}"
                                End If
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.Date
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.Date")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Date", "{0:d}")
                                    FormatString = "{0:d}"
                                End If
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.DateTime
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.DateTime")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.DateTime", "{0:G}")
                                    FormatString = "{0:G}"
                                End If
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.[Time]
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.Time")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Time", "{0:t}")
                                    FormatString = "{0:t}"
                                End If
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.[Decimal]
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.Decimal")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Decimal", "{0:n}")
                                    FormatString = "{0:n}"
                                End If
                                ' Under an en-US culture the default "{0:n}" turns 1234.5 into
                                ' "1,234.50".
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.Number
                                Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.Number")
                                If FormatString = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.Number", "{0:n0}")
                                    FormatString = "{0:n0}"
                                End If
                                ' Under an en-US culture the default "{0:n0}" turns 1234 into
                                ' "1,234", with no decimals.
                                MergeValue = String.Format(FormatString, MyFieldDescriptor.GetValue(EntityToMerge))
                            Case Database.FieldDataType.YesNo
                                Try
                                    ' The preference holds the true text and the false text,
                                    ' separated by the first colon. With "Yes:No", True gives
                                    ' "Yes" and False gives "No".
                                    Dim FormatString As String = PreferencesPrint.GetValue("FieldDataType.YesNo")
                                    If FormatString = String.Empty Then
                                        PreferencesPrint.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        FormatString = "TRUE:FALSE"
                                    End If
                                    If MyFieldDescriptor.GetValue(EntityToMerge) = True Then
                                        ' These Returns leave the function at once and skip the
                                        ' empty-value handling at its end. A format string with no
                                        ' colon makes Substring(0, -1) throw on True, and the
                                        ' catch then returns the value's own text.
                                        Return FormatString.Substring(0, FormatString.IndexOf(":"))
                                    Else
                                        Return FormatString.Substring(FormatString.IndexOf(":") + 1)
                                    End If
                                Catch ex As Exception
                                    MergeValue = ((MyFieldDescriptor.GetValue(EntityToMerge)).ToString)
                                End Try
                            Case Else
                                Try
                                    ' Nothing becomes an empty string here, which the check below
                                    ' then turns into EmptyReturnString.
                                    If MyFieldDescriptor.GetValue(EntityToMerge) IsNot Nothing Then
                                        MergeValue = ((MyFieldDescriptor.GetValue(EntityToMerge)).ToString)
                                    Else
                                        MergeValue = String.Empty
                                    End If
                                Catch ex As Exception
                                    MergeValue = MyFieldDescriptor.GetValue(EntityToMerge)
                                End Try
                        End Select
                        ' A missing value becomes the field name, not an empty string, so a
                        ' Nothing result stays visible in the formula.
                        If MergeValue Is Nothing Then MergeValue = MyFieldName
                        If Not MyFieldDescriptor.ACTFieldType = Database.FieldDataType.Url Then
                            If MergeValue = String.Empty Then
                                MergeValue = EmptyReturnString
                            End If
                        End If
                    Else
                        ' When no descriptor matches the name, the bare field name is returned as
                        ' the value.
                        MergeValue = MyFieldName
                    End If
                ElseIf FieldName.Contains(ParentEntityListChildName) Then
                ElseIf Not EntityDataRow Is Nothing Then
                    If (EntityDataRow.Table.Columns.Item(FieldName.Replace("[ACTFIELD]", ""))) IsNot Nothing Then
                    End If
                Else
                    ' If no entity prefix matched and there is no data row, the field is looked up
                    ' as a contact field. For "[ACTFIELD]CONTACT.CITY", "]" is at index 9, so
                    ' Substring(10) passes "CONTACT.CITY".
                    MergeValue = Gallanex.Common.Classes.Contacts.GetTableValueforMathFormula(HostFramework, FieldName.Substring(FieldName.IndexOf("]") + 1), CurrentContact, EmptyReturnString)
                End If
            Catch ACTEx As ExceptionCustom.ACTFieldNotFound
                ' A missing-field error goes up to the caller, while any other failure below turns
                ' the upper-cased field name into the value.
                Throw ACTEx
            Catch ex As Exception
                MergeValue = FieldName
            End Try
        End If
        ' Non-string results, such as raw URL values, pass through unchanged. Only empty strings
        ' and Nothing are replaced by EmptyReturnString.
        If TypeOf MergeValue Is String Then
            If MergeValue.ToString = String.Empty Then
                MergeValue = EmptyReturnString
            End If
        End If
        If MergeValue Is Nothing Then
            MergeValue = EmptyReturnString
        End If
        Return MergeValue
    End Function

End Class
