Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Users

''' <summary>
''' Bulk-update dialog. After OK, the caller reads each Update* flag and the matching Get* value.
''' The Get* methods return the control's value whether or not its box is ticked.
''' </summary>
Public Class UpdateOpportunities

#Region "ATRIBUTOS"
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
#End Region

#Region "PROPIEDADES"

    ''' <summary>
    ''' Saber si el contacto debe ser adjuntado o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AttachContact() As Boolean
        Get
            Return chkAttach.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Setting this to True when it was False raises CheckedChanged, which opens the
            ' contact picker.
            chkAttach.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si el contacto debe ser removido o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RemoveContact() As Boolean
        Get
            Return chkRemove.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Setting this to True when it was False raises CheckedChanged, which opens the
            ' contact picker.
            chkRemove.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar el status de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateStatus() As Boolean
        Get
            Return chkStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Setting this raises CheckedChanged, which refreshes which editors are enabled.
            chkStatus.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar la probabilidad de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateProbability() As Boolean
        Get
            Return chkProbability.Checked
        End Get
        Set(ByVal value As Boolean)
            chkProbability.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar la fecha de apertura de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateOpenDate() As Boolean
        Get
            Return chkOpenDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkOpenDate.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe estimar la fecha de cierre de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateEstCloseDate() As Boolean
        Get
            Return chkEstCloseDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEstCloseDate.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar la fecha de cierre real de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateActualDate() As Boolean
        Get
            Return chkActualDate.Checked
        End Get
        Set(ByVal value As Boolean)
            chkActualDate.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar el proceso / stage  de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateProcessStage() As Boolean
        Get
            Return chkProcessStage.Checked
        End Get
        Set(ByVal value As Boolean)
            chkProcessStage.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Saber si se debe actualizar el record manager de la oportunidad o no
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UpdateRecordManager() As Boolean
        Get
            Return chkRecordManager.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRecordManager.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene o establece el contacto a ser removido
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _ContactToRemove As Contact
    ''' <summary>
    ''' Setting this directly does not refresh txtContactToRemove; that happens on the next
    ''' UpdateUI.
    ''' </summary>
    Public Property ContactToRemove() As Contact
        Get
            Return _ContactToRemove
        End Get
        Set(ByVal value As Contact)
            _ContactToRemove = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene o establece el contacto que será adjuntado
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _ContactToAttach As Contact
    ''' <summary>
    ''' Setting this directly does not refresh txtContactToAttach; that happens on the next
    ''' UpdateUI.
    ''' </summary>
    Public Property ContactToAttach() As Contact
        Get
            Return _ContactToAttach
        End Get
        Set(ByVal value As Contact)
            _ContactToAttach = value
        End Set
    End Property

#End Region

