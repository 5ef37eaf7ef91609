Namespace CustomControls

    ' Field control kinds that Components' ListOfActivities.vb builds on, written from their callers as no
    ' folder holds them: each is a BaseControl (which picks its editor from the field's type) preset as its
    ' callers need.

    ''' <summary>A BaseControl bound to a number field (OpportunitySpinner sets the field it shows).</summary>
    Public Class BaseControlNumber
        Inherits BaseControl
    End Class

    ''' <summary>A BaseControl bound to the opportunity's process stage (ProcessStageListControl).</summary>
    Public Class BaseControlStage
        Inherits BaseControl

        Public Sub New()
            MyBase.New()
            Me.TableType = ACTData.ACTTableName.Opportunity
            Me.FieldName = "Stage"
            Me.ColumnName = "STAGE"
        End Sub
    End Class

End Namespace
