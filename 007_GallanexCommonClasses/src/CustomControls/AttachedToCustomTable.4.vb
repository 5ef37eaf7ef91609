' Writes grid column aggregates back into fields of the currently bound entity, as one part of the
' partial AttachedToCustomTable control. For each column of the GridEX root table, RefreshMath
' reads a field alias from the column's header tooltip. It computes that column's aggregate over
' the first table of oDSsubItems and stores the result in the matching field of
' EntityBindingSource.Current. If any field changed, it refreshes the binding and reattaches the
' event handlers. It then asks the parent form to run CalculateMathFunctions.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Design
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities

Namespace CustomControls


    Partial Public Class AttachedToCustomTable
        Inherits usrAttachedToCustomTable


#Region "Functions"


        ''' <summary>
        ''' Nothing happens unless an entity name, an entity manager and a current bound item all
        ''' exist. Any exception stops the remaining columns and is only logged.
        ''' </summary>
        Private Sub RefreshMath()

            Try

                If EntityName Is Nothing Then Exit Sub
                If EntityManager Is Nothing Then Exit Sub
                If EntityBindingSource.Current Is Nothing Then Exit Sub

                ' Set when at least one field receives a new value; only then are the binding
                ' reset and the parent recalculation run.
                Dim isDirty As Boolean = False
                For Each column As GridEXColumn In GridEX_CustomTables.RootTable.Columns

                    ' Only columns whose tooltip holds text are linked to a destination field.
                    If Not column.HeaderToolTip Is Nothing Then 'If it is not null...

                        If column.HeaderToolTip <> String.Empty Then 'And is not empty string...

                            Dim fieldAlias As String = String.Empty
                            Try
                                ' The alias is the text between the first "[" and the first "]".
                                ' For "Total [Amount]", "[" is at 6 and "]" at 13, giving
                                ' Substring(7, 6) = "Amount". A tooltip with no "]" produces a
                                ' negative length, and the swallowed exception leaves the alias
                                ' empty.
                                fieldAlias = column.HeaderToolTip.Substring(column.HeaderToolTip.IndexOf("[") + 1, column.HeaderToolTip.IndexOf("]") - (column.HeaderToolTip.IndexOf("[") + 1))
                            Catch ex As Exception
                            End Try


                            Dim FilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition
                            ' The destination field is looked up by alias; a column without a
                            ' matching descriptor is skipped.
                            Dim fieldDefDest As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(fieldAlias, EntityManager)
                            If Not fieldDefDest Is Nothing Then


                                Dim math As Decimal = 0D

                                ' Each DataTable.Compute call uses an empty filter, so the
                                ' aggregate covers every row. A DBNull result, as for AVG or MAX
                                ' over a column with no values, becomes 0.
                                Select Case column.AggregateFunction
                                    Case Janus.Windows.GridEX.AggregateFunction.Avg
                                        If oDSsubItems.Tables(0).Compute("AVG(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("AVG(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    Case Janus.Windows.GridEX.AggregateFunction.Count
                                        If oDSsubItems.Tables(0).Compute("COUNT(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("COUNT(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    Case Janus.Windows.GridEX.AggregateFunction.Max
                                        If oDSsubItems.Tables(0).Compute("MAX(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("MAX(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    Case Janus.Windows.GridEX.AggregateFunction.Min
                                        If oDSsubItems.Tables(0).Compute("MIN(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("MIN(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    ' A column with no aggregate function still writes 0 into its
                                    ' linked field.
                                    Case Janus.Windows.GridEX.AggregateFunction.None
                                        math = 0D
                                    Case Janus.Windows.GridEX.AggregateFunction.StDev
                                        If oDSsubItems.Tables(0).Compute("StDev(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("StDev(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    Case Janus.Windows.GridEX.AggregateFunction.Sum
                                        If oDSsubItems.Tables(0).Compute("Sum(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("Sum(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                    Case Janus.Windows.GridEX.AggregateFunction.Var
                                        If oDSsubItems.Tables(0).Compute("Var(" & "[" & column.DataMember & "]" & ")", "") Is DBNull.Value Then
                                            math = 0D
                                        Else
                                            math = CDec(oDSsubItems.Tables(0).Compute("Var(" & "[" & column.DataMember & "]" & ")", ""))
                                        End If
                                End Select

                                ' The aggregate is converted to suit the destination field type. A
                                ' field is written only when its stored value differs, so
                                ' unchanged columns leave isDirty unset.
                                Select Case fieldDefDest.ACTFieldType
                                    Case Act.Framework.Database.FieldDataType.CurrencyField, Act.Framework.Database.FieldDataType.DecimalField
                                        If fieldDefDest.GetValue(EntityBindingSource.Current) <> math Then
                                            fieldDefDest.SetValue(EntityBindingSource.Current, math)
                                            isDirty = True
                                        End If
                                    Case Act.Framework.Database.FieldDataType.IntegerField
                                        ' Convert.ToInt32 rounds a Decimal to the nearest even
                                        ' integer, so 2.5 is stored as 2 and 3.5 as 4. A value
                                        ' outside the Int32 range throws, and the outer handler
                                        ' logs it.
                                        If fieldDefDest.GetValue(EntityBindingSource.Current) <> Convert.ToInt32(math) Then
                                            fieldDefDest.SetValue(EntityBindingSource.Current, Convert.ToInt32(math))
                                            isDirty = True
                                        End If
                                    Case Else
                                        ' Other field types receive the text formed by the
                                        ' column's FormatString. The comparison is therefore made
                                        ' against that formatted text.
                                        If fieldDefDest.GetValue(EntityBindingSource.Current) <> math.ToString(column.FormatString) Then
                                            fieldDefDest.SetValue(EntityBindingSource.Current, math.ToString(column.FormatString))
                                            isDirty = True
                                        End If
                                End Select

                            End If
                        End If
                    End If

                Next

                If isDirty Then

                    ' The handler is removed before ResetCurrentItem so that the
                    ' CurrentItemChanged event it raises does not reach EntityChanged.
                    RemoveHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    EntityBindingSource.ResetCurrentItem()
                    ' Each handler is removed before it is added again, which keeps exactly one
                    ' subscription even if RefreshMath runs many times.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                    ' A frmSubEntityItemEditGallanex parent is called directly. Any other parent's
                    ' CalculateMathFunctions is resolved late-bound at run time, and a parent
                    ' lacking it raises an exception that is logged below.
                    If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                        CType(Me.ParentForm, frmSubEntityItemEditGallanex).CalculateMathFunctions()
                    Else
                        CType(Me.ParentForm, Object).CalculateMathFunctions()
                    End If



                End If

            Catch ex As Exception
                ' Errors are logged under the method name and not rethrown, so the caller never
                ' sees a failure.
                LogError.Write(ex, "RefreshMath")
            End Try
        End Sub

#End Region

    End Class

End Namespace