#Region "FUNCIONES PUBLICAS"

    ''' <summary>
    ''' Obtiene el estado actualizado de la oportunidad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppStatus() As Act.Framework.Opportunities.OpportunityStatus
        Try
            Return CType(Me.cboOppStatus.SelectedItem, Act.Framework.Opportunities.OpportunityStatus)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene la probabilidad actualizada de la oportunidad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppProbability() As Int32
        Try
            ' NumericUpDown keeps its default Maximum of 100 and zero decimal places, and Minimum
            ' is set to 1, so this always yields a whole number from 1 to 100.
            Return Convert.ToInt32(Me.numProbability.Value)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene la fecha de apertura actualizada de la oportunidad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppOpenDate() As Date
        Try
            Return Me.dtOpenDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene la fecha estimada de cierre de la oportunidad actualizada
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppEstCloseDate() As Date
        Try
            Return Me.dtEstCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene la fecha actual de cierre de la oportunidad actualizada
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppActualCloseDate() As Date
        Try
            Return Me.dtActualCloseDate.Value
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el stage actualizado de la oportunidad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppStage() As Act.Framework.Opportunities.Stage
        Try
            Return CType(Me.cboStage.SelectedItem, Act.Framework.Opportunities.Stage)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el record manager actualizado de la oportunidad
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOppRecordManager() As Act.Framework.Users.User
        Try
            Return CType(Me.cborecordmanager.SelectedItem, Act.Framework.Users.User)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Establece el texto a mostrar
    ''' </summary>
    ''' <param name="sLblText"></param>
    ''' <remarks></remarks>
    Public Sub SetLblText(ByVal sLblText As String)
        ' lblText shows the designer's "Label1" until this is called.
        Me.lblText.Text = sLblText
    End Sub

    ''' <summary>
    ''' Establece el texto a mostrar en el botón
    ''' </summary>
    ''' <param name="sBtnText"></param>
    ''' <remarks></remarks>
    Public Sub SetbtnText(ByVal sBtnText As String)
        Me.uiBtnOK.Text = sBtnText
    End Sub

    ''' <summary>
    ''' This handles uiBtnOK. The button's own DialogResult is also OK, so ShowDialog callers
    ''' receive OK.
    ''' </summary>
    Private Sub uiBtnReschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' uiBtnCancel has DialogResult Cancel, so closing here returns Cancel to the caller.
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' HostFramework is needed by Load for processes and users, and both hosts are needed by the
    ''' contact picker, so neither may be Nothing.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication)

        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.HostApplication = HostApplication
    End Sub

    ''' <summary>
    ''' Evento de carga del formulario
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCloseOpportunities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboOppStatus.Items.Clear()
        ' The designer's string items are replaced here with OpportunityStatus values, because
        ' GetOppStatus casts the selected item to that type and a string item would not convert.
        ' Index 1 picks the second of these four values.
        Me.cboOppStatus.Items.Add(CType(0, Act.Framework.Opportunities.OpportunityStatus))
        Me.cboOppStatus.Items.Add(CType(1, Act.Framework.Opportunities.OpportunityStatus))
        Me.cboOppStatus.Items.Add(CType(2, Act.Framework.Opportunities.OpportunityStatus))
        Me.cboOppStatus.Items.Add(CType(3, Act.Framework.Opportunities.OpportunityStatus))
        Me.cboOppStatus.SelectedIndex = 1

        Me.cboProcess.Items.Clear()
        Me.cboProcess.Items.AddRange(Me.HostFramework.StageManager.Processes)
        Me.cboProcess.DisplayMember = "Name"
        ' Setting index 0 raises SelectedIndexChanged, which fills cboStage with the first
        ' process's stages. If StageManager returns no processes, this line throws.
        Me.cboProcess.SelectedIndex = 0

        Me.cborecordmanager.Items.AddRange(Me.HostFramework.Users.Users)
        Me.cborecordmanager.DisplayMember = "FullName"
        ' This throws when the user list is empty. The list is not cleared first, so a second Load
        ' would add every user again.
        Me.cborecordmanager.SelectedIndex = 0

        Me.UpdateUI()
    End Sub

    ''' <summary>
    ''' Evento de cambio del estado del check
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStatus.CheckedChanged, _
        chkProbability.CheckedChanged, chkActualDate.CheckedChanged, chkEstCloseDate.CheckedChanged, chkOpenDate.CheckedChanged, chkProcessStage.CheckedChanged, chkRecordManager.CheckedChanged
        Me.UpdateUI()
    End Sub

    ''' <summary>
    ''' Evento de cambio del estado del check
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkRemove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRemove.CheckedChanged
        If Me.chkRemove.Checked = True Then
            ' Ticking the box opens the picker straight away. OK is enabled by the tick alone, so
            ' ContactToRemove can still be Nothing when the dialog returns OK.
            Me.ContactToRemove = Gallanex.Common.Classes.Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, Nothing)
        Else
            ContactToRemove = Nothing
        End If
        Me.UpdateUI()
    End Sub

    ''' <summary>
    ''' Evento de cambio del estado del check
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAttach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAttach.CheckedChanged
        If Me.chkAttach.Checked = True Then
            ' Works the same way as removal. Callers must check that ContactToAttach is not
            ' Nothing, not just AttachContact.
            Me.ContactToAttach = Gallanex.Common.Classes.Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, Nothing)
        Else
            Me.ContactToAttach = Nothing
        End If
        Me.UpdateUI()
    End Sub

    ''' <summary>
    ''' Actualiza la UI segun los checkbox que estan activados
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateUI()
        Try
            ' Each editor is usable only while its tick is on. Process and stage share
            ' chkProcessStage.
            Me.cboOppStatus.Enabled = Me.chkStatus.Checked
            Me.numProbability.Enabled = Me.chkProbability.Checked
            Me.dtOpenDate.Enabled = Me.chkOpenDate.Checked
            Me.dtEstCloseDate.Enabled = Me.chkEstCloseDate.Checked
            Me.dtActualCloseDate.Enabled = Me.chkActualDate.Checked
            Me.cboProcess.Enabled = Me.chkProcessStage.Checked
            Me.cboStage.Enabled = Me.chkProcessStage.Checked
            Me.cborecordmanager.Enabled = Me.chkRecordManager.Checked
            Me.uiBtnSelectRemove.Enabled = Me.chkRemove.Checked
            Me.uiBtnSelectAttach.Enabled = Me.chkAttach.Checked

            ' OK is enabled when at least one tick is on, so the dialog cannot confirm an empty
            ' update.
            If Me.chkRemove.Checked = True Or _
            Me.chkStatus.Checked = True Or Me.chkAttach.Checked = True Or _
            Me.chkProbability.Checked = True Or _
            Me.chkOpenDate.Checked = True Or Me.chkEstCloseDate.Checked = True Or _
            Me.chkActualDate.Checked = True Or Me.chkActualDate.Checked = True Or _
            Me.chkProcessStage.Checked = True Or Me.chkRecordManager.Checked = True Then
                Me.uiBtnOK.Enabled = True
            Else
                Me.uiBtnOK.Enabled = False
            End If

            If Me.ContactToRemove Is Nothing Then
                Me.txtContactToRemove.Text = ""
            Else
                ' Shown as FullName, two spaces, then Company in brackets, for example "FullName
                ' [Company]".
                Me.txtContactToRemove.Text = Me.ContactToRemove.FullName & "  [" & Me.ContactToRemove.Company & "]"
            End If

            If Me.ContactToAttach Is Nothing Then
                Me.txtContactToAttach.Text = ""
            Else
                Me.txtContactToAttach.Text = Me.ContactToAttach.FullName & "  [" & Me.ContactToAttach.Company & "]"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Evento de cambio del Proceso
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboProcess_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProcess.SelectedIndexChanged
        Try
            Me.cboStage.Items.Clear()
            ' SelectedItem is typed as Object, so this loop binds late and relies on the process
            ' object being enumerable over its stages. The items are added unchanged, so
            ' GetOppStage can cast them back to Stage.
            For Each stage As Object In Me.cboProcess.SelectedItem
                Me.cboStage.Items.Add(stage)
            Next
            ' Clear always leaves the index at -1, so the first stage is selected whenever the
            ' process has one.
            If Me.cboStage.SelectedIndex = -1 AndAlso Me.cboStage.Items.Count > 0 Then Me.cboStage.SelectedIndex = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub uiBtnSelectRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectRemove.Click
        Try
            ' This replaces any earlier pick with the picker's new result.
            Me.ContactToRemove = Gallanex.Common.Classes.Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, Nothing)
            Me.UpdateUI()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub uiBtnSelectAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSelectAttach.Click
        Try
            Me.ContactToAttach = Gallanex.Common.Classes.Contacts.GetContactfromPicker(Me.HostApplication, Me.HostFramework, Nothing)
            Me.UpdateUI()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
