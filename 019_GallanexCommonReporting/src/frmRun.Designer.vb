Partial Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem50 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem51 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem52 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem53 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem54 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem55 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem56 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem57 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem58 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem59 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem60 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem61 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem60 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem62 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem61 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem63 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem64 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem65 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem64 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem66 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem65 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem67 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem68 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem69 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem68 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem70 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem69 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem71 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem72 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem73 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem72 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem74 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem73 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem75 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem74 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem76 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem75 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem77 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem76 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem78 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem77 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem79 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem78 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem80 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem79 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem81 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem80 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem82 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem81 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem84 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip47 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem82 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem85 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip48 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem83 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem86 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip49 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem84 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem87 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem85 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem88 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem86 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem89 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem87 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem90 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip53 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem88 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem91 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip54 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem89 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem92 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip55 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem90 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem93 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip56 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem91 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem94 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip57 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem92 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem95 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip58 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem93 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem96 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip59 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem94 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem97 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip60 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem95 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem98 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip61 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem96 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem99 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip62 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem97 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem100 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip63 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem98 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem101 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip64 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem99 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem102 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip65 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem100 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem103 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip66 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem101 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem104 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip67 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem102 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem105 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip68 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem103 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem106 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip69 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem104 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem107 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip70 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem105 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem108 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip71 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem106 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem109 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip72 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem107 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem110 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip73 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem108 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem111 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip74 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem109 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem112 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip75 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem110 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem113 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip76 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem111 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem114 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip77 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem112 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem115 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip78 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem113 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem116 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip79 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem114 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem117 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip80 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem115 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem118 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip81 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem116 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem119 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip82 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem117 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem120 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip83 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem118 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem121 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip84 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem119 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem122 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip85 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem120 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem123 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip86 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem121 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem124 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip87 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem122 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem125 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip88 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem123 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem126 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.PrintRibbonController1 = New DevExpress.XtraPrinting.Preview.PrintRibbonController(Me.components)
        Me.PrintControl1 = New DevExpress.XtraPrinting.Control.PrintControl
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.PrintPreviewBarItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.mnu_Print = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.mnu_QuickPrint = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem18 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem19 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem20 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem21 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem22 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.mnu_Close = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem26 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem27 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem28 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem29 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem30 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem31 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem32 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem33 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem34 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem35 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem36 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem37 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem38 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem39 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem40 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem41 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem42 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem43 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem44 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem45 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem46 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem47 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.ProgressBarEditItem1 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.PrintPreviewBarItem48 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
        Me.ZoomTrackBarEditItem1 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
        Me.mnu_Preview = New DevExpress.XtraBars.BarButtonItem
        Me.PrintPreviewBarItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintRibbonController2 = New DevExpress.XtraPrinting.Preview.PrintRibbonController(Me.components)
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem
        Me.ProgressBarEditItem2 = New DevExpress.XtraPrinting.Preview.ProgressBarEditItem
        Me.RepositoryItemProgressBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.PrintPreviewBarItem89 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.ZoomTrackBarEditItem2 = New DevExpress.XtraPrinting.Preview.ZoomTrackBarEditItem
        Me.RepositoryItemZoomTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
        Me.PrintPreviewBarItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem23 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem24 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem25 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem49 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem50 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem51 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem52 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem53 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem54 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem55 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem56 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem57 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem58 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem59 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem60 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem61 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem62 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem63 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem64 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem65 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem67 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem68 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem69 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem70 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem71 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem72 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem73 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem74 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem75 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem76 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem77 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem78 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem79 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem80 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem81 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem82 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem83 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem84 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem85 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem86 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem87 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.PrintPreviewBarItem88 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
        Me.mnu_ClosePreview = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_home = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Paramteres2 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Parameters = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Preview2 = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_ShowQuery = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_Help = New DevExpress.XtraBars.BarButtonItem
        Me.mnu_helpPreview = New DevExpress.XtraBars.BarButtonItem
        Me.ribbonGallerySkins = New DevExpress.XtraBars.RibbonGalleryBarItem
        Me.RibbonPageRun = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
        Me.PrintPreviewRibbonPageGroup2 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.PrintPreviewRibbonPageGroup7 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.RibbonPagePreview = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage
        Me.PrintPreviewRibbonPageGroup3 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.PrintPreviewRibbonPageGroup9 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup4 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup5 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup6 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.PrintPreviewRibbonPageGroup8 = New DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cboReportCriteria = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.lblTableName = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkHideDetails = New System.Windows.Forms.CheckBox
        Me.uiPanelScriptParameters = New System.Windows.Forms.Panel
        Me.pnlCurrentWhereClause = New System.Windows.Forms.Panel
        Me.lnlCurrentWhereCluase = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.txtScriptParameters = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        CType(Me.PrintRibbonController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintRibbonController2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilterContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.uiPanelScriptParameters.SuspendLayout()
        Me.pnlCurrentWhereClause.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintRibbonController1
        '
        Me.PrintRibbonController1.PrintControl = Me.PrintControl1
        Me.PrintRibbonController1.RibbonControl = Me.RibbonControl1
        Me.PrintRibbonController1.RibbonStatusBar = Me.RibbonStatusBar1
        '
        'PrintControl1
        '
        Me.PrintControl1.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.PrintControl1.ForeColor = System.Drawing.Color.Empty
        Me.PrintControl1.IsMetric = False
        Me.PrintControl1.Location = New System.Drawing.Point(170, 91)
        Me.PrintControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PrintControl1.Name = "PrintControl1"
        Me.PrintControl1.Size = New System.Drawing.Size(564, 158)
        Me.PrintControl1.TabIndex = 0
        Me.PrintControl1.TooltipFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.PrintControl1.Visible = False
        '
        'RibbonControl1
        '
        Me.RibbonControl1.AllowMinimizeRibbon = False
        Me.RibbonControl1.ApplicationButtonText = Nothing
        Me.RibbonControl1.ApplicationIcon = PrintRibbonControllerResources.run_Report_Green
        Me.RibbonControl1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.ExpandCollapseItem.Name = ""
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.PrintPreviewBarItem1, Me.PrintPreviewBarItem3, Me.mnu_Print, Me.mnu_QuickPrint, Me.PrintPreviewBarItem7, Me.PrintPreviewBarItem8, Me.PrintPreviewBarItem9, Me.PrintPreviewBarItem10, Me.PrintPreviewBarItem11, Me.PrintPreviewBarItem12, Me.PrintPreviewBarItem13, Me.PrintPreviewBarItem14, Me.PrintPreviewBarItem15, Me.PrintPreviewBarItem16, Me.PrintPreviewBarItem17, Me.PrintPreviewBarItem18, Me.PrintPreviewBarItem19, Me.PrintPreviewBarItem20, Me.PrintPreviewBarItem21, Me.PrintPreviewBarItem22, Me.mnu_Close, Me.PrintPreviewBarItem26, Me.PrintPreviewBarItem27, Me.PrintPreviewBarItem28, Me.PrintPreviewBarItem29, Me.PrintPreviewBarItem30, Me.PrintPreviewBarItem31, Me.PrintPreviewBarItem32, Me.PrintPreviewBarItem33, Me.PrintPreviewBarItem34, Me.PrintPreviewBarItem35, Me.PrintPreviewBarItem36, Me.PrintPreviewBarItem37, Me.PrintPreviewBarItem38, Me.PrintPreviewBarItem39, Me.PrintPreviewBarItem40, Me.PrintPreviewBarItem41, Me.PrintPreviewBarItem42, Me.PrintPreviewBarItem43, Me.PrintPreviewBarItem44, Me.PrintPreviewBarItem45, Me.PrintPreviewBarItem46, Me.PrintPreviewBarItem47, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.ProgressBarEditItem1, Me.PrintPreviewBarItem48, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.ZoomTrackBarEditItem1, Me.mnu_Preview, Me.PrintPreviewBarItem2, Me.PrintPreviewBarItem5, Me.PrintPreviewBarItem23, Me.PrintPreviewBarItem24, Me.PrintPreviewBarItem25, Me.PrintPreviewBarItem49, Me.PrintPreviewBarItem50, Me.PrintPreviewBarItem51, Me.PrintPreviewBarItem52, Me.PrintPreviewBarItem53, Me.PrintPreviewBarItem54, Me.PrintPreviewBarItem55, Me.PrintPreviewBarItem56, Me.PrintPreviewBarItem57, Me.PrintPreviewBarItem58, Me.PrintPreviewBarItem59, Me.PrintPreviewBarItem60, Me.PrintPreviewBarItem61, Me.PrintPreviewBarItem62, Me.PrintPreviewBarItem63, Me.PrintPreviewBarItem64, Me.PrintPreviewBarItem65, Me.PrintPreviewBarItem67, Me.PrintPreviewBarItem68, Me.PrintPreviewBarItem69, Me.PrintPreviewBarItem70, Me.PrintPreviewBarItem71, Me.PrintPreviewBarItem72, Me.PrintPreviewBarItem73, Me.PrintPreviewBarItem74, Me.PrintPreviewBarItem75, Me.PrintPreviewBarItem76, Me.PrintPreviewBarItem77, Me.PrintPreviewBarItem78, Me.PrintPreviewBarItem79, Me.PrintPreviewBarItem80, Me.PrintPreviewBarItem81, Me.PrintPreviewBarItem82, Me.PrintPreviewBarItem83, Me.PrintPreviewBarItem84, Me.PrintPreviewBarItem85, Me.PrintPreviewBarItem86, Me.PrintPreviewBarItem87, Me.PrintPreviewBarItem88, Me.BarStaticItem2, Me.ProgressBarEditItem2, Me.PrintPreviewBarItem89, Me.BarButtonItem2, Me.ZoomTrackBarEditItem2, Me.mnu_ClosePreview, Me.mnu_home, Me.BarButtonItem3, Me.mnu_Paramteres2, Me.mnu_Parameters, Me.mnu_Preview2, Me.mnu_ShowQuery, Me.mnu_Help, Me.mnu_helpPreview, Me.ribbonGallerySkins})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 129
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageRun, Me.RibbonPagePreview})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemProgressBar2, Me.RepositoryItemZoomTrackBar2})
        Me.RibbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Size = New System.Drawing.Size(1253, 164)
        Me.RibbonControl1.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.TransparentEditors = True
        '
        'PrintPreviewBarItem1
        '
        Me.PrintPreviewBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem1.Caption = "Bookmarks"
        Me.PrintPreviewBarItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem1.Enabled = False
        Me.PrintPreviewBarItem1.Id = 1
        Me.PrintPreviewBarItem1.Name = "PrintPreviewBarItem1"
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem36.Text = "Document Map"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Open the Document Map, which allows you to navigate through a structural view of " & _
            "the document."
        SuperToolTip1.Items.Add(ToolTipTitleItem36)
        SuperToolTip1.Items.Add(ToolTipItem36)
        SuperToolTip1.MaxWidth = 210
        Me.PrintPreviewBarItem1.SuperTip = SuperToolTip1
        '
        'PrintPreviewBarItem3
        '
        Me.PrintPreviewBarItem3.Caption = "Find"
        Me.PrintPreviewBarItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem3.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem3.Enabled = False
        Me.PrintPreviewBarItem3.Id = 3
        Me.PrintPreviewBarItem3.Name = "PrintPreviewBarItem3"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem37.Text = "Find"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Show the Find dialog to find text in the document."
        SuperToolTip2.Items.Add(ToolTipTitleItem37)
        SuperToolTip2.Items.Add(ToolTipItem37)
        SuperToolTip2.MaxWidth = 210
        Me.PrintPreviewBarItem3.SuperTip = SuperToolTip2
        '
        'mnu_Print
        '
        Me.mnu_Print.Caption = "Print"
        Me.mnu_Print.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_Print.Enabled = False
        Me.mnu_Print.Id = 5
        Me.mnu_Print.LargeGlyph = CType(resources.GetObject("mnu_Print.LargeGlyph"), System.Drawing.Image)
        Me.mnu_Print.LargeWidth = 50
        Me.mnu_Print.Name = "mnu_Print"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "Print (Ctrl+P)"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip3.Items.Add(ToolTipTitleItem38)
        SuperToolTip3.Items.Add(ToolTipItem38)
        SuperToolTip3.MaxWidth = 210
        Me.mnu_Print.SuperTip = SuperToolTip3
        '
        'mnu_QuickPrint
        '
        Me.mnu_QuickPrint.Caption = "Quick Print"
        Me.mnu_QuickPrint.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_QuickPrint.Id = 6
        Me.mnu_QuickPrint.LargeGlyph = CType(resources.GetObject("mnu_QuickPrint.LargeGlyph"), System.Drawing.Image)
        Me.mnu_QuickPrint.LargeWidth = 50
        Me.mnu_QuickPrint.Name = "mnu_QuickPrint"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "Quick Print"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip4.Items.Add(ToolTipTitleItem39)
        SuperToolTip4.Items.Add(ToolTipItem39)
        SuperToolTip4.MaxWidth = 210
        Me.mnu_QuickPrint.SuperTip = SuperToolTip4
        '
        'PrintPreviewBarItem7
        '
        Me.PrintPreviewBarItem7.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem7.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem7.Enabled = False
        Me.PrintPreviewBarItem7.Id = 7
        Me.PrintPreviewBarItem7.Name = "PrintPreviewBarItem7"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem40.Text = "Page Setup"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Show the Page Setup dialog."
        SuperToolTip5.Items.Add(ToolTipTitleItem40)
        SuperToolTip5.Items.Add(ToolTipItem40)
        SuperToolTip5.MaxWidth = 210
        Me.PrintPreviewBarItem7.SuperTip = SuperToolTip5
        '
        'PrintPreviewBarItem8
        '
        Me.PrintPreviewBarItem8.Caption = "Header/Footer"
        Me.PrintPreviewBarItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem8.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem8.Enabled = False
        Me.PrintPreviewBarItem8.Id = 8
        Me.PrintPreviewBarItem8.Name = "PrintPreviewBarItem8"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem41.Text = "Header and Footer"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Edit the header and footer of the document."
        SuperToolTip6.Items.Add(ToolTipTitleItem41)
        SuperToolTip6.Items.Add(ToolTipItem41)
        SuperToolTip6.MaxWidth = 210
        Me.PrintPreviewBarItem8.SuperTip = SuperToolTip6
        '
        'PrintPreviewBarItem9
        '
        Me.PrintPreviewBarItem9.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem9.Caption = "Scale"
        Me.PrintPreviewBarItem9.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem9.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem9.Enabled = False
        Me.PrintPreviewBarItem9.Id = 9
        Me.PrintPreviewBarItem9.Name = "PrintPreviewBarItem9"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem42.Text = "Scale"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip7.Items.Add(ToolTipTitleItem42)
        SuperToolTip7.Items.Add(ToolTipItem42)
        SuperToolTip7.MaxWidth = 210
        Me.PrintPreviewBarItem9.SuperTip = SuperToolTip7
        '
        'PrintPreviewBarItem10
        '
        Me.PrintPreviewBarItem10.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem10.Caption = "Pointer"
        Me.PrintPreviewBarItem10.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem10.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem10.Down = True
        Me.PrintPreviewBarItem10.Enabled = False
        Me.PrintPreviewBarItem10.GroupIndex = 1
        Me.PrintPreviewBarItem10.Id = 10
        Me.PrintPreviewBarItem10.Name = "PrintPreviewBarItem10"
        Me.PrintPreviewBarItem10.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem43.Text = "Mouse Pointer"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Show the mouse pointer."
        SuperToolTip8.Items.Add(ToolTipTitleItem43)
        SuperToolTip8.Items.Add(ToolTipItem44)
        SuperToolTip8.MaxWidth = 210
        Me.PrintPreviewBarItem10.SuperTip = SuperToolTip8
        '
        'PrintPreviewBarItem11
        '
        Me.PrintPreviewBarItem11.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem11.Caption = "Hand Tool"
        Me.PrintPreviewBarItem11.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem11.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem11.Enabled = False
        Me.PrintPreviewBarItem11.GroupIndex = 1
        Me.PrintPreviewBarItem11.Id = 11
        Me.PrintPreviewBarItem11.Name = "PrintPreviewBarItem11"
        Me.PrintPreviewBarItem11.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem44.Text = "Hand Tool"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip9.Items.Add(ToolTipTitleItem44)
        SuperToolTip9.Items.Add(ToolTipItem45)
        SuperToolTip9.MaxWidth = 210
        Me.PrintPreviewBarItem11.SuperTip = SuperToolTip9
        '
        'PrintPreviewBarItem12
        '
        Me.PrintPreviewBarItem12.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem12.Caption = "Magnifier"
        Me.PrintPreviewBarItem12.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem12.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem12.Enabled = False
        Me.PrintPreviewBarItem12.GroupIndex = 1
        Me.PrintPreviewBarItem12.Id = 12
        Me.PrintPreviewBarItem12.Name = "PrintPreviewBarItem12"
        Me.PrintPreviewBarItem12.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem45.Text = "Magnifier"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a docume" & _
            "nt zooms it so that a single page becomes entirely visible, while clicking anothe" & _
            "r time zooms it to 100% of the normal size."
        SuperToolTip10.Items.Add(ToolTipTitleItem45)
        SuperToolTip10.Items.Add(ToolTipItem47)
        SuperToolTip10.MaxWidth = 210
        Me.PrintPreviewBarItem12.SuperTip = SuperToolTip10
        '
        'PrintPreviewBarItem13
        '
        Me.PrintPreviewBarItem13.Caption = "Zoom Out"
        Me.PrintPreviewBarItem13.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem13.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem13.Enabled = False
        Me.PrintPreviewBarItem13.Id = 13
        Me.PrintPreviewBarItem13.Name = "PrintPreviewBarItem13"
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem46.Text = "Zoom Out"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip11.Items.Add(ToolTipTitleItem46)
        SuperToolTip11.Items.Add(ToolTipItem48)
        SuperToolTip11.MaxWidth = 210
        Me.PrintPreviewBarItem13.SuperTip = SuperToolTip11
        '
        'PrintPreviewBarItem14
        '
        Me.PrintPreviewBarItem14.Caption = "Zoom In"
        Me.PrintPreviewBarItem14.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem14.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem14.Enabled = False
        Me.PrintPreviewBarItem14.Id = 14
        Me.PrintPreviewBarItem14.Name = "PrintPreviewBarItem14"
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem47.Text = "Zoom In"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip12.Items.Add(ToolTipTitleItem47)
        SuperToolTip12.Items.Add(ToolTipItem49)
        SuperToolTip12.MaxWidth = 210
        Me.PrintPreviewBarItem14.SuperTip = SuperToolTip12
        '
        'PrintPreviewBarItem15
        '
        Me.PrintPreviewBarItem15.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem15.Caption = "Zoom"
        Me.PrintPreviewBarItem15.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem15.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem15.Enabled = False
        Me.PrintPreviewBarItem15.Id = 15
        Me.PrintPreviewBarItem15.Name = "PrintPreviewBarItem15"
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem48.Text = "Zoom"
        ToolTipItem50.LeftIndent = 6
        ToolTipItem50.Text = "Change the zoom level of the document preview."
        SuperToolTip13.Items.Add(ToolTipTitleItem48)
        SuperToolTip13.Items.Add(ToolTipItem50)
        SuperToolTip13.MaxWidth = 210
        Me.PrintPreviewBarItem15.SuperTip = SuperToolTip13
        '
        'PrintPreviewBarItem16
        '
        Me.PrintPreviewBarItem16.Caption = "First Page"
        Me.PrintPreviewBarItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem16.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem16.Enabled = False
        Me.PrintPreviewBarItem16.Id = 16
        Me.PrintPreviewBarItem16.Name = "PrintPreviewBarItem16"
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem49.Text = "First Page (Ctrl+Home)"
        ToolTipItem51.LeftIndent = 6
        ToolTipItem51.Text = "Navigate to the first page of the document."
        SuperToolTip14.Items.Add(ToolTipTitleItem49)
        SuperToolTip14.Items.Add(ToolTipItem51)
        SuperToolTip14.MaxWidth = 210
        Me.PrintPreviewBarItem16.SuperTip = SuperToolTip14
        '
        'PrintPreviewBarItem17
        '
        Me.PrintPreviewBarItem17.Caption = "Previous Page"
        Me.PrintPreviewBarItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem17.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem17.Enabled = False
        Me.PrintPreviewBarItem17.Id = 17
        Me.PrintPreviewBarItem17.Name = "PrintPreviewBarItem17"
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem50.Text = "Previous Page (PageUp)"
        ToolTipItem52.LeftIndent = 6
        ToolTipItem52.Text = "Navigate to the previous page of the document."
        SuperToolTip15.Items.Add(ToolTipTitleItem50)
        SuperToolTip15.Items.Add(ToolTipItem52)
        SuperToolTip15.MaxWidth = 210
        Me.PrintPreviewBarItem17.SuperTip = SuperToolTip15
        '
        'PrintPreviewBarItem18
        '
        Me.PrintPreviewBarItem18.Caption = "Next  Page "
        Me.PrintPreviewBarItem18.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem18.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem18.Enabled = False
        Me.PrintPreviewBarItem18.Id = 18
        Me.PrintPreviewBarItem18.Name = "PrintPreviewBarItem18"
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem51.Text = "Next Page (PageDown)"
        ToolTipItem53.LeftIndent = 6
        ToolTipItem53.Text = "Navigate to the next page of the document."
        SuperToolTip16.Items.Add(ToolTipTitleItem51)
        SuperToolTip16.Items.Add(ToolTipItem53)
        SuperToolTip16.MaxWidth = 210
        Me.PrintPreviewBarItem18.SuperTip = SuperToolTip16
        '
        'PrintPreviewBarItem19
        '
        Me.PrintPreviewBarItem19.Caption = "Last  Page "
        Me.PrintPreviewBarItem19.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem19.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem19.Enabled = False
        Me.PrintPreviewBarItem19.Id = 19
        Me.PrintPreviewBarItem19.Name = "PrintPreviewBarItem19"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem52.Text = "Last Page (Ctrl+End)"
        ToolTipItem54.LeftIndent = 6
        ToolTipItem54.Text = "Navigate to the last page of the document."
        SuperToolTip17.Items.Add(ToolTipTitleItem52)
        SuperToolTip17.Items.Add(ToolTipItem54)
        SuperToolTip17.MaxWidth = 210
        Me.PrintPreviewBarItem19.SuperTip = SuperToolTip17
        '
        'PrintPreviewBarItem20
        '
        Me.PrintPreviewBarItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem20.Caption = "Many Pages"
        Me.PrintPreviewBarItem20.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem20.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem20.Enabled = False
        Me.PrintPreviewBarItem20.Id = 20
        Me.PrintPreviewBarItem20.Name = "PrintPreviewBarItem20"
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem53.Text = "View Many Pages"
        ToolTipItem55.LeftIndent = 6
        ToolTipItem55.Text = "Choose the page layout to arrange the document pages in preview."
        SuperToolTip18.Items.Add(ToolTipTitleItem53)
        SuperToolTip18.Items.Add(ToolTipItem55)
        SuperToolTip18.MaxWidth = 210
        Me.PrintPreviewBarItem20.SuperTip = SuperToolTip18
        '
        'PrintPreviewBarItem21
        '
        Me.PrintPreviewBarItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem21.Caption = "Page Color"
        Me.PrintPreviewBarItem21.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem21.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem21.Enabled = False
        Me.PrintPreviewBarItem21.Id = 21
        Me.PrintPreviewBarItem21.Name = "PrintPreviewBarItem21"
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem54.Text = "Background Color"
        ToolTipItem56.LeftIndent = 6
        ToolTipItem56.Text = "Choose a color for the background of the document pages."
        SuperToolTip19.Items.Add(ToolTipTitleItem54)
        SuperToolTip19.Items.Add(ToolTipItem56)
        SuperToolTip19.MaxWidth = 210
        Me.PrintPreviewBarItem21.SuperTip = SuperToolTip19
        '
        'PrintPreviewBarItem22
        '
        Me.PrintPreviewBarItem22.Caption = "Watermark"
        Me.PrintPreviewBarItem22.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem22.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem22.Enabled = False
        Me.PrintPreviewBarItem22.Id = 22
        Me.PrintPreviewBarItem22.Name = "PrintPreviewBarItem22"
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem55.Text = "Watermark"
        ToolTipItem57.LeftIndent = 6
        ToolTipItem57.Text = "Insert ghosted text or image behind the content of a page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is often us" & _
            "ed to indicate that a document is to be treated specially."
        SuperToolTip20.Items.Add(ToolTipTitleItem55)
        SuperToolTip20.Items.Add(ToolTipItem57)
        SuperToolTip20.MaxWidth = 210
        Me.PrintPreviewBarItem22.SuperTip = SuperToolTip20
        '
        'mnu_Close
        '
        Me.mnu_Close.Caption = "Close"
        Me.mnu_Close.ContextSpecifier = Me.PrintRibbonController1
        Me.mnu_Close.Id = 25
        Me.mnu_Close.LargeGlyph = CType(resources.GetObject("mnu_Close.LargeGlyph"), System.Drawing.Image)
        Me.mnu_Close.LargeWidth = 50
        Me.mnu_Close.Name = "mnu_Close"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem56.Text = "Close Print Preview"
        ToolTipItem58.LeftIndent = 6
        ToolTipItem58.Text = "Close Print Preview of the document."
        SuperToolTip21.Items.Add(ToolTipTitleItem56)
        SuperToolTip21.Items.Add(ToolTipItem58)
        SuperToolTip21.MaxWidth = 210
        Me.mnu_Close.SuperTip = SuperToolTip21
        '
        'PrintPreviewBarItem26
        '
        Me.PrintPreviewBarItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem26.Caption = "Orientation"
        Me.PrintPreviewBarItem26.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem26.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem26.Enabled = False
        Me.PrintPreviewBarItem26.Id = 26
        Me.PrintPreviewBarItem26.Name = "PrintPreviewBarItem26"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem57.Text = "Page Orientation"
        ToolTipItem59.LeftIndent = 6
        ToolTipItem59.Text = "Switch the pages between portrait and landscape layouts."
        SuperToolTip22.Items.Add(ToolTipTitleItem57)
        SuperToolTip22.Items.Add(ToolTipItem59)
        SuperToolTip22.MaxWidth = 210
        Me.PrintPreviewBarItem26.SuperTip = SuperToolTip22
        '
        'PrintPreviewBarItem27
        '
        Me.PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem27.Caption = "Size"
        Me.PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        Me.PrintPreviewBarItem27.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem27.Enabled = False
        Me.PrintPreviewBarItem27.Id = 27
        Me.PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem58.Text = "Page Size"
        ToolTipItem60.LeftIndent = 6
        ToolTipItem60.Text = "Choose the paper size of the document."
        SuperToolTip23.Items.Add(ToolTipTitleItem58)
        SuperToolTip23.Items.Add(ToolTipItem60)
        SuperToolTip23.MaxWidth = 210
        Me.PrintPreviewBarItem27.SuperTip = SuperToolTip23
        '
        'PrintPreviewBarItem28
        '
        Me.PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem28.Caption = "Margins"
        Me.PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem28.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem28.Enabled = False
        Me.PrintPreviewBarItem28.Id = 28
        Me.PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem59.Text = "Page Margins"
        ToolTipItem61.LeftIndent = 6
        ToolTipItem61.Text = "Select the margin sizes for the entire document." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To apply specific margin siz" & _
            "es to the document, click Custom Margins."
        SuperToolTip24.Items.Add(ToolTipTitleItem59)
        SuperToolTip24.Items.Add(ToolTipItem61)
        SuperToolTip24.MaxWidth = 210
        Me.PrintPreviewBarItem28.SuperTip = SuperToolTip24
        '
        'PrintPreviewBarItem29
        '
        Me.PrintPreviewBarItem29.Caption = "PDF File"
        Me.PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem29.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem29.Enabled = False
        Me.PrintPreviewBarItem29.Id = 29
        Me.PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem60.Text = "E-Mail As PDF"
        ToolTipItem62.LeftIndent = 6
        ToolTipItem62.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip25.Items.Add(ToolTipTitleItem60)
        SuperToolTip25.Items.Add(ToolTipItem62)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem29.SuperTip = SuperToolTip25
        '
        'PrintPreviewBarItem30
        '
        Me.PrintPreviewBarItem30.Caption = "Text File"
        Me.PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem30.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem30.Description = "Plain Text"
        Me.PrintPreviewBarItem30.Enabled = False
        Me.PrintPreviewBarItem30.Id = 30
        Me.PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem61.Text = "E-Mail As Text"
        ToolTipItem63.LeftIndent = 6
        ToolTipItem63.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip26.Items.Add(ToolTipTitleItem61)
        SuperToolTip26.Items.Add(ToolTipItem63)
        SuperToolTip26.MaxWidth = 210
        Me.PrintPreviewBarItem30.SuperTip = SuperToolTip26
        '
        'PrintPreviewBarItem31
        '
        Me.PrintPreviewBarItem31.Caption = "CSV File"
        Me.PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem31.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem31.Enabled = False
        Me.PrintPreviewBarItem31.Id = 31
        Me.PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem62.Text = "E-Mail As CSV"
        ToolTipItem64.LeftIndent = 6
        ToolTipItem64.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip27.Items.Add(ToolTipTitleItem62)
        SuperToolTip27.Items.Add(ToolTipItem64)
        SuperToolTip27.MaxWidth = 210
        Me.PrintPreviewBarItem31.SuperTip = SuperToolTip27
        '
        'PrintPreviewBarItem32
        '
        Me.PrintPreviewBarItem32.Caption = "MHT File"
        Me.PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem32.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem32.Description = "Single File Web Page"
        Me.PrintPreviewBarItem32.Enabled = False
        Me.PrintPreviewBarItem32.Id = 32
        Me.PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem63.Text = "E-Mail As MHT"
        ToolTipItem65.LeftIndent = 6
        ToolTipItem65.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip28.Items.Add(ToolTipTitleItem63)
        SuperToolTip28.Items.Add(ToolTipItem65)
        SuperToolTip28.MaxWidth = 210
        Me.PrintPreviewBarItem32.SuperTip = SuperToolTip28
        '
        'PrintPreviewBarItem33
        '
        Me.PrintPreviewBarItem33.Caption = "XLS File"
        Me.PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem33.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem33.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem33.Enabled = False
        Me.PrintPreviewBarItem33.Id = 33
        Me.PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem64.Text = "E-Mail As XLS"
        ToolTipItem66.LeftIndent = 6
        ToolTipItem66.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip29.Items.Add(ToolTipTitleItem64)
        SuperToolTip29.Items.Add(ToolTipItem66)
        SuperToolTip29.MaxWidth = 210
        Me.PrintPreviewBarItem33.SuperTip = SuperToolTip29
        '
        'PrintPreviewBarItem34
        '
        Me.PrintPreviewBarItem34.Caption = "XLSX File"
        Me.PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem34.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem34.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem34.Enabled = False
        Me.PrintPreviewBarItem34.Id = 34
        Me.PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem65.Text = "E-Mail As XLSX"
        ToolTipItem67.LeftIndent = 6
        ToolTipItem67.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip30.Items.Add(ToolTipTitleItem65)
        SuperToolTip30.Items.Add(ToolTipItem67)
        SuperToolTip30.MaxWidth = 210
        Me.PrintPreviewBarItem34.SuperTip = SuperToolTip30
        '
        'PrintPreviewBarItem35
        '
        Me.PrintPreviewBarItem35.Caption = "RTF File"
        Me.PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem35.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem35.Description = "Rich Text Format"
        Me.PrintPreviewBarItem35.Enabled = False
        Me.PrintPreviewBarItem35.Id = 35
        Me.PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem66.Text = "E-Mail As RTF"
        ToolTipItem68.LeftIndent = 6
        ToolTipItem68.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip31.Items.Add(ToolTipTitleItem66)
        SuperToolTip31.Items.Add(ToolTipItem68)
        SuperToolTip31.MaxWidth = 210
        Me.PrintPreviewBarItem35.SuperTip = SuperToolTip31
        '
        'PrintPreviewBarItem36
        '
        Me.PrintPreviewBarItem36.Caption = "Image File"
        Me.PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem36.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem36.Enabled = False
        Me.PrintPreviewBarItem36.Id = 36
        Me.PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip32.FixedTooltipWidth = True
        ToolTipTitleItem67.Text = "E-Mail As Image"
        ToolTipItem69.LeftIndent = 6
        ToolTipItem69.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip32.Items.Add(ToolTipTitleItem67)
        SuperToolTip32.Items.Add(ToolTipItem69)
        SuperToolTip32.MaxWidth = 210
        Me.PrintPreviewBarItem36.SuperTip = SuperToolTip32
        '
        'PrintPreviewBarItem37
        '
        Me.PrintPreviewBarItem37.Caption = "PDF File"
        Me.PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem37.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem37.Enabled = False
        Me.PrintPreviewBarItem37.Id = 37
        Me.PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip33.FixedTooltipWidth = True
        ToolTipTitleItem68.Text = "Export to PDF"
        ToolTipItem70.LeftIndent = 6
        ToolTipItem70.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip33.Items.Add(ToolTipTitleItem68)
        SuperToolTip33.Items.Add(ToolTipItem70)
        SuperToolTip33.MaxWidth = 210
        Me.PrintPreviewBarItem37.SuperTip = SuperToolTip33
        '
        'PrintPreviewBarItem38
        '
        Me.PrintPreviewBarItem38.Caption = "HTML File"
        Me.PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem38.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem38.Description = "Web Page"
        Me.PrintPreviewBarItem38.Enabled = False
        Me.PrintPreviewBarItem38.Id = 38
        Me.PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip34.FixedTooltipWidth = True
        ToolTipTitleItem69.Text = "Export to HTML"
        ToolTipItem71.LeftIndent = 6
        ToolTipItem71.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip34.Items.Add(ToolTipTitleItem69)
        SuperToolTip34.Items.Add(ToolTipItem71)
        SuperToolTip34.MaxWidth = 210
        Me.PrintPreviewBarItem38.SuperTip = SuperToolTip34
        '
        'PrintPreviewBarItem39
        '
        Me.PrintPreviewBarItem39.Caption = "Text File"
        Me.PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem39.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem39.Description = "Plain Text"
        Me.PrintPreviewBarItem39.Enabled = False
        Me.PrintPreviewBarItem39.Id = 39
        Me.PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip35.FixedTooltipWidth = True
        ToolTipTitleItem70.Text = "Export to Text"
        ToolTipItem72.LeftIndent = 6
        ToolTipItem72.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip35.Items.Add(ToolTipTitleItem70)
        SuperToolTip35.Items.Add(ToolTipItem72)
        SuperToolTip35.MaxWidth = 210
        Me.PrintPreviewBarItem39.SuperTip = SuperToolTip35
        '
        'PrintPreviewBarItem40
        '
        Me.PrintPreviewBarItem40.Caption = "CSV File"
        Me.PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem40.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem40.Enabled = False
        Me.PrintPreviewBarItem40.Id = 40
        Me.PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip36.FixedTooltipWidth = True
        ToolTipTitleItem71.Text = "Export to CSV"
        ToolTipItem73.LeftIndent = 6
        ToolTipItem73.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip36.Items.Add(ToolTipTitleItem71)
        SuperToolTip36.Items.Add(ToolTipItem73)
        SuperToolTip36.MaxWidth = 210
        Me.PrintPreviewBarItem40.SuperTip = SuperToolTip36
        '
        'PrintPreviewBarItem41
        '
        Me.PrintPreviewBarItem41.Caption = "MHT File"
        Me.PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem41.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem41.Description = "Single File Web Page"
        Me.PrintPreviewBarItem41.Enabled = False
        Me.PrintPreviewBarItem41.Id = 41
        Me.PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip37.FixedTooltipWidth = True
        ToolTipTitleItem72.Text = "Export to MHT"
        ToolTipItem74.LeftIndent = 6
        ToolTipItem74.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip37.Items.Add(ToolTipTitleItem72)
        SuperToolTip37.Items.Add(ToolTipItem74)
        SuperToolTip37.MaxWidth = 210
        Me.PrintPreviewBarItem41.SuperTip = SuperToolTip37
        '
        'PrintPreviewBarItem42
        '
        Me.PrintPreviewBarItem42.Caption = "XLS File"
        Me.PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem42.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem42.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem42.Enabled = False
        Me.PrintPreviewBarItem42.Id = 42
        Me.PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip38.FixedTooltipWidth = True
        ToolTipTitleItem73.Text = "Export to XLS"
        ToolTipItem75.LeftIndent = 6
        ToolTipItem75.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip38.Items.Add(ToolTipTitleItem73)
        SuperToolTip38.Items.Add(ToolTipItem75)
        SuperToolTip38.MaxWidth = 210
        Me.PrintPreviewBarItem42.SuperTip = SuperToolTip38
        '
        'PrintPreviewBarItem43
        '
        Me.PrintPreviewBarItem43.Caption = "XLSX File"
        Me.PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem43.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem43.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem43.Enabled = False
        Me.PrintPreviewBarItem43.Id = 43
        Me.PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip39.FixedTooltipWidth = True
        ToolTipTitleItem74.Text = "Export to XLSX"
        ToolTipItem76.LeftIndent = 6
        ToolTipItem76.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip39.Items.Add(ToolTipTitleItem74)
        SuperToolTip39.Items.Add(ToolTipItem76)
        SuperToolTip39.MaxWidth = 210
        Me.PrintPreviewBarItem43.SuperTip = SuperToolTip39
        '
        'PrintPreviewBarItem44
        '
        Me.PrintPreviewBarItem44.Caption = "RTF File"
        Me.PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem44.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem44.Description = "Rich Text Format"
        Me.PrintPreviewBarItem44.Enabled = False
        Me.PrintPreviewBarItem44.Id = 44
        Me.PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip40.FixedTooltipWidth = True
        ToolTipTitleItem75.Text = "Export to RTF"
        ToolTipItem77.LeftIndent = 6
        ToolTipItem77.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip40.Items.Add(ToolTipTitleItem75)
        SuperToolTip40.Items.Add(ToolTipItem77)
        SuperToolTip40.MaxWidth = 210
        Me.PrintPreviewBarItem44.SuperTip = SuperToolTip40
        '
        'PrintPreviewBarItem45
        '
        Me.PrintPreviewBarItem45.Caption = "Image File"
        Me.PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem45.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem45.Enabled = False
        Me.PrintPreviewBarItem45.Id = 45
        Me.PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip41.FixedTooltipWidth = True
        ToolTipTitleItem76.Text = "Export to Image"
        ToolTipItem78.LeftIndent = 6
        ToolTipItem78.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip41.Items.Add(ToolTipTitleItem76)
        SuperToolTip41.Items.Add(ToolTipItem78)
        SuperToolTip41.MaxWidth = 210
        Me.PrintPreviewBarItem45.SuperTip = SuperToolTip41
        '
        'PrintPreviewBarItem46
        '
        Me.PrintPreviewBarItem46.Caption = "Open"
        Me.PrintPreviewBarItem46.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Open
        Me.PrintPreviewBarItem46.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem46.Enabled = False
        Me.PrintPreviewBarItem46.Id = 46
        Me.PrintPreviewBarItem46.Name = "PrintPreviewBarItem46"
        SuperToolTip42.FixedTooltipWidth = True
        ToolTipTitleItem77.Text = "Open (Ctrl + O)"
        ToolTipItem79.LeftIndent = 6
        ToolTipItem79.Text = "Open a document."
        SuperToolTip42.Items.Add(ToolTipTitleItem77)
        SuperToolTip42.Items.Add(ToolTipItem79)
        SuperToolTip42.MaxWidth = 210
        Me.PrintPreviewBarItem46.SuperTip = SuperToolTip42
        '
        'PrintPreviewBarItem47
        '
        Me.PrintPreviewBarItem47.Caption = "Save"
        Me.PrintPreviewBarItem47.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Save
        Me.PrintPreviewBarItem47.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem47.Enabled = False
        Me.PrintPreviewBarItem47.Id = 47
        Me.PrintPreviewBarItem47.Name = "PrintPreviewBarItem47"
        SuperToolTip43.FixedTooltipWidth = True
        ToolTipTitleItem78.Text = "Save (Ctrl + S)"
        ToolTipItem80.LeftIndent = 6
        ToolTipItem80.Text = "Save the document."
        SuperToolTip43.Items.Add(ToolTipTitleItem78)
        SuperToolTip43.Items.Add(ToolTipItem80)
        SuperToolTip43.MaxWidth = 210
        Me.PrintPreviewBarItem47.SuperTip = SuperToolTip43
        '
        'PrintPreviewStaticItem1
        '
        Me.PrintPreviewStaticItem1.Caption = "Nothing"
        Me.PrintPreviewStaticItem1.Id = 48
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Id = 49
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'ProgressBarEditItem1
        '
        Me.ProgressBarEditItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem1.EditHeight = 12
        Me.ProgressBarEditItem1.Id = 50
        Me.ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        Me.ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem1.Width = 150
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.UseParentBackground = True
        '
        'PrintPreviewBarItem48
        '
        Me.PrintPreviewBarItem48.Caption = "Stop"
        Me.PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem48.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem48.Enabled = False
        Me.PrintPreviewBarItem48.Hint = "Stop"
        Me.PrintPreviewBarItem48.Id = 51
        Me.PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        Me.PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 52
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'PrintPreviewStaticItem2
        '
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.PrintPreviewStaticItem2.Caption = "100%"
        Me.PrintPreviewStaticItem2.Id = 53
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        '
        'ZoomTrackBarEditItem1
        '
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.EditValue = 90
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 54
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        Me.ZoomTrackBarEditItem1.Width = 140
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.RepositoryItemZoomTrackBar1.UseParentBackground = True
        '
        'mnu_Preview
        '
        Me.mnu_Preview.Caption = "Print Preview"
        Me.mnu_Preview.Id = 55
        Me.mnu_Preview.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintPreviewLarge
        Me.mnu_Preview.LargeWidth = 50
        Me.mnu_Preview.Name = "mnu_Preview"
        '
        'PrintPreviewBarItem2
        '
        Me.PrintPreviewBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem2.Caption = "Bookmarks"
        Me.PrintPreviewBarItem2.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem2.Enabled = False
        Me.PrintPreviewBarItem2.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_DocumentMap
        Me.PrintPreviewBarItem2.Id = 62
        Me.PrintPreviewBarItem2.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_DocumentMapLarge
        Me.PrintPreviewBarItem2.LargeWidth = 50
        Me.PrintPreviewBarItem2.Name = "PrintPreviewBarItem2"
        Me.PrintPreviewBarItem2.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip44.FixedTooltipWidth = True
        ToolTipTitleItem79.Text = "Document Map"
        ToolTipItem81.LeftIndent = 6
        ToolTipItem81.Text = "Open the Document Map, which allows you to navigate through a structural view of " & _
            "the document."
        SuperToolTip44.Items.Add(ToolTipTitleItem79)
        SuperToolTip44.Items.Add(ToolTipItem81)
        SuperToolTip44.MaxWidth = 210
        Me.PrintPreviewBarItem2.SuperTip = SuperToolTip44
        '
        'PrintRibbonController2
        '
        Me.PrintRibbonController2.PrintControl = Me.PrintControl1
        Me.PrintRibbonController2.RibbonControl = Me.RibbonControl1
        Me.PrintRibbonController2.RibbonStatusBar = Me.RibbonStatusBar1
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem1, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem48)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem2, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem89)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem2)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 651)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl1
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1253, 31)
        Me.RibbonStatusBar1.Visible = False
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Id = 109
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'ProgressBarEditItem2
        '
        Me.ProgressBarEditItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.ProgressBarEditItem2.Edit = Me.RepositoryItemProgressBar2
        Me.ProgressBarEditItem2.EditHeight = 12
        Me.ProgressBarEditItem2.Id = 110
        Me.ProgressBarEditItem2.Name = "ProgressBarEditItem2"
        Me.ProgressBarEditItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem2.Width = 150
        '
        'RepositoryItemProgressBar2
        '
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.RepositoryItemProgressBar2.UseParentBackground = True
        '
        'PrintPreviewBarItem89
        '
        Me.PrintPreviewBarItem89.Caption = "Stop"
        Me.PrintPreviewBarItem89.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem89.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem89.Enabled = False
        Me.PrintPreviewBarItem89.Hint = "Stop"
        Me.PrintPreviewBarItem89.Id = 111
        Me.PrintPreviewBarItem89.Name = "PrintPreviewBarItem89"
        Me.PrintPreviewBarItem89.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem2.Enabled = False
        Me.BarButtonItem2.Id = 112
        Me.BarButtonItem2.Name = "BarButtonItem2"
        Me.BarButtonItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'ZoomTrackBarEditItem2
        '
        Me.ZoomTrackBarEditItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.ZoomTrackBarEditItem2.Edit = Me.RepositoryItemZoomTrackBar2
        Me.ZoomTrackBarEditItem2.Enabled = False
        Me.ZoomTrackBarEditItem2.Id = 113
        Me.ZoomTrackBarEditItem2.Name = "ZoomTrackBarEditItem2"
        Me.ZoomTrackBarEditItem2.Range = New Integer() {10, 500}
        Me.ZoomTrackBarEditItem2.Width = 140
        '
        'RepositoryItemZoomTrackBar2
        '
        Me.RepositoryItemZoomTrackBar2.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar2.AllowFocused = False
        Me.RepositoryItemZoomTrackBar2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar2.Maximum = 180
        Me.RepositoryItemZoomTrackBar2.Name = "RepositoryItemZoomTrackBar2"
        Me.RepositoryItemZoomTrackBar2.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.RepositoryItemZoomTrackBar2.UseParentBackground = True
        '
        'PrintPreviewBarItem5
        '
        Me.PrintPreviewBarItem5.Caption = "Find"
        Me.PrintPreviewBarItem5.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem5.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem5.Enabled = False
        Me.PrintPreviewBarItem5.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Find
        Me.PrintPreviewBarItem5.Id = 64
        Me.PrintPreviewBarItem5.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_FindLarge
        Me.PrintPreviewBarItem5.Name = "PrintPreviewBarItem5"
        Me.PrintPreviewBarItem5.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip45.FixedTooltipWidth = True
        ToolTipTitleItem80.Text = "Find"
        ToolTipItem82.LeftIndent = 6
        ToolTipItem82.Text = "Show the Find dialog to find text in the document."
        SuperToolTip45.Items.Add(ToolTipTitleItem80)
        SuperToolTip45.Items.Add(ToolTipItem82)
        SuperToolTip45.MaxWidth = 210
        Me.PrintPreviewBarItem5.SuperTip = SuperToolTip45
        '
        'PrintPreviewBarItem23
        '
        Me.PrintPreviewBarItem23.Caption = "Print"
        Me.PrintPreviewBarItem23.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.PrintPreviewBarItem23.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem23.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Print
        Me.PrintPreviewBarItem23.Id = 66
        Me.PrintPreviewBarItem23.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintLarge
        Me.PrintPreviewBarItem23.LargeWidth = 50
        Me.PrintPreviewBarItem23.Name = "PrintPreviewBarItem23"
        SuperToolTip46.FixedTooltipWidth = True
        ToolTipTitleItem81.Text = "Print (Ctrl+P)"
        ToolTipItem84.LeftIndent = 6
        ToolTipItem84.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip46.Items.Add(ToolTipTitleItem81)
        SuperToolTip46.Items.Add(ToolTipItem84)
        SuperToolTip46.MaxWidth = 210
        Me.PrintPreviewBarItem23.SuperTip = SuperToolTip46
        '
        'PrintPreviewBarItem24
        '
        Me.PrintPreviewBarItem24.Caption = "Quick Print"
        Me.PrintPreviewBarItem24.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PrintDirect
        Me.PrintPreviewBarItem24.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem24.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewBarItem24.Id = 67
        Me.PrintPreviewBarItem24.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirectLarge
        Me.PrintPreviewBarItem24.LargeWidth = 50
        Me.PrintPreviewBarItem24.Name = "PrintPreviewBarItem24"
        SuperToolTip47.FixedTooltipWidth = True
        ToolTipTitleItem82.Text = "Quick Print"
        ToolTipItem85.LeftIndent = 6
        ToolTipItem85.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip47.Items.Add(ToolTipTitleItem82)
        SuperToolTip47.Items.Add(ToolTipItem85)
        SuperToolTip47.MaxWidth = 210
        Me.PrintPreviewBarItem24.SuperTip = SuperToolTip47
        '
        'PrintPreviewBarItem25
        '
        Me.PrintPreviewBarItem25.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem25.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem25.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem25.Enabled = False
        Me.PrintPreviewBarItem25.Id = 68
        Me.PrintPreviewBarItem25.Name = "PrintPreviewBarItem25"
        SuperToolTip48.FixedTooltipWidth = True
        ToolTipTitleItem83.Text = "Page Setup"
        ToolTipItem86.LeftIndent = 6
        ToolTipItem86.Text = "Show the Page Setup dialog."
        SuperToolTip48.Items.Add(ToolTipTitleItem83)
        SuperToolTip48.Items.Add(ToolTipItem86)
        SuperToolTip48.MaxWidth = 210
        Me.PrintPreviewBarItem25.SuperTip = SuperToolTip48
        '
        'PrintPreviewBarItem49
        '
        Me.PrintPreviewBarItem49.Caption = "Header Footer"
        Me.PrintPreviewBarItem49.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem49.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem49.Enabled = False
        Me.PrintPreviewBarItem49.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_EditPageHF
        Me.PrintPreviewBarItem49.Id = 69
        Me.PrintPreviewBarItem49.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_EditPageHFLarge
        Me.PrintPreviewBarItem49.LargeWidth = 50
        Me.PrintPreviewBarItem49.Name = "PrintPreviewBarItem49"
        SuperToolTip49.FixedTooltipWidth = True
        ToolTipTitleItem84.Text = "Header and Footer"
        ToolTipItem87.LeftIndent = 6
        ToolTipItem87.Text = "Edit the header and footer of the document."
        SuperToolTip49.Items.Add(ToolTipTitleItem84)
        SuperToolTip49.Items.Add(ToolTipItem87)
        SuperToolTip49.MaxWidth = 210
        Me.PrintPreviewBarItem49.SuperTip = SuperToolTip49
        '
        'PrintPreviewBarItem50
        '
        Me.PrintPreviewBarItem50.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem50.Caption = "Scale"
        Me.PrintPreviewBarItem50.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem50.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem50.Enabled = False
        Me.PrintPreviewBarItem50.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Scale
        Me.PrintPreviewBarItem50.Id = 70
        Me.PrintPreviewBarItem50.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ScaleLarge
        Me.PrintPreviewBarItem50.LargeWidth = 50
        Me.PrintPreviewBarItem50.Name = "PrintPreviewBarItem50"
        SuperToolTip50.FixedTooltipWidth = True
        ToolTipTitleItem85.Text = "Scale"
        ToolTipItem88.LeftIndent = 6
        ToolTipItem88.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip50.Items.Add(ToolTipTitleItem85)
        SuperToolTip50.Items.Add(ToolTipItem88)
        SuperToolTip50.MaxWidth = 210
        Me.PrintPreviewBarItem50.SuperTip = SuperToolTip50
        '
        'PrintPreviewBarItem51
        '
        Me.PrintPreviewBarItem51.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem51.Caption = "Pointer"
        Me.PrintPreviewBarItem51.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem51.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem51.Enabled = False
        Me.PrintPreviewBarItem51.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Pointer
        Me.PrintPreviewBarItem51.GroupIndex = 1
        Me.PrintPreviewBarItem51.Id = 71
        Me.PrintPreviewBarItem51.Name = "PrintPreviewBarItem51"
        Me.PrintPreviewBarItem51.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip51.FixedTooltipWidth = True
        ToolTipTitleItem86.Text = "Mouse Pointer"
        ToolTipItem89.LeftIndent = 6
        ToolTipItem89.Text = "Show the mouse pointer."
        SuperToolTip51.Items.Add(ToolTipTitleItem86)
        SuperToolTip51.Items.Add(ToolTipItem89)
        SuperToolTip51.MaxWidth = 210
        Me.PrintPreviewBarItem51.SuperTip = SuperToolTip51
        '
        'PrintPreviewBarItem52
        '
        Me.PrintPreviewBarItem52.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem52.Caption = "Hand Tool"
        Me.PrintPreviewBarItem52.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem52.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem52.Enabled = False
        Me.PrintPreviewBarItem52.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_HandTool
        Me.PrintPreviewBarItem52.GroupIndex = 1
        Me.PrintPreviewBarItem52.Id = 72
        Me.PrintPreviewBarItem52.Name = "PrintPreviewBarItem52"
        Me.PrintPreviewBarItem52.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip52.FixedTooltipWidth = True
        ToolTipTitleItem87.Text = "Hand Tool"
        ToolTipItem90.LeftIndent = 6
        ToolTipItem90.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip52.Items.Add(ToolTipTitleItem87)
        SuperToolTip52.Items.Add(ToolTipItem90)
        SuperToolTip52.MaxWidth = 210
        Me.PrintPreviewBarItem52.SuperTip = SuperToolTip52
        '
        'PrintPreviewBarItem53
        '
        Me.PrintPreviewBarItem53.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem53.Caption = "Magnifier"
        Me.PrintPreviewBarItem53.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem53.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem53.Enabled = False
        Me.PrintPreviewBarItem53.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Magnifier
        Me.PrintPreviewBarItem53.GroupIndex = 1
        Me.PrintPreviewBarItem53.Id = 73
        Me.PrintPreviewBarItem53.Name = "PrintPreviewBarItem53"
        Me.PrintPreviewBarItem53.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip53.FixedTooltipWidth = True
        ToolTipTitleItem88.Text = "Magnifier"
        ToolTipItem91.LeftIndent = 6
        ToolTipItem91.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a docume" & _
            "nt zooms it so that a single page becomes entirely visible, while clicking anothe" & _
            "r time zooms it to 100% of the normal size."
        SuperToolTip53.Items.Add(ToolTipTitleItem88)
        SuperToolTip53.Items.Add(ToolTipItem91)
        SuperToolTip53.MaxWidth = 210
        Me.PrintPreviewBarItem53.SuperTip = SuperToolTip53
        '
        'PrintPreviewBarItem54
        '
        Me.PrintPreviewBarItem54.Caption = "Zoom Out"
        Me.PrintPreviewBarItem54.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem54.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem54.Enabled = False
        Me.PrintPreviewBarItem54.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomOut
        Me.PrintPreviewBarItem54.Id = 74
        Me.PrintPreviewBarItem54.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomOutLarge
        Me.PrintPreviewBarItem54.Name = "PrintPreviewBarItem54"
        Me.PrintPreviewBarItem54.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip54.FixedTooltipWidth = True
        ToolTipTitleItem89.Text = "Zoom Out"
        ToolTipItem92.LeftIndent = 6
        ToolTipItem92.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip54.Items.Add(ToolTipTitleItem89)
        SuperToolTip54.Items.Add(ToolTipItem92)
        SuperToolTip54.MaxWidth = 210
        Me.PrintPreviewBarItem54.SuperTip = SuperToolTip54
        '
        'PrintPreviewBarItem55
        '
        Me.PrintPreviewBarItem55.Caption = "Zoom In"
        Me.PrintPreviewBarItem55.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem55.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem55.Enabled = False
        Me.PrintPreviewBarItem55.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomIn
        Me.PrintPreviewBarItem55.Id = 75
        Me.PrintPreviewBarItem55.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomInLarge
        Me.PrintPreviewBarItem55.Name = "PrintPreviewBarItem55"
        Me.PrintPreviewBarItem55.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip55.FixedTooltipWidth = True
        ToolTipTitleItem90.Text = "Zoom In"
        ToolTipItem93.LeftIndent = 6
        ToolTipItem93.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip55.Items.Add(ToolTipTitleItem90)
        SuperToolTip55.Items.Add(ToolTipItem93)
        SuperToolTip55.MaxWidth = 210
        Me.PrintPreviewBarItem55.SuperTip = SuperToolTip55
        '
        'PrintPreviewBarItem56
        '
        Me.PrintPreviewBarItem56.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem56.Caption = "Zoom"
        Me.PrintPreviewBarItem56.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem56.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem56.Enabled = False
        Me.PrintPreviewBarItem56.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Zoom
        Me.PrintPreviewBarItem56.Id = 76
        Me.PrintPreviewBarItem56.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomLarge
        Me.PrintPreviewBarItem56.Name = "PrintPreviewBarItem56"
        Me.PrintPreviewBarItem56.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip56.FixedTooltipWidth = True
        ToolTipTitleItem91.Text = "Zoom"
        ToolTipItem94.LeftIndent = 6
        ToolTipItem94.Text = "Change the zoom level of the document preview."
        SuperToolTip56.Items.Add(ToolTipTitleItem91)
        SuperToolTip56.Items.Add(ToolTipItem94)
        SuperToolTip56.MaxWidth = 210
        Me.PrintPreviewBarItem56.SuperTip = SuperToolTip56
        '
        'PrintPreviewBarItem57
        '
        Me.PrintPreviewBarItem57.Caption = "First Page"
        Me.PrintPreviewBarItem57.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem57.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem57.Enabled = False
        Me.PrintPreviewBarItem57.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPage
        Me.PrintPreviewBarItem57.Id = 77
        Me.PrintPreviewBarItem57.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPageLarge
        Me.PrintPreviewBarItem57.Name = "PrintPreviewBarItem57"
        Me.PrintPreviewBarItem57.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip57.FixedTooltipWidth = True
        ToolTipTitleItem92.Text = "First Page (Ctrl+Home)"
        ToolTipItem95.LeftIndent = 6
        ToolTipItem95.Text = "Navigate to the first page of the document."
        SuperToolTip57.Items.Add(ToolTipTitleItem92)
        SuperToolTip57.Items.Add(ToolTipItem95)
        SuperToolTip57.MaxWidth = 210
        Me.PrintPreviewBarItem57.SuperTip = SuperToolTip57
        '
        'PrintPreviewBarItem58
        '
        Me.PrintPreviewBarItem58.Caption = "Previous Page"
        Me.PrintPreviewBarItem58.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem58.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem58.Enabled = False
        Me.PrintPreviewBarItem58.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPage
        Me.PrintPreviewBarItem58.Id = 78
        Me.PrintPreviewBarItem58.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPageLarge
        Me.PrintPreviewBarItem58.Name = "PrintPreviewBarItem58"
        Me.PrintPreviewBarItem58.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip58.FixedTooltipWidth = True
        ToolTipTitleItem93.Text = "Previous Page (PageUp)"
        ToolTipItem96.LeftIndent = 6
        ToolTipItem96.Text = "Navigate to the previous page of the document."
        SuperToolTip58.Items.Add(ToolTipTitleItem93)
        SuperToolTip58.Items.Add(ToolTipItem96)
        SuperToolTip58.MaxWidth = 210
        Me.PrintPreviewBarItem58.SuperTip = SuperToolTip58
        '
        'PrintPreviewBarItem59
        '
        Me.PrintPreviewBarItem59.Caption = "Next  Page "
        Me.PrintPreviewBarItem59.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem59.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem59.Enabled = False
        Me.PrintPreviewBarItem59.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPage
        Me.PrintPreviewBarItem59.Id = 79
        Me.PrintPreviewBarItem59.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPageLarge
        Me.PrintPreviewBarItem59.Name = "PrintPreviewBarItem59"
        Me.PrintPreviewBarItem59.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip59.FixedTooltipWidth = True
        ToolTipTitleItem94.Text = "Next Page (PageDown)"
        ToolTipItem97.LeftIndent = 6
        ToolTipItem97.Text = "Navigate to the next page of the document."
        SuperToolTip59.Items.Add(ToolTipTitleItem94)
        SuperToolTip59.Items.Add(ToolTipItem97)
        SuperToolTip59.MaxWidth = 210
        Me.PrintPreviewBarItem59.SuperTip = SuperToolTip59
        '
        'PrintPreviewBarItem60
        '
        Me.PrintPreviewBarItem60.Caption = "Last  Page "
        Me.PrintPreviewBarItem60.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem60.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem60.Enabled = False
        Me.PrintPreviewBarItem60.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPage
        Me.PrintPreviewBarItem60.Id = 80
        Me.PrintPreviewBarItem60.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPageLarge
        Me.PrintPreviewBarItem60.Name = "PrintPreviewBarItem60"
        Me.PrintPreviewBarItem60.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip60.FixedTooltipWidth = True
        ToolTipTitleItem95.Text = "Last Page (Ctrl+End)"
        ToolTipItem98.LeftIndent = 6
        ToolTipItem98.Text = "Navigate to the last page of the document."
        SuperToolTip60.Items.Add(ToolTipTitleItem95)
        SuperToolTip60.Items.Add(ToolTipItem98)
        SuperToolTip60.MaxWidth = 210
        Me.PrintPreviewBarItem60.SuperTip = SuperToolTip60
        '
        'PrintPreviewBarItem61
        '
        Me.PrintPreviewBarItem61.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem61.Caption = "Many Pages"
        Me.PrintPreviewBarItem61.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem61.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem61.Enabled = False
        Me.PrintPreviewBarItem61.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_MultiplePages
        Me.PrintPreviewBarItem61.Id = 81
        Me.PrintPreviewBarItem61.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_MultiplePagesLarge
        Me.PrintPreviewBarItem61.Name = "PrintPreviewBarItem61"
        SuperToolTip61.FixedTooltipWidth = True
        ToolTipTitleItem96.Text = "View Many Pages"
        ToolTipItem99.LeftIndent = 6
        ToolTipItem99.Text = "Choose the page layout to arrange the document pages in preview."
        SuperToolTip61.Items.Add(ToolTipTitleItem96)
        SuperToolTip61.Items.Add(ToolTipItem99)
        SuperToolTip61.MaxWidth = 210
        Me.PrintPreviewBarItem61.SuperTip = SuperToolTip61
        '
        'PrintPreviewBarItem62
        '
        Me.PrintPreviewBarItem62.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem62.Caption = "Page Color"
        Me.PrintPreviewBarItem62.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem62.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem62.Enabled = False
        Me.PrintPreviewBarItem62.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_FillBackground
        Me.PrintPreviewBarItem62.Id = 82
        Me.PrintPreviewBarItem62.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_FillBackgroundLarge
        Me.PrintPreviewBarItem62.LargeWidth = 50
        Me.PrintPreviewBarItem62.Name = "PrintPreviewBarItem62"
        SuperToolTip62.FixedTooltipWidth = True
        ToolTipTitleItem97.Text = "Background Color"
        ToolTipItem100.LeftIndent = 6
        ToolTipItem100.Text = "Choose a color for the background of the document pages."
        SuperToolTip62.Items.Add(ToolTipTitleItem97)
        SuperToolTip62.Items.Add(ToolTipItem100)
        SuperToolTip62.MaxWidth = 210
        Me.PrintPreviewBarItem62.SuperTip = SuperToolTip62
        '
        'PrintPreviewBarItem63
        '
        Me.PrintPreviewBarItem63.Caption = "Watermark"
        Me.PrintPreviewBarItem63.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem63.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem63.Enabled = False
        Me.PrintPreviewBarItem63.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Watermark
        Me.PrintPreviewBarItem63.Id = 83
        Me.PrintPreviewBarItem63.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_WatermarkLarge
        Me.PrintPreviewBarItem63.LargeWidth = 65
        Me.PrintPreviewBarItem63.Name = "PrintPreviewBarItem63"
        SuperToolTip63.FixedTooltipWidth = True
        ToolTipTitleItem98.Text = "Watermark"
        ToolTipItem101.LeftIndent = 6
        ToolTipItem101.Text = "Insert ghosted text or image behind the content of a page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is often us" & _
            "ed to indicate that a document is to be treated specially."
        SuperToolTip63.Items.Add(ToolTipTitleItem98)
        SuperToolTip63.Items.Add(ToolTipItem101)
        SuperToolTip63.MaxWidth = 210
        Me.PrintPreviewBarItem63.SuperTip = SuperToolTip63
        '
        'PrintPreviewBarItem64
        '
        Me.PrintPreviewBarItem64.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem64.Caption = "Export To"
        Me.PrintPreviewBarItem64.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportFile
        Me.PrintPreviewBarItem64.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem64.Enabled = False
        Me.PrintPreviewBarItem64.Glyph = CType(resources.GetObject("PrintPreviewBarItem64.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem64.Id = 84
        Me.PrintPreviewBarItem64.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem64.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem64.Name = "PrintPreviewBarItem64"
        SuperToolTip64.FixedTooltipWidth = True
        ToolTipTitleItem99.Text = "Export To..."
        ToolTipItem102.LeftIndent = 6
        ToolTipItem102.Text = "Export the current document in one of the available formats, and save it to the " & _
            "file on a disk."
        SuperToolTip64.Items.Add(ToolTipTitleItem99)
        SuperToolTip64.Items.Add(ToolTipItem102)
        SuperToolTip64.MaxWidth = 210
        Me.PrintPreviewBarItem64.SuperTip = SuperToolTip64
        '
        'PrintPreviewBarItem65
        '
        Me.PrintPreviewBarItem65.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem65.Caption = "E-Mail As"
        Me.PrintPreviewBarItem65.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendFile
        Me.PrintPreviewBarItem65.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem65.Enabled = False
        Me.PrintPreviewBarItem65.Glyph = CType(resources.GetObject("PrintPreviewBarItem65.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem65.Id = 85
        Me.PrintPreviewBarItem65.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem65.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem65.Name = "PrintPreviewBarItem65"
        SuperToolTip65.FixedTooltipWidth = True
        ToolTipTitleItem100.Text = "E-Mail As..."
        ToolTipItem103.LeftIndent = 6
        ToolTipItem103.Text = "Export the current document in one of the available formats, and attach it to the" & _
            " e-mail."
        SuperToolTip65.Items.Add(ToolTipTitleItem100)
        SuperToolTip65.Items.Add(ToolTipItem103)
        SuperToolTip65.MaxWidth = 210
        Me.PrintPreviewBarItem65.SuperTip = SuperToolTip65
        '
        'PrintPreviewBarItem67
        '
        Me.PrintPreviewBarItem67.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem67.Caption = "Orient"
        Me.PrintPreviewBarItem67.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem67.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem67.Enabled = False
        Me.PrintPreviewBarItem67.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageOrientation
        Me.PrintPreviewBarItem67.Id = 87
        Me.PrintPreviewBarItem67.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PageOrientationLarge
        Me.PrintPreviewBarItem67.LargeWidth = 50
        Me.PrintPreviewBarItem67.Name = "PrintPreviewBarItem67"
        SuperToolTip66.FixedTooltipWidth = True
        ToolTipTitleItem101.Text = "Page Orientation"
        ToolTipItem104.LeftIndent = 6
        ToolTipItem104.Text = "Switch the pages between portrait and landscape layouts."
        SuperToolTip66.Items.Add(ToolTipTitleItem101)
        SuperToolTip66.Items.Add(ToolTipItem104)
        SuperToolTip66.MaxWidth = 210
        Me.PrintPreviewBarItem67.SuperTip = SuperToolTip66
        '
        'PrintPreviewBarItem68
        '
        Me.PrintPreviewBarItem68.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem68.Caption = "Size"
        Me.PrintPreviewBarItem68.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        Me.PrintPreviewBarItem68.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem68.Enabled = False
        Me.PrintPreviewBarItem68.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PaperSize
        Me.PrintPreviewBarItem68.Id = 88
        Me.PrintPreviewBarItem68.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PaperSizeLarge
        Me.PrintPreviewBarItem68.Name = "PrintPreviewBarItem68"
        SuperToolTip67.FixedTooltipWidth = True
        ToolTipTitleItem102.Text = "Page Size"
        ToolTipItem105.LeftIndent = 6
        ToolTipItem105.Text = "Choose the paper size of the document."
        SuperToolTip67.Items.Add(ToolTipTitleItem102)
        SuperToolTip67.Items.Add(ToolTipItem105)
        SuperToolTip67.MaxWidth = 210
        Me.PrintPreviewBarItem68.SuperTip = SuperToolTip67
        '
        'PrintPreviewBarItem69
        '
        Me.PrintPreviewBarItem69.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem69.Caption = "Margins"
        Me.PrintPreviewBarItem69.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem69.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem69.Enabled = False
        Me.PrintPreviewBarItem69.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewBarItem69.Id = 89
        Me.PrintPreviewBarItem69.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMarginsLarge
        Me.PrintPreviewBarItem69.LargeWidth = 50
        Me.PrintPreviewBarItem69.Name = "PrintPreviewBarItem69"
        SuperToolTip68.FixedTooltipWidth = True
        ToolTipTitleItem103.Text = "Page Margins"
        ToolTipItem106.LeftIndent = 6
        ToolTipItem106.Text = "Select the margin sizes for the entire document." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To apply specific margin siz" & _
            "es to the document, click Custom Margins."
        SuperToolTip68.Items.Add(ToolTipTitleItem103)
        SuperToolTip68.Items.Add(ToolTipItem106)
        SuperToolTip68.MaxWidth = 210
        Me.PrintPreviewBarItem69.SuperTip = SuperToolTip68
        '
        'PrintPreviewBarItem70
        '
        Me.PrintPreviewBarItem70.Caption = "PDF File"
        Me.PrintPreviewBarItem70.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem70.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem70.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem70.Enabled = False
        Me.PrintPreviewBarItem70.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendPdf
        Me.PrintPreviewBarItem70.Id = 90
        Me.PrintPreviewBarItem70.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendPdfLarge
        Me.PrintPreviewBarItem70.Name = "PrintPreviewBarItem70"
        SuperToolTip69.FixedTooltipWidth = True
        ToolTipTitleItem104.Text = "E-Mail As PDF"
        ToolTipItem107.LeftIndent = 6
        ToolTipItem107.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip69.Items.Add(ToolTipTitleItem104)
        SuperToolTip69.Items.Add(ToolTipItem107)
        SuperToolTip69.MaxWidth = 210
        Me.PrintPreviewBarItem70.SuperTip = SuperToolTip69
        '
        'PrintPreviewBarItem71
        '
        Me.PrintPreviewBarItem71.Caption = "Text File"
        Me.PrintPreviewBarItem71.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem71.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem71.Description = "Plain Text"
        Me.PrintPreviewBarItem71.Enabled = False
        Me.PrintPreviewBarItem71.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendTxt
        Me.PrintPreviewBarItem71.Id = 91
        Me.PrintPreviewBarItem71.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendTxtLarge
        Me.PrintPreviewBarItem71.Name = "PrintPreviewBarItem71"
        SuperToolTip70.FixedTooltipWidth = True
        ToolTipTitleItem105.Text = "E-Mail As Text"
        ToolTipItem108.LeftIndent = 6
        ToolTipItem108.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip70.Items.Add(ToolTipTitleItem105)
        SuperToolTip70.Items.Add(ToolTipItem108)
        SuperToolTip70.MaxWidth = 210
        Me.PrintPreviewBarItem71.SuperTip = SuperToolTip70
        '
        'PrintPreviewBarItem72
        '
        Me.PrintPreviewBarItem72.Caption = "CSV File"
        Me.PrintPreviewBarItem72.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem72.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem72.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem72.Enabled = False
        Me.PrintPreviewBarItem72.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendCsv
        Me.PrintPreviewBarItem72.Id = 92
        Me.PrintPreviewBarItem72.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendCsvLarge
        Me.PrintPreviewBarItem72.Name = "PrintPreviewBarItem72"
        SuperToolTip71.FixedTooltipWidth = True
        ToolTipTitleItem106.Text = "E-Mail As CSV"
        ToolTipItem109.LeftIndent = 6
        ToolTipItem109.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip71.Items.Add(ToolTipTitleItem106)
        SuperToolTip71.Items.Add(ToolTipItem109)
        SuperToolTip71.MaxWidth = 210
        Me.PrintPreviewBarItem72.SuperTip = SuperToolTip71
        '
        'PrintPreviewBarItem73
        '
        Me.PrintPreviewBarItem73.Caption = "MHT File"
        Me.PrintPreviewBarItem73.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem73.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem73.Description = "Single File Web Page"
        Me.PrintPreviewBarItem73.Enabled = False
        Me.PrintPreviewBarItem73.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendMht
        Me.PrintPreviewBarItem73.Id = 93
        Me.PrintPreviewBarItem73.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendMhtLarge
        Me.PrintPreviewBarItem73.Name = "PrintPreviewBarItem73"
        SuperToolTip72.FixedTooltipWidth = True
        ToolTipTitleItem107.Text = "E-Mail As MHT"
        ToolTipItem110.LeftIndent = 6
        ToolTipItem110.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip72.Items.Add(ToolTipTitleItem107)
        SuperToolTip72.Items.Add(ToolTipItem110)
        SuperToolTip72.MaxWidth = 210
        Me.PrintPreviewBarItem73.SuperTip = SuperToolTip72
        '
        'PrintPreviewBarItem74
        '
        Me.PrintPreviewBarItem74.Caption = "XLS File"
        Me.PrintPreviewBarItem74.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem74.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem74.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem74.Enabled = False
        Me.PrintPreviewBarItem74.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXls
        Me.PrintPreviewBarItem74.Id = 94
        Me.PrintPreviewBarItem74.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsLarge
        Me.PrintPreviewBarItem74.Name = "PrintPreviewBarItem74"
        SuperToolTip73.FixedTooltipWidth = True
        ToolTipTitleItem108.Text = "E-Mail As XLS"
        ToolTipItem111.LeftIndent = 6
        ToolTipItem111.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip73.Items.Add(ToolTipTitleItem108)
        SuperToolTip73.Items.Add(ToolTipItem111)
        SuperToolTip73.MaxWidth = 210
        Me.PrintPreviewBarItem74.SuperTip = SuperToolTip73
        '
        'PrintPreviewBarItem75
        '
        Me.PrintPreviewBarItem75.Caption = "XLSX File"
        Me.PrintPreviewBarItem75.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem75.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem75.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem75.Enabled = False
        Me.PrintPreviewBarItem75.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsx
        Me.PrintPreviewBarItem75.Id = 95
        Me.PrintPreviewBarItem75.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsxLarge
        Me.PrintPreviewBarItem75.Name = "PrintPreviewBarItem75"
        SuperToolTip74.FixedTooltipWidth = True
        ToolTipTitleItem109.Text = "E-Mail As XLSX"
        ToolTipItem112.LeftIndent = 6
        ToolTipItem112.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip74.Items.Add(ToolTipTitleItem109)
        SuperToolTip74.Items.Add(ToolTipItem112)
        SuperToolTip74.MaxWidth = 210
        Me.PrintPreviewBarItem75.SuperTip = SuperToolTip74
        '
        'PrintPreviewBarItem76
        '
        Me.PrintPreviewBarItem76.Caption = "RTF File"
        Me.PrintPreviewBarItem76.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem76.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem76.Description = "Rich Text Format"
        Me.PrintPreviewBarItem76.Enabled = False
        Me.PrintPreviewBarItem76.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtf
        Me.PrintPreviewBarItem76.Id = 96
        Me.PrintPreviewBarItem76.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtfLarge
        Me.PrintPreviewBarItem76.Name = "PrintPreviewBarItem76"
        SuperToolTip75.FixedTooltipWidth = True
        ToolTipTitleItem110.Text = "E-Mail As RTF"
        ToolTipItem113.LeftIndent = 6
        ToolTipItem113.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip75.Items.Add(ToolTipTitleItem110)
        SuperToolTip75.Items.Add(ToolTipItem113)
        SuperToolTip75.MaxWidth = 210
        Me.PrintPreviewBarItem76.SuperTip = SuperToolTip75
        '
        'PrintPreviewBarItem77
        '
        Me.PrintPreviewBarItem77.Caption = "Image File"
        Me.PrintPreviewBarItem77.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem77.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem77.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem77.Enabled = False
        Me.PrintPreviewBarItem77.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphic
        Me.PrintPreviewBarItem77.Id = 97
        Me.PrintPreviewBarItem77.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphicLarge
        Me.PrintPreviewBarItem77.Name = "PrintPreviewBarItem77"
        SuperToolTip76.FixedTooltipWidth = True
        ToolTipTitleItem111.Text = "E-Mail As Image"
        ToolTipItem114.LeftIndent = 6
        ToolTipItem114.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip76.Items.Add(ToolTipTitleItem111)
        SuperToolTip76.Items.Add(ToolTipItem114)
        SuperToolTip76.MaxWidth = 210
        Me.PrintPreviewBarItem77.SuperTip = SuperToolTip76
        '
        'PrintPreviewBarItem78
        '
        Me.PrintPreviewBarItem78.Caption = "PDF File"
        Me.PrintPreviewBarItem78.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem78.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem78.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem78.Enabled = False
        Me.PrintPreviewBarItem78.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdf
        Me.PrintPreviewBarItem78.Id = 98
        Me.PrintPreviewBarItem78.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdfLarge
        Me.PrintPreviewBarItem78.Name = "PrintPreviewBarItem78"
        SuperToolTip77.FixedTooltipWidth = True
        ToolTipTitleItem112.Text = "Export to PDF"
        ToolTipItem115.LeftIndent = 6
        ToolTipItem115.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip77.Items.Add(ToolTipTitleItem112)
        SuperToolTip77.Items.Add(ToolTipItem115)
        SuperToolTip77.MaxWidth = 210
        Me.PrintPreviewBarItem78.SuperTip = SuperToolTip77
        '
        'PrintPreviewBarItem79
        '
        Me.PrintPreviewBarItem79.Caption = "HTML File"
        Me.PrintPreviewBarItem79.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem79.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem79.Description = "Web Page"
        Me.PrintPreviewBarItem79.Enabled = False
        Me.PrintPreviewBarItem79.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtm
        Me.PrintPreviewBarItem79.Id = 99
        Me.PrintPreviewBarItem79.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtmLarge
        Me.PrintPreviewBarItem79.Name = "PrintPreviewBarItem79"
        SuperToolTip78.FixedTooltipWidth = True
        ToolTipTitleItem113.Text = "Export to HTML"
        ToolTipItem116.LeftIndent = 6
        ToolTipItem116.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip78.Items.Add(ToolTipTitleItem113)
        SuperToolTip78.Items.Add(ToolTipItem116)
        SuperToolTip78.MaxWidth = 210
        Me.PrintPreviewBarItem79.SuperTip = SuperToolTip78
        '
        'PrintPreviewBarItem80
        '
        Me.PrintPreviewBarItem80.Caption = "Text File"
        Me.PrintPreviewBarItem80.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem80.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem80.Description = "Plain Text"
        Me.PrintPreviewBarItem80.Enabled = False
        Me.PrintPreviewBarItem80.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxt
        Me.PrintPreviewBarItem80.Id = 100
        Me.PrintPreviewBarItem80.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxtLarge
        Me.PrintPreviewBarItem80.Name = "PrintPreviewBarItem80"
        SuperToolTip79.FixedTooltipWidth = True
        ToolTipTitleItem114.Text = "Export to Text"
        ToolTipItem117.LeftIndent = 6
        ToolTipItem117.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip79.Items.Add(ToolTipTitleItem114)
        SuperToolTip79.Items.Add(ToolTipItem117)
        SuperToolTip79.MaxWidth = 210
        Me.PrintPreviewBarItem80.SuperTip = SuperToolTip79
        '
        'PrintPreviewBarItem81
        '
        Me.PrintPreviewBarItem81.Caption = "CSV File"
        Me.PrintPreviewBarItem81.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem81.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem81.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem81.Enabled = False
        Me.PrintPreviewBarItem81.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsv
        Me.PrintPreviewBarItem81.Id = 101
        Me.PrintPreviewBarItem81.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsvLarge
        Me.PrintPreviewBarItem81.Name = "PrintPreviewBarItem81"
        SuperToolTip80.FixedTooltipWidth = True
        ToolTipTitleItem115.Text = "Export to CSV"
        ToolTipItem118.LeftIndent = 6
        ToolTipItem118.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip80.Items.Add(ToolTipTitleItem115)
        SuperToolTip80.Items.Add(ToolTipItem118)
        SuperToolTip80.MaxWidth = 210
        Me.PrintPreviewBarItem81.SuperTip = SuperToolTip80
        '
        'PrintPreviewBarItem82
        '
        Me.PrintPreviewBarItem82.Caption = "MHT File"
        Me.PrintPreviewBarItem82.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem82.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem82.Description = "Single File Web Page"
        Me.PrintPreviewBarItem82.Enabled = False
        Me.PrintPreviewBarItem82.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMht
        Me.PrintPreviewBarItem82.Id = 102
        Me.PrintPreviewBarItem82.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMhtLarge
        Me.PrintPreviewBarItem82.Name = "PrintPreviewBarItem82"
        SuperToolTip81.FixedTooltipWidth = True
        ToolTipTitleItem116.Text = "Export to MHT"
        ToolTipItem119.LeftIndent = 6
        ToolTipItem119.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip81.Items.Add(ToolTipTitleItem116)
        SuperToolTip81.Items.Add(ToolTipItem119)
        SuperToolTip81.MaxWidth = 210
        Me.PrintPreviewBarItem82.SuperTip = SuperToolTip81
        '
        'PrintPreviewBarItem83
        '
        Me.PrintPreviewBarItem83.Caption = "XLS File"
        Me.PrintPreviewBarItem83.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem83.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem83.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem83.Enabled = False
        Me.PrintPreviewBarItem83.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXls
        Me.PrintPreviewBarItem83.Id = 103
        Me.PrintPreviewBarItem83.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsLarge
        Me.PrintPreviewBarItem83.Name = "PrintPreviewBarItem83"
        SuperToolTip82.FixedTooltipWidth = True
        ToolTipTitleItem117.Text = "Export to XLS"
        ToolTipItem120.LeftIndent = 6
        ToolTipItem120.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip82.Items.Add(ToolTipTitleItem117)
        SuperToolTip82.Items.Add(ToolTipItem120)
        SuperToolTip82.MaxWidth = 210
        Me.PrintPreviewBarItem83.SuperTip = SuperToolTip82
        '
        'PrintPreviewBarItem84
        '
        Me.PrintPreviewBarItem84.Caption = "XLSX File"
        Me.PrintPreviewBarItem84.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem84.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem84.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem84.Enabled = False
        Me.PrintPreviewBarItem84.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsx
        Me.PrintPreviewBarItem84.Id = 104
        Me.PrintPreviewBarItem84.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsxLarge
        Me.PrintPreviewBarItem84.Name = "PrintPreviewBarItem84"
        SuperToolTip83.FixedTooltipWidth = True
        ToolTipTitleItem118.Text = "Export to XLSX"
        ToolTipItem121.LeftIndent = 6
        ToolTipItem121.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip83.Items.Add(ToolTipTitleItem118)
        SuperToolTip83.Items.Add(ToolTipItem121)
        SuperToolTip83.MaxWidth = 210
        Me.PrintPreviewBarItem84.SuperTip = SuperToolTip83
        '
        'PrintPreviewBarItem85
        '
        Me.PrintPreviewBarItem85.Caption = "RTF File"
        Me.PrintPreviewBarItem85.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem85.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem85.Description = "Rich Text Format"
        Me.PrintPreviewBarItem85.Enabled = False
        Me.PrintPreviewBarItem85.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtf
        Me.PrintPreviewBarItem85.Id = 105
        Me.PrintPreviewBarItem85.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtfLarge
        Me.PrintPreviewBarItem85.Name = "PrintPreviewBarItem85"
        SuperToolTip84.FixedTooltipWidth = True
        ToolTipTitleItem119.Text = "Export to RTF"
        ToolTipItem122.LeftIndent = 6
        ToolTipItem122.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip84.Items.Add(ToolTipTitleItem119)
        SuperToolTip84.Items.Add(ToolTipItem122)
        SuperToolTip84.MaxWidth = 210
        Me.PrintPreviewBarItem85.SuperTip = SuperToolTip84
        '
        'PrintPreviewBarItem86
        '
        Me.PrintPreviewBarItem86.Caption = "Image File"
        Me.PrintPreviewBarItem86.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem86.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem86.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem86.Enabled = False
        Me.PrintPreviewBarItem86.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphic
        Me.PrintPreviewBarItem86.Id = 106
        Me.PrintPreviewBarItem86.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphicLarge
        Me.PrintPreviewBarItem86.Name = "PrintPreviewBarItem86"
        SuperToolTip85.FixedTooltipWidth = True
        ToolTipTitleItem120.Text = "Export to Image"
        ToolTipItem123.LeftIndent = 6
        ToolTipItem123.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip85.Items.Add(ToolTipTitleItem120)
        SuperToolTip85.Items.Add(ToolTipItem123)
        SuperToolTip85.MaxWidth = 210
        Me.PrintPreviewBarItem86.SuperTip = SuperToolTip85
        '
        'PrintPreviewBarItem87
        '
        Me.PrintPreviewBarItem87.Caption = "Open"
        Me.PrintPreviewBarItem87.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Open
        Me.PrintPreviewBarItem87.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem87.Enabled = False
        Me.PrintPreviewBarItem87.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Open
        Me.PrintPreviewBarItem87.Id = 107
        Me.PrintPreviewBarItem87.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_OpenLarge
        Me.PrintPreviewBarItem87.Name = "PrintPreviewBarItem87"
        SuperToolTip86.FixedTooltipWidth = True
        ToolTipTitleItem121.Text = "Open (Ctrl + O)"
        ToolTipItem124.LeftIndent = 6
        ToolTipItem124.Text = "Open a document."
        SuperToolTip86.Items.Add(ToolTipTitleItem121)
        SuperToolTip86.Items.Add(ToolTipItem124)
        SuperToolTip86.MaxWidth = 210
        Me.PrintPreviewBarItem87.SuperTip = SuperToolTip86
        '
        'PrintPreviewBarItem88
        '
        Me.PrintPreviewBarItem88.Caption = "Save"
        Me.PrintPreviewBarItem88.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Save
        Me.PrintPreviewBarItem88.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem88.Enabled = False
        Me.PrintPreviewBarItem88.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        Me.PrintPreviewBarItem88.Id = 108
        Me.PrintPreviewBarItem88.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.PrintPreviewBarItem88.Name = "PrintPreviewBarItem88"
        SuperToolTip87.FixedTooltipWidth = True
        ToolTipTitleItem122.Text = "Save (Ctrl + S)"
        ToolTipItem125.LeftIndent = 6
        ToolTipItem125.Text = "Save the document."
        SuperToolTip87.Items.Add(ToolTipTitleItem122)
        SuperToolTip87.Items.Add(ToolTipItem125)
        SuperToolTip87.MaxWidth = 210
        Me.PrintPreviewBarItem88.SuperTip = SuperToolTip87
        '
        'mnu_ClosePreview
        '
        Me.mnu_ClosePreview.Caption = "Close Preview"
        Me.mnu_ClosePreview.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        Me.mnu_ClosePreview.Id = 114
        Me.mnu_ClosePreview.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        Me.mnu_ClosePreview.LargeWidth = 50
        Me.mnu_ClosePreview.Name = "mnu_ClosePreview"
        '
        'mnu_home
        '
        Me.mnu_home.Enabled = False
        Me.mnu_home.Id = 115
        Me.mnu_home.Name = "mnu_home"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Enabled = False
        Me.BarButtonItem3.Id = 116
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'mnu_Paramteres2
        '
        Me.mnu_Paramteres2.Caption = "Report Criteria"
        Me.mnu_Paramteres2.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Paramteres2.Id = 117
        Me.mnu_Paramteres2.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Paramteres2.LargeWidth = 50
        Me.mnu_Paramteres2.Name = "mnu_Paramteres2"
        '
        'mnu_Parameters
        '
        Me.mnu_Parameters.Caption = "Report Criteria"
        Me.mnu_Parameters.Enabled = False
        Me.mnu_Parameters.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Parameters.Id = 120
        Me.mnu_Parameters.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Parameters.LargeWidth = 50
        Me.mnu_Parameters.Name = "mnu_Parameters"
        '
        'mnu_Preview2
        '
        Me.mnu_Preview2.Caption = "Print Preview"
        Me.mnu_Preview2.Enabled = False
        Me.mnu_Preview2.Id = 121
        Me.mnu_Preview2.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintPreviewLarge
        Me.mnu_Preview2.LargeWidth = 50
        Me.mnu_Preview2.Name = "mnu_Preview2"
        '
        'mnu_ShowQuery
        '
        Me.mnu_ShowQuery.Caption = "View Query"
        Me.mnu_ShowQuery.Id = 122
        Me.mnu_ShowQuery.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomLarge
        Me.mnu_ShowQuery.LargeWidth = 70
        Me.mnu_ShowQuery.Name = "mnu_ShowQuery"
        '
        'mnu_Help
        '
        Me.mnu_Help.Caption = "Help"
        Me.mnu_Help.Id = 125
        Me.mnu_Help.LargeGlyph = CType(resources.GetObject("mnu_Help.LargeGlyph"), System.Drawing.Image)
        Me.mnu_Help.Name = "mnu_Help"
        '
        'mnu_helpPreview
        '
        Me.mnu_helpPreview.Caption = "Help"
        Me.mnu_helpPreview.Id = 126
        Me.mnu_helpPreview.LargeGlyph = CType(resources.GetObject("mnu_helpPreview.LargeGlyph"), System.Drawing.Image)
        Me.mnu_helpPreview.LargeWidth = 50
        Me.mnu_helpPreview.Name = "mnu_helpPreview"
        '
        'ribbonGallerySkins
        '
        Me.ribbonGallerySkins.Caption = "Skins"
        Me.ribbonGallerySkins.Id = 128
        Me.ribbonGallerySkins.Name = "ribbonGallerySkins"
        Me.ribbonGallerySkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageRun
        '
        Me.RibbonPageRun.ContextSpecifier = Me.PrintRibbonController1
        Me.RibbonPageRun.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup2, Me.RibbonPageGroup1, Me.RibbonPageGroup4, Me.PrintPreviewRibbonPageGroup7})
        Me.RibbonPageRun.Image = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.RibbonPageRun.Name = "RibbonPageRun"
        Me.RibbonPageRun.Text = "Report Paramerters"
        '
        'PrintPreviewRibbonPageGroup2
        '
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.mnu_Print)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.mnu_QuickPrint)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Document
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Parameters)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Preview)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.ShowCaptionButton = False
        Me.RibbonPageGroup1.Text = "Toggle View"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_ShowQuery)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.ShowCaptionButton = False
        Me.RibbonPageGroup4.Text = "SQL Query"
        '
        'PrintPreviewRibbonPageGroup7
        '
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.mnu_Help, True)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.mnu_Close)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup7.Text = "Close"
        '
        'RibbonPagePreview
        '
        Me.RibbonPagePreview.ContextSpecifier = Me.PrintRibbonController2
        Me.RibbonPagePreview.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup3, Me.RibbonPageGroup3, Me.PrintPreviewRibbonPageGroup9, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.PrintPreviewRibbonPageGroup8, Me.RibbonPageGroup2})
        Me.RibbonPagePreview.Image = PrintRibbonControllerResources.RibbonPrintPreview_PrintPreviewLarge
        Me.RibbonPagePreview.Name = "RibbonPagePreview"
        Me.RibbonPagePreview.Text = "Print Preview"
        '
        'PrintPreviewRibbonPageGroup3
        '
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup3.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Document
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
        Me.PrintPreviewRibbonPageGroup3.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup3.Text = "Print"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_Paramteres2)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_Preview2)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.ShowCaptionButton = False
        Me.RibbonPageGroup3.Text = "View"
        '
        'PrintPreviewRibbonPageGroup9
        '
        Me.PrintPreviewRibbonPageGroup9.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup9.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportFile
        Me.PrintPreviewRibbonPageGroup9.ItemLinks.Add(Me.PrintPreviewBarItem64)
        Me.PrintPreviewRibbonPageGroup9.ItemLinks.Add(Me.PrintPreviewBarItem65)
        Me.PrintPreviewRibbonPageGroup9.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup9.Name = "PrintPreviewRibbonPageGroup9"
        Me.PrintPreviewRibbonPageGroup9.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup9.Text = "Export"
        '
        'PrintPreviewRibbonPageGroup4
        '
        Me.PrintPreviewRibbonPageGroup4.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup4.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem49)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem50)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem69)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem67)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem68)
        Me.PrintPreviewRibbonPageGroup4.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup4.Name = "PrintPreviewRibbonPageGroup4"
        SuperToolTip88.FixedTooltipWidth = True
        ToolTipTitleItem123.Text = "Page Setup"
        ToolTipItem126.Appearance.Image = PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog
        ToolTipItem126.Appearance.Options.UseImage = True
        ToolTipItem126.Image = PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog
        ToolTipItem126.LeftIndent = 6
        ToolTipItem126.Text = "Show the Page Setup dialog."
        SuperToolTip88.Items.Add(ToolTipTitleItem123)
        SuperToolTip88.Items.Add(ToolTipItem126)
        SuperToolTip88.MaxWidth = 318
        Me.PrintPreviewRibbonPageGroup4.SuperTip = SuperToolTip88
        Me.PrintPreviewRibbonPageGroup4.Text = "Page Setup"
        '
        'PrintPreviewRibbonPageGroup5
        '
        Me.PrintPreviewRibbonPageGroup5.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup5.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Find
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem5)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem2)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem57, True)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem58)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.mnu_home)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem60)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem59)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem3)
        Me.PrintPreviewRibbonPageGroup5.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Navigation
        Me.PrintPreviewRibbonPageGroup5.Name = "PrintPreviewRibbonPageGroup5"
        Me.PrintPreviewRibbonPageGroup5.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup5.Text = "Navigation"
        '
        'PrintPreviewRibbonPageGroup6
        '
        Me.PrintPreviewRibbonPageGroup6.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup6.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Zoom
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem51)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem52)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem53)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem61)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem54)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem56)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem55)
        Me.PrintPreviewRibbonPageGroup6.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Zoom
        Me.PrintPreviewRibbonPageGroup6.Name = "PrintPreviewRibbonPageGroup6"
        Me.PrintPreviewRibbonPageGroup6.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup6.Text = "Zoom"
        '
        'PrintPreviewRibbonPageGroup8
        '
        Me.PrintPreviewRibbonPageGroup8.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup8.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Watermark
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.PrintPreviewBarItem62)
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.PrintPreviewBarItem63)
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.ribbonGallerySkins)
        Me.PrintPreviewRibbonPageGroup8.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageBackground
        Me.PrintPreviewRibbonPageGroup8.Name = "PrintPreviewRibbonPageGroup8"
        Me.PrintPreviewRibbonPageGroup8.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup8.Text = "Page Background"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_helpPreview)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_ClosePreview)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.ShowCaptionButton = False
        Me.RibbonPageGroup2.Text = "Close"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelFilterContainer.Controls.Add(Me.Panel1)
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(31, 14)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(975, 154)
        Me.uiPanelFilterContainer.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboReportCriteria)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(975, 37)
        Me.Panel1.TabIndex = 0
        '
        'cboReportCriteria
        '
        Me.cboReportCriteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReportCriteria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReportCriteria.FormattingEnabled = True
        Me.cboReportCriteria.Items.AddRange(New Object() {" Always remember report criteria ", " Never remember report criteria ", " Ask to save report criteria"})
        Me.cboReportCriteria.Location = New System.Drawing.Point(739, 9)
        Me.cboReportCriteria.Name = "cboReportCriteria"
        Me.cboReportCriteria.Size = New System.Drawing.Size(227, 21)
        Me.cboReportCriteria.TabIndex = 26
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.lblTableName)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(108, 36)
        Me.Panel5.TabIndex = 24
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableName.ForeColor = System.Drawing.Color.Black
        Me.lblTableName.Location = New System.Drawing.Point(7, 11)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(84, 16)
        Me.lblTableName.TabIndex = 24
        Me.lblTableName.Text = "Table Name"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(107, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 36)
        Me.Panel6.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gray
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(975, 1)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(113, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(444, 20)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Enter 'Report Criteria' below then click 'Report Preview'"
        '
        'chkHideDetails
        '
        Me.chkHideDetails.AutoSize = True
        Me.chkHideDetails.Location = New System.Drawing.Point(382, 15)
        Me.chkHideDetails.Name = "chkHideDetails"
        Me.chkHideDetails.Size = New System.Drawing.Size(109, 17)
        Me.chkHideDetails.TabIndex = 1
        Me.chkHideDetails.Text = "Hide Details Band"
        Me.chkHideDetails.UseVisualStyleBackColor = True
        '
        'uiPanelScriptParameters
        '
        Me.uiPanelScriptParameters.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelScriptParameters.Controls.Add(Me.pnlCurrentWhereClause)
        Me.uiPanelScriptParameters.Controls.Add(Me.Panel3)
        Me.uiPanelScriptParameters.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uiPanelScriptParameters.Location = New System.Drawing.Point(0, 600)
        Me.uiPanelScriptParameters.Name = "uiPanelScriptParameters"
        Me.uiPanelScriptParameters.Size = New System.Drawing.Size(1253, 51)
        Me.uiPanelScriptParameters.TabIndex = 5
        '
        'pnlCurrentWhereClause
        '
        Me.pnlCurrentWhereClause.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlCurrentWhereClause.Controls.Add(Me.lnlCurrentWhereCluase)
        Me.pnlCurrentWhereClause.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCurrentWhereClause.Location = New System.Drawing.Point(502, 0)
        Me.pnlCurrentWhereClause.Name = "pnlCurrentWhereClause"
        Me.pnlCurrentWhereClause.Size = New System.Drawing.Size(751, 51)
        Me.pnlCurrentWhereClause.TabIndex = 2
        '
        'lnlCurrentWhereCluase
        '
        Me.lnlCurrentWhereCluase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lnlCurrentWhereCluase.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnlCurrentWhereCluase.Location = New System.Drawing.Point(0, 0)
        Me.lnlCurrentWhereCluase.Name = "lnlCurrentWhereCluase"
        Me.lnlCurrentWhereCluase.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lnlCurrentWhereCluase.Size = New System.Drawing.Size(751, 51)
        Me.lnlCurrentWhereCluase.TabIndex = 1
        Me.lnlCurrentWhereCluase.Text = "lnlCurrentWhereCluase"
        Me.lnlCurrentWhereCluase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Info
        Me.Panel3.Controls.Add(Me.chkHideDetails)
        Me.Panel3.Controls.Add(Me.txtScriptParameters)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(502, 51)
        Me.Panel3.TabIndex = 3
        '
        'txtScriptParameters
        '
        Me.txtScriptParameters.Location = New System.Drawing.Point(114, 14)
        Me.txtScriptParameters.Name = "txtScriptParameters"
        Me.txtScriptParameters.Size = New System.Drawing.Size(259, 21)
        Me.txtScriptParameters.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Script Parameters:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.PrintControl1)
        Me.Panel4.Controls.Add(Me.uiPanelFilterContainer)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 164)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.Panel4.Size = New System.Drawing.Size(1253, 436)
        Me.Panel4.TabIndex = 8
        '
        'frmRun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1253, 682)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.uiPanelScriptParameters)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRun"
        Me.Ribbon = Me.RibbonControl1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.StatusBar = Me.RibbonStatusBar1
        Me.Text = "Run Report"
        CType(Me.PrintRibbonController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintRibbonController2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilterContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.uiPanelScriptParameters.ResumeLayout(False)
        Me.pnlCurrentWhereClause.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
