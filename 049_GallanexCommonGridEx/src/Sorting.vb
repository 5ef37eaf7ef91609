' Orders grid column objects by one named property (Name, Key, DataMember or Caption), and builds
' a display name for a GridEX column. Each comparer lowercases both values through late binding
' and then compares them with the CompareInfo and CompareOptions it was given at construction. The
' shared function picks a bracketed table label from the column's Tag. It puts that label before
' or after the column's caption, or after its DataMember when the caption is empty. The comparers
' share no state with each other or with the function.
Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports System.Globalization
Imports Gallanex.Common.Classes

Public Class Sorting

    Public Class ColumnNameSortx
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        End Function

    End Class

    ' Define a property sorter by implementing the IComparer interface.
    Public Class ColumnNameSort
        Implements IComparer

        ''' <summary>
        ''' Used for every comparison and set only by the constructor; if Nothing is passed, Compare
        ''' throws a NullReferenceException.
        ''' </summary>
        Private myComp As CompareInfo
        ''' <summary>
        ''' The None default is always replaced, because the constructor is the only way to build
        ''' the class and it assigns this field.
        ''' </summary>
        Private myOptions As CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As CompareInfo, ByVal options As CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        ''' <summary>
        ''' x and y are late bound and must expose Name, or a MissingMemberException is thrown. Both
        ''' names are lowercased and then compared with the CompareInfo and options given to the
        ''' constructor.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim s1, s2 As String
            s1 = LCase(x.Name)
            s2 = LCase(y.Name)
            Return myComp.Compare(s1, s2, myOptions)
        End Function
    End Class

    ' Define a property sorter by implementing the IComparer interface.
    Public Class ColumnKeySort
        Implements IComparer

        Private myComp As CompareInfo
        Private myOptions As CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As CompareInfo, ByVal options As CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        ''' <summary>
        ''' Same scheme as ColumnNameSort but reads Key late bound; for example "Amount" and
        ''' "AMOUNT" both become "amount" and compare as 0 whatever options were given.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim s1, s2 As String
            s1 = LCase(x.Key)
            s2 = LCase(y.Key)
            Return myComp.Compare(s1, s2, myOptions)
        End Function
    End Class
    ' Define a property sorter by implementing the IComparer interface.
    Public Class ColumnDatamemberSort
        Implements IComparer

        Private myComp As CompareInfo
        Private myOptions As CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As CompareInfo, ByVal options As CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim s1, s2 As String
            ' Late-bound member lookup in Visual Basic ignores case, so this lowercase spelling
            ' still resolves a DataMember property at run time.
            s1 = LCase(x.datamember)
            s2 = LCase(y.datamember)
            Return myComp.Compare(s1, s2, myOptions)
        End Function
    End Class

    ' Define a property sorter by implementing the IComparer interface.
    Public Class ColumnCaptionSort
        Implements IComparer

        Private myComp As CompareInfo
        Private myOptions As CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As CompareInfo, ByVal options As CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        ''' <summary>
        ''' Orders by the late-bound caption member after lowercasing, using the stored CompareInfo
        ''' and options.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim s1, s2 As String
            s1 = LCase(x.caption)
            s2 = LCase(y.caption)
            Return myComp.Compare(s1, s2, myOptions)
        End Function
    End Class

    ''' <summary>
    ''' The type argument is uppercased, so "prefix" and "PREFIX" act the same. An unknown type or
    ''' an unmatched Tag leaves the label blank, and the name is just the caption or DataMember. Any
    ''' exception, such as a Nothing type string or Tag, is caught below and yields an empty string.
    ''' </summary>
    Public Shared Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn _
                                                 , ByVal sEntityName As String _
                                                 , ByVal sPrefixSuffixType As String) As String
        Dim sFriendlyColumnName As String
        Dim sPrefix As String = String.Empty
        Dim sSuffix As String = String.Empty

        Try

            Select Case sPrefixSuffixType.ToUpper
                ' No label is added for "NONE" or an empty type; both fall through to the caption
                ' logic with blank prefix and suffix.
                Case "NONE", Is = String.Empty

                Case "PREFIX"
                    ' Tag is compared by its string form against the ACTTableName member names and
                    ' the literal "WEB_SERVICE"; a Nothing Tag throws here and the whole result
                    ' becomes empty.
                    Select Case column.Tag.ToString

                        Case Is = "WEB_SERVICE"
                            sPrefix = "[Web Service] "

                        Case Is = ACTData.ACTTableName.ACTIVITY.ToString()
                            sPrefix = "[Activity] "

                        Case Is = ACTData.ACTTableName.ASSOCIATION.ToString()
                            sPrefix = "[Association] "

                        Case Is = ACTData.ACTTableName.ATTACHMENT.ToString()
                            sPrefix = "[Attachment] "

                        Case Is = ACTData.ACTTableName.COMPANY.ToString()
                            sPrefix = "[Company] "

                        Case Is = ACTData.ACTTableName.CONTACT.ToString()
                            sPrefix = "[Contact] "

                        Case Is = ACTData.ACTTableName.CUSTOM.ToString()
                            Try
                                ' Takes the text between index 5 and the first "."; for example
                                ' "abcdeSales.Region" has "." at 10, so Substring(5, 5) gives
                                ' "Sales" and the prefix "[Sales] ". If there is no "." or it sits
                                ' before index 5, the length is negative and the catch uses the
                                ' whole DataMember instead.
                                sPrefix = "[" & Column.DataMember.Substring(5, (Column.DataMember.IndexOf(".") - 5)) & "] "
                            Catch ex As Exception
                                ' A Nothing DataMember makes the Substring call throw too, so this
                                ' check chooses the generic "[Custom] " label in that case.
                                If Not column.DataMember Is Nothing Then
                                    sPrefix = "[" & Column.DataMember & " ] "
                                Else
                                    sPrefix = "[Custom] "
                                End If
                            End Try

                        Case Is = ACTData.ACTTableName.GROUP.ToString()
                            sPrefix = "[Group ] "

                        Case Is = ACTData.ACTTableName.HISTORY.ToString()
                            sPrefix = "[History ] "

                        Case Is = ACTData.ACTTableName.NOTE.ToString()
                            sPrefix = "[Note    ] "

                        Case Is = ACTData.ACTTableName.OPPORTUNITY.ToString()
                            sPrefix = "[Opportunity] "

                        Case Is = ACTData.ACTTableName.PRODUCT.ToString()
                            sPrefix = "[Product] "

                    End Select

                Case "SUFFIX"
                    Select Case column.Tag.ToString

                        Case Is = "WEB_SERVICE"
                            sSuffix = " [Web Service]"

                        Case Is = ACTData.ACTTableName.ACTIVITY.ToString()
                            sSuffix = " [Activity]"

                        Case Is = ACTData.ACTTableName.ASSOCIATION.ToString()
                            sSuffix = " [Association]"

                        Case Is = ACTData.ACTTableName.ATTACHMENT.ToString()
                            sSuffix = " [Attachment]"

                        Case Is = ACTData.ACTTableName.COMPANY.ToString()
                            sSuffix = " [Company]"

                        Case Is = ACTData.ACTTableName.CONTACT.ToString()
                            sSuffix = " [Contact]"

                        Case Is = ACTData.ACTTableName.CUSTOM.ToString()
                            Try
                                ' Mirrors the prefix extraction: the same index 5 to first "."
                                ' slice, with the same fallbacks to the whole DataMember or the
                                ' generic label.
                                sSuffix = " [" & Column.DataMember.Substring(5, (Column.DataMember.IndexOf(".") - 5)) & "]"

                            Catch ex As Exception
                                If Not column.DataMember Is Nothing Then
                                    sSuffix = " [" & Column.DataMember & " ] "
                                Else
                                    sSuffix = " [Custom] "
                                End If

                            End Try

                        Case Is = ACTData.ACTTableName.GROUP.ToString()
                            sSuffix = " [Group]"

                        Case Is = ACTData.ACTTableName.HISTORY.ToString()
                            sSuffix = " [History]"

                        Case Is = ACTData.ACTTableName.NOTE.ToString()
                            sSuffix = " [Note]"

                        Case Is = ACTData.ACTTableName.OPPORTUNITY.ToString()
                            sSuffix = " [Opportunity]"

                        Case Is = ACTData.ACTTableName.PRODUCT.ToString()
                            sSuffix = " [Product]"

                    End Select
            End Select

            ' Proper case is applied to the whole label, including text taken from DataMember, so
            ' the labels built above share one word casing.
            sPrefix = StrConv(sPrefix, VbStrConv.ProperCase)
            sSuffix = StrConv(sSuffix, VbStrConv.ProperCase)

            ' The caption "Category" is replaced by "ID/Status". A Nothing caption matches no case
            ' and then throws on Length, which gives the empty result.
            Select Case column.Caption

                Case Is = "Category"
                    sFriendlyColumnName = sPrefix & "ID/Status" & sSuffix

                Case Else
                    If column.Caption.Length = 0 Then
                        ' An empty caption falls back to the DataMember, so the column still gets
                        ' a visible name.
                        sFriendlyColumnName = sPrefix & column.DataMember & sSuffix
                    Else
                        sFriendlyColumnName = sPrefix & column.Caption & sSuffix
                    End If
            End Select

        Catch ex As Exception
            ' Callers get an empty string instead of an exception, so they cannot tell a failure
            ' apart from a column that has no name.
            sFriendlyColumnName = String.Empty
        End Try

        Return sFriendlyColumnName

    End Function

End Class
