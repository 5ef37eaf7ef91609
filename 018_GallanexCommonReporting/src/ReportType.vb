''' <summary>
''' The report types of the report wizard (Gallanex.UI.ReportDesigner's frmWizard), which names this
''' enum at namespace level. The wizard takes a type from its grid as the row number plus one: Standard,
''' Label, 1-to-many Stepped, Grouped and List, Form Style, Multi Column, numbered as
''' ExportOptions.ReportType numbers its standard, 1-to-many, form and multi-column types. The other
''' names the wizard's parts give the same types share their values (the stepped type nests tables,
''' as TreeTest does for its type 3, and is the master-detail report the cascade flag reports).
''' </summary>
Public Enum ReportType
    Standard = 1
    StandardOneToOne = 1
    Label = 2
    Cascade = 3
    CascadeOneToMany = 3
    MasterDetail = 3
    GroupBy = 4
    GroupedOneToMany = 4
    CascadeComp = 5
    Record = 6
    Multi = 7
    MultiColumnreport = 7
    Advanced = 11
    BipartiteLabel = 12
    Table = 13
End Enum
