' Provides comparers that order grid column objects by one text property (name, key, data member
' or caption), and a shared function that builds a display label for a GridEX column. Each
' comparer lowercases both values and then compares them with the CompareInfo and CompareOptions
' passed to its constructor, so it can be handed to an IComparer-based sort such as
' ArrayList.Sort. The label function reads the column's Tag to choose a bracketed source label and
' places it before or after the caption. The caption falls back to the data member when the
' caption is empty.
Imports Janus.Windows.GridEX
Imports System.Globalization
Imports System.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class Sorting

#Region "Sorting Column Methods"

    ''' <summary>
    ''' Orders columns by their Name property. The arguments are typed as Object, so Name is
    ''' resolved by late binding at run time, and an item without a Name member throws instead of
    ''' comparing.
    ''' </summary>
    Public Class ColumnNameSort

        Implements IComparer

        ''' <summary>
        ''' Culture comparer used by Compare. It has no default and is set only by the constructor,
        ''' so an instance must always be built with a non-null CompareInfo.
        ''' </summary>
        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = System.Globalization.CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        ''' <summary>
        ''' Returns a negative number, zero or a positive number, as CompareInfo.Compare does. Both
        ''' names are lowercased first, so "Amount" and "amount" compare equal even when myOptions
        ''' does not ignore case.
        ''' </summary>
        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim SortColumnXName As String
            Dim SortColumnYName As String

            SortColumnXName = LCase(x.Name)
            SortColumnYName = LCase(y.Name)

            ' Uses the CompareInfo and options given to the constructor.
            Return myComp.Compare(SortColumnXName, SortColumnYName, myOptions)

        End Function 'IComparer.Compare

    End Class

    ''' <summary>
    ''' Same pattern as ColumnNameSort, but orders by the late-bound Key property of each item.
    ''' </summary>
    Public Class ColumnKeySort

        Implements IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = System.Globalization.CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim SortColumnXName As String
            Dim SortColumnYName As String

            SortColumnXName = LCase(x.Key)
            SortColumnYName = LCase(y.Key)

            Return myComp.Compare(SortColumnXName, SortColumnYName, myOptions)

        End Function

    End Class

    ''' <summary>
    ''' Same pattern as ColumnNameSort, but orders by the late-bound DataMember property of each
    ''' item.
    ''' </summary>
    Public Class ColumnDatamemberSort

        Implements IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = System.Globalization.CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim SortColumnXName As String
            Dim SortColumnYName As String

            SortColumnXName = LCase(x.datamember)
            SortColumnYName = LCase(y.datamember)

            Return myComp.Compare(SortColumnXName, SortColumnYName, myOptions)

        End Function

    End Class

    ''' <summary>
    ''' Same pattern as ColumnNameSort, but orders by the late-bound Caption property of each item,
    ''' which is the text a user sees in the grid header.
    ''' </summary>
    Public Class ColumnCaptionSort

        Implements IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = System.Globalization.CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim SortColumnXName As String
            Dim SortColumnYName As String

            SortColumnXName = LCase(x.caption)
            SortColumnYName = LCase(y.caption)

            Return myComp.Compare(SortColumnXName, SortColumnYName, myOptions)

        End Function

    End Class

#End Region

#Region "GridEx column Fucntions"


#Region "Get Column Firendly Name"
    ''' <summary>
    ''' Returns the column caption, decorated with a bracketed source label when sPrefixSuffixType
    ''' is "PREFIX" or "SUFFIX" in any letter case. Any exception, such as a null Tag, a null
    ''' sPrefixSuffixType or a null Caption, is caught, and String.Empty is returned.
    ''' </summary>
    Public Shared Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal sEntityName As String, ByVal sPrefixSuffixType As String) As String
        Try
            Dim sPrefix As String
            Dim sSuffix As String
            Dim sType As String
            Dim sTempSuffix As String

            sPrefix = String.Empty
            sSuffix = String.Empty

            ' "NONE", an empty string and any unrecognised value all leave both sPrefix and
            ' sSuffix empty, so only the caption is returned.
            Select Case sPrefixSuffixType.ToUpper()

                Case "NONE", String.Empty
                    'do nothing, does not matter.
                Case "PREFIX"
                    ' Tag is compared against "WEB_SERVICE" and the text of each ACTTableName
                    ' member. A tag that matches none of them adds no prefix.
                    sType = column.Tag.ToString
                    If sType = "WEB_SERVICE" Then
                        sPrefix = "[Web Service] "
                    ElseIf sType = ACTData.ACTTableName.Activity.ToString Then
                        sPrefix = "[Activity] "
                    ElseIf sType = ACTData.ACTTableName.Association.ToString Then
                        sPrefix = "[Association] "
                    ElseIf sType = ACTData.ACTTableName.Attachment.ToString Then
                        sPrefix = "[Attachment] "
                    ElseIf sType = ACTData.ACTTableName.Company.ToString Then
                        sPrefix = "[Company] "
                    ElseIf sType = ACTData.ACTTableName.Contact.ToString Then
                        sPrefix = "[Contact] "
                    ElseIf sType = ACTData.ACTTableName.CustomEntity.ToString Then
                        Try
                            ' Takes the text from index 5 up to the first dot. For example, with
                            ' "12345Order.Total" the dot is at index 10, so Substring(5, 5) gives
                            ' "Order" and the prefix is "[Order] ".
                            sPrefix = "[" & column.DataMember.Substring(5, column.DataMember.IndexOf(".") - 5) & "] "
                        Catch ex As Exception
                            ' Reached when the data member has no dot, because IndexOf returns -1
                            ' and the negative length throws. It is also reached when the data
                            ' member is shorter than expected. In that case the whole data member
                            ' is used, and a null data member gives "[Custom] ".
                            If Not column.DataMember Is Nothing Then
                                sPrefix = "[" & column.DataMember & " ] "
                            Else
                                sPrefix = "[Custom] "
                            End If
                        End Try
                    ElseIf sType = ACTData.ACTTableName.Group.ToString Then
                        sPrefix = "[Group ] "
                    ElseIf sType = ACTData.ACTTableName.History.ToString Then
                        sPrefix = "[History ] "
                    ElseIf sType = ACTData.ACTTableName.Note.ToString Then
                        sPrefix = "[Note    ] "
                    ElseIf sType = ACTData.ACTTableName.Opportunity.ToString Then
                        sPrefix = "[Opportunity] "
                    ElseIf sType = ACTData.ACTTableName.Product.ToString Then
                        sPrefix = "[Product] "
                    Else
                    End If

                Case "SUFFIX"

                    ' The suffix branch mirrors the prefix branch, label for label, but puts the
                    ' space before the bracket so that the label follows the caption.
                    sType = column.Tag.ToString
                    If sType = "WEB_SERVICE" Then
                        sSuffix = " [Web Service]"
                    ElseIf sType = ACTData.ACTTableName.Activity.ToString Then
                        sSuffix = " [Activity]"
                    ElseIf sType = ACTData.ACTTableName.Association.ToString Then
                        sSuffix = " [Association]"
                    ElseIf sType = ACTData.ACTTableName.Attachment.ToString Then
                        sSuffix = " [Attachment]"
                    ElseIf sType = ACTData.ACTTableName.Company.ToString Then
                        sSuffix = " [Company]"
                    ElseIf sType = ACTData.ACTTableName.Contact.ToString Then
                        sSuffix = " [Contact]"
                    ElseIf sType = ACTData.ACTTableName.CustomEntity.ToString Then
                        Try
                            ' The same index-5-to-first-dot extraction as in the prefix branch.
                            ' For example, "12345Order.Total" gives " [Order]".
                            sSuffix = " [" & column.DataMember.Substring(5, column.DataMember.IndexOf(".") - 5) & "]"
                        Catch ex As Exception
                            If Not column.DataMember Is Nothing Then
                                sSuffix = " [" & column.DataMember & " ] "
                            Else
                                sSuffix = " [Custom] "
                            End If
                        End Try
                    ElseIf sType = ACTData.ACTTableName.Group.ToString Then
                        sSuffix = " [Group]"
                    ElseIf sType = ACTData.ACTTableName.History.ToString Then
                        sSuffix = " [History]"
                    ElseIf sType = ACTData.ACTTableName.Note.ToString Then
                        sSuffix = " [Note]"
                    ElseIf sType = ACTData.ACTTableName.Opportunity.ToString Then
                        sSuffix = " [Opportunity]"
                    ElseIf sType = ACTData.ACTTableName.Product.ToString Then
                        sSuffix = " [Product]"
                    Else
                    End If

            End Select

            ' ProperCase capitalises the first letter of each word and lowercases the rest. For
            ' example, a custom entity segment "ORDER" becomes "[Order] ".
            sPrefix = StrConv(sPrefix, VbStrConv.ProperCase)
            sSuffix = StrConv(sSuffix, VbStrConv.ProperCase)
            sTempSuffix = column.Caption
            ' A caption of exactly "Category" is always shown as "ID/Status", whatever prefix or
            ' suffix is applied.
            If sTempSuffix = "Category" Then
                Return sPrefix & "ID/Status" & sSuffix
            ElseIf column.Caption.Length = 0 Then
                Return sPrefix & column.DataMember & sSuffix
            Else
                Return sPrefix & column.Caption & sSuffix
            End If
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function
#End Region


#End Region


End Class
