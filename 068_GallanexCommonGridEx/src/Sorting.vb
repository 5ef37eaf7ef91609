' Provides IComparer classes that sort objects by a lowercased, late-bound string member under a
' caller-supplied CompareInfo and CompareOptions, plus one comparer that uses the objects' own
' value CompareTo. Each comparer keeps only what its constructor stores, so instances share no
' state. The shared GetColumnFriendlyName builds a display label for a Janus GridEX column. It
' picks a bracketed tag from the column's Tag and puts it before or after the caption, using the
' DataMember when the caption is empty.
Option Explicit On

Imports System.Globalization
Imports Gallanex.Common.Classes.ACTData

Public Class Sorting

#Region " IComparer Inherited Classes "

    Public Class ColumnNameSortx
        Implements System.Collections.IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        End Function

    End Class

    ''' <summary>
    ''' Orders objects by Name. The sign of the result comes straight from CompareInfo.Compare:
    ''' negative when x sorts first, zero when equal.
    ''' </summary>
    Public Class ColumnNameSort
        Implements System.Collections.IComparer

        ''' <summary>
        ''' Set only by the constructor, and every Compare call goes through it.
        ''' </summary>
        Private myComp As System.Globalization.CompareInfo
        ''' <summary>
        ''' The None default is always replaced by the constructor's argument, so only the options
        ''' passed in take effect.
        ''' </summary>
        Private myOptions As System.Globalization.CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        ''' <summary>
        ''' x and y are late bound, so any object with a Name member works. The lowered names
        ''' are ordered by the CompareInfo and options given to the constructor.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim strX, strY As String
            ' Lowering both names first makes the order case-blind even when the options lack
            ' IgnoreCase. For example, "Zeta" against "alpha" is compared as "zeta" against
            ' "alpha", so alpha sorts first.
            strX = LCase(x.Name)
            strY = LCase(y.Name)
            Return myComp.Compare(strX, strY, myOptions)
        End Function

    End Class
    ''' <summary>
    ''' Same scheme as ColumnNameSort, but reads the late-bound Key member. An object without Key
    ''' fails at run time with a missing-member error.
    ''' </summary>
    Public Class ColumnKeySort
        Implements System.Collections.IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim strX, strY As String
            strX = LCase(x.Key)
            strY = LCase(y.Key)
            Return myComp.Compare(strX, strY, myOptions)
        End Function

    End Class

    ''' <summary>
    ''' Reads datamember late-bound. VB late binding ignores member-name case, so a DataMember
    ''' property matches.
    ''' </summary>
    Public Class ColumnDatamemberSort
        Implements System.Collections.IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim strX, strY As String
            strX = LCase(x.datamember)
            strY = LCase(y.datamember)
            Return myComp.Compare(strX, strY, myOptions)
        End Function

    End Class

    ''' <summary>
    ''' Same scheme as the other column comparers, applied to the late-bound caption member.
    ''' </summary>
    Public Class ColumnCaptionSort
        Implements System.Collections.IComparer

        Private myComp As System.Globalization.CompareInfo
        Private myOptions As System.Globalization.CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim strX, strY As String
            strX = LCase(x.caption)
            strY = LCase(y.caption)
            Return myComp.Compare(strX, strY, myOptions)
        End Function

    End Class

    ''' <summary>
    ''' Orders objects by the natural order of their late-bound value member rather than by a
    ''' string.
    ''' </summary>
    Public Class ObjectNamedComparer
        Implements IComparer

        Private objNamed As Gallanex.Common.Utilities.Objects.ObjectNamed

        Private myComp As System.Globalization.CompareInfo

        Private myOptions As System.Globalization.CompareOptions = CompareOptions.None

        Public Sub New(ByVal cmpi As System.Globalization.CompareInfo, _
            ByVal options As System.Globalization.CompareOptions)
            myComp = cmpi
            myOptions = options
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' The result follows the CompareTo of whatever type value holds. The CompareInfo and
            ' options given to the constructor are not used here.
            Return x.value.CompareTo(y.Value)

        End Function
    End Class

#End Region

    ''' <summary>
    ''' Returns the caption wrapped with a source tag: a prefix such as "[Contact] " or a suffix
    ''' such as " [Contact]". Any exception inside returns String.Empty instead of propagating.
    ''' </summary>
    Public Shared Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal sEntityName As String, ByVal sPrefixSuffixType As String) As String
        Try
            Dim strPrefix As String = String.Empty
            Dim strSuffix As String = String.Empty

            ' ToUpper makes the mode case-insensitive. Any mode other than PREFIX or SUFFIX leaves
            ' both parts empty.
            Select Case sPrefixSuffixType.ToUpper
                Case "NONE", String.Empty
                    'do nothing
                Case "PREFIX"


                    ' Tag is matched against "WEB_SERVICE" or an ACTTableName member name. A
                    ' Nothing Tag throws and ends in the outer Catch, and an unmatched tag leaves
                    ' the prefix empty.
                    Select Case column.Tag.ToString
                        Case "WEB_SERVICE"
                            strPrefix = "[Web Service] "
                        Case ACTTableName.Activity.ToString
                            strPrefix = "[Activity] "
                        Case ACTTableName.Association.ToString
                            strPrefix = "[Association] "
                        Case ACTTableName.Attachment.ToString
                            strPrefix = "[Attachment] "
                        Case ACTTableName.Company.ToString
                            strPrefix = "[Company] "
                        Case ACTTableName.Contact.ToString
                            strPrefix = "[Contact] "
                        Case ACTTableName.Filter.ToString
                            Try
                                ' Takes the text between index 5 and the first dot. For DataMember
                                ' "abcdeOrder.Total", IndexOf(".") is 10, so Substring(5, 5) gives
                                ' "Order" and the prefix becomes "[Order] ".
                                strPrefix = "[" & column.DataMember.Substring(5, column.DataMember.IndexOf(".") - 5) & "] "
                            Catch ex As Exception
                                ' Reached when DataMember is Nothing, or when it has no dot or a
                                ' dot before index 5, which makes the substring length negative.
                                If column.DataMember Is Nothing Then
                                    strPrefix = "[Custom] "
                                Else
                                    strPrefix = "[" & column.DataMember & " ] "
                                End If
                            End Try
                        Case ACTTableName.Groups.ToString
                            strPrefix = "[Group ] "
                        Case ACTTableName.History.ToString
                            strPrefix = "[History ] "
                        Case ACTTableName.Note.ToString
                            strPrefix = "[Note    ] "
                        Case ACTTableName.Opportunity.ToString
                            strPrefix = "[Opportunity] "
                        Case ACTTableName.Product.ToString
                            strPrefix = "[Product] "
                        Case Else
                    End Select

                Case "SUFFIX"
                    ' Mirrors the prefix branch with a leading space instead of a trailing one, so
                    ' the tag stays separated from the caption after concatenation.
                    Select Case column.Tag.ToString
                        Case "WEB_SERVICE"
                            strSuffix = " [Web Service]"
                        Case ACTTableName.Activity.ToString
                            strSuffix = " [Activity]"
                        Case ACTTableName.Association.ToString
                            strSuffix = " [Association]"
                        Case ACTTableName.Attachment.ToString
                            strSuffix = " [Attachment]"
                        Case ACTTableName.Company.ToString
                            strSuffix = " [Company]"
                        Case ACTTableName.Contact.ToString
                            strSuffix = " [Contact]"
                        Case ACTTableName.Filter.ToString
                            Try
                                ' Same substring rule as the prefix case. "abcdeOrder.Total"
                                ' yields " [Order]".
                                strSuffix = " [" & column.DataMember.Substring(5, column.DataMember.IndexOf(".") - 5) & "]"
                            Catch ex As Exception
                                If column.DataMember Is Nothing Then
                                    strSuffix = " [Custom] "
                                Else
                                    strSuffix = " [" & column.DataMember & " ] "
                                End If
                            End Try
                        Case ACTTableName.Groups.ToString
                            strSuffix = " [Group]"
                        Case ACTTableName.History.ToString
                            strSuffix = " [History]"
                        Case ACTTableName.Note.ToString
                            strSuffix = " [Note]"
                        Case ACTTableName.Opportunity.ToString
                            strSuffix = " [Opportunity]"
                        Case ACTTableName.Product.ToString
                            strSuffix = " [Product]"
                        Case Else
                    End Select
            End Select

            ' Applies proper casing to both tags, which normalises the casing of the text taken
            ' from DataMember in the Filter case.
            strPrefix = StrConv(strPrefix, vbProperCase)
            strSuffix = StrConv(strSuffix, vbProperCase)

            ' A column captioned exactly "Category" is always labelled "ID/Status" with the chosen
            ' tag.
            Select Case column.Caption
                Case "Category"
                    Return strPrefix & "ID/Status" & strSuffix
                Case Else

            End Select
            ' An empty caption falls back to the DataMember. With a Contact tag in PREFIX mode and
            ' DataMember "Phone", the result is "[Contact] Phone".
            If column.Caption.Length = 0 Then
                Return strPrefix & column.DataMember & strSuffix
            End If
            Return strPrefix & column.Caption & strSuffix
        Catch ex As Exception
            ' Failures such as a Nothing mode string or Nothing Tag come back as an empty label,
            ' which callers cannot tell apart from a genuinely empty name.
            Return String.Empty
        End Try
    End Function

End Class
