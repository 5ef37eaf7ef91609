' Five thin subclasses of BaseControlRadio, each tied to one Act table by setting Tablename right
' after the base constructor has run. Because the base constructor runs first, any base setup that
' reads Tablename during construction sees its earlier value.
Imports Act.Framework.Database
Imports Act.Framework.ACT

Namespace CustomControls
    Public Class BaseControlRadioCustom : Inherits BaseControlRadio
        Public Sub New()
            MyBase.New()
            MyBase.Tablename = ACTData.ACTTableName.TBL_CUSTOM
        End Sub
    End Class
    Public Class BaseControlRadioContact : Inherits BaseControlRadio
        Public Sub New()
            MyBase.New()
            MyBase.Tablename = ACTData.ACTTableName.TBL_CONTACT
        End Sub
    End Class
    Public Class BaseControlRadioCompany : Inherits BaseControlRadio
        Public Sub New()
            MyBase.New()
            MyBase.Tablename = ACTData.ACTTableName.TBL_COMPANY
        End Sub
    End Class
    Public Class BaseControlRadioGroup : Inherits BaseControlRadio
        Public Sub New()
            MyBase.New()
            MyBase.Tablename = ACTData.ACTTableName.TBL_GROUP
        End Sub
    End Class
    Public Class BaseControlRadioOpportunity : Inherits BaseControlRadio
        Public Sub New()
            MyBase.New()
            MyBase.Tablename = ACTData.ACTTableName.TBL_OPPORTUNITY
            ' The opportunity variant also shows its radio choices in a single column.
            Me.RadioGroup1.Properties.Columns = 1
        End Sub
    End Class
End Namespace
