' Lets the user choose whether radius queries apply advanced filter conditions, stored as a "TRUE"
' or "FALSE" preference, and lets them edit those conditions. The constructor stores its arguments
' in fields and then calls CreateQueryFile and LoadPreferences, both of which read those fields.
' CreateQueryFile seeds the criteria file only when it is missing. The Edit button loads criteria
' from that file and passes them to the host's advanced query UI. OK saves the radio choice.
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.IO
Public Class frmRadiusQuery
    Inherits Classes.CustomControls.FormGallanex
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private RadiusQueryFileName As String = String.Empty

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, ByVal RadiusQueryFileName As String)

        ' This call is required by the designer.

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.RadiusQueryFileName = RadiusQueryFileName

        ' This runs after RadiusQueryFileName is assigned, so the file exists before the Edit
        ' button can open it.
        CreateQueryFile()

        LoadPreferences()
    End Sub

    Private Sub CreateQueryFile()
        Try
            ' An existing file is never overwritten, so criteria already in it survive each time
            ' the form opens.
            If Not File.Exists(RadiusQueryFileName) Then
                ' The seed holds a single criteria item, Contact ID/Status containing "Customer",
                ' with lines joined by vbCr.
                Dim QueryString As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "utf-8" & Chr(34) & "?>" & vbCr & _
                "<lookups>" & vbCr & _
                "  <lookup>" & vbCr & _
                "    <criteria>" & vbCr & _
                "      <criteriaItem>" & vbCr & _
                "        <columnId>36e34cac-11bd-4f1f-a690-5c401d78acca</columnId>" & vbCr & _
                "        <tableName>TBL_CONTACT</tableName>" & vbCr & _
                "        <columnName>CATEGORY</columnName>" & vbCr & _
                "        <tableDisplayName>Contact</tableDisplayName>" & vbCr & _
                "        <columnDisplayName>ID/Status</columnDisplayName>" & vbCr & _
                "        <domain>String</domain>" & vbCr & _
                "        <operator>Contains</operator>" & vbCr & _
                "        <leftParentheses>0</leftParentheses>" & vbCr & _
                "        <rightParentheses>0</rightParentheses>" & vbCr & _
                "        <values>" & vbCr & _
                "          <value type=" & Chr(34) & "string" & Chr(34) & ">" & vbCr & _
                "            <dataItem><![CDATA[Customer]]></dataItem>" & vbCr & _
                "          </value>" & vbCr & _
                "        </values>" & vbCr & _
                "        <logicalOperator>End</logicalOperator>" & vbCr & _
                "      </criteriaItem>" & vbCr & _
                "    </criteria>" & vbCr & _
                "  </lookup>" & vbCr & _
                "</lookups>"

                Utilities.Computer.SaveTextToFile(QueryString, RadiusQueryFileName)
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the form still opens if the file cannot be
            ' written.
            LogError.Write(ex, "CreateQueryFile")
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try
            ' Only the exact string "TRUE" selects Advanced. Any other stored value selects None.
            ' SavePreferences writes this form, because Boolean.ToString gives "True" and ToUpper
            ' makes it "TRUE".
            If Me.Preferences.GetValue("Radius.FilterConditions.ON") = "TRUE" Then
                radAdvanced.Checked = True
            Else
                radNone.Checked = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    Private Sub SavePreferences()
        Try
            Me.Preferences.SetValue("Radius.FilterConditions.ON", radAdvanced.Checked.ToString.ToUpper)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

    Private Sub uibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            ' SavePreferences catches its own errors, so a failed save still closes the dialog
            ' with OK.
            SavePreferences()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uibtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so Edit is enabled only while Advanced is checked.
    ''' </summary>
    Private Sub radAdvanced_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNone.CheckedChanged, radAdvanced.CheckedChanged
        uibtnEdit.Enabled = radAdvanced.Checked
    End Sub

    Private Sub uibtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnEdit.Click
        Try
            Dim bRet As Boolean = True
            Dim aryCriteria() As Criteria
            'Try to load the criteria file
            Dim stream As FileStream = New FileStream(RadiusQueryFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Inheritable)
            Try
                aryCriteria = HostFramework.Lookups.LoadLookupCriteria(stream)
            Finally
                stream.Close()
            End Try
            stream = Nothing

            ' The loaded criteria are passed to the host UI. Nothing here writes them back to the
            ' file.
            Me.HostApplication.UILookupManager.ShowAdvancedQuery(aryCriteria)

        Catch ex As Exception
            LogError.Write(ex, "uibtnEdit_Click")
        End Try
    End Sub


End Class
