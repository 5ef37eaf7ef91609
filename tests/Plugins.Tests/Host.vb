Imports System.IO
Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The host's start for one plug-in assembly, and a user's hand on menus and dialogs.</summary>
Friend Module Host

    ''' <summary>A working copy of the sample data.</summary>
    Function SampleCopy() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file)
        Return file
    End Function

    ''' <summary>As ActHost starts: the plug-ins of the assembly are loaded, OnLoad, the window shown, logon.</summary>
    Function Start(ByVal PluginType As Type, ByVal Data As String) As Act.UI.ActApplication
        Dim App As New Act.UI.ActApplication
        For Each Plugin As Act.UI.IPlugin In ActHost.PluginLoader.CreatePlugins(PluginType.Assembly)
            Plugin.OnLoad(App)
        Next
        App.Show()
        App.Logon(Data, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>The preferences file a plug-in of this assembly reads (the path its OnLoad builds).</summary>
    Function PreferenceFolder(ByVal PluginType As Type) As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & PluginType.Assembly.GetName().Name & "\"
    End Function

    ''' <summary>
    ''' The user closes the trial's nag window leaving the trial unregistered: the e-mail it fills from My Record is
    ''' cleared first (closed with an e-mail, it registers the trial with the registration service), so it asks
    ''' whether to use My Record instead (Gallanex AI's nag window is closed as it is).
    ''' </summary>
    Sub CloseNag(ByVal Nag As Form)
        If Nag.GetType().Name = "frmNagRegistration" Then Find(Nag, "txtemail").Text = ""
        Nag.Close()
    End Sub

    Function MenuItem(ByVal App As Act.UI.ActApplication, ByVal Urn As String) As ToolStripMenuItem
        Return MenuItem(App.MainMenuStrip.Items, Urn)
    End Function

    Private Function MenuItem(ByVal Items As ToolStripItemCollection, ByVal Urn As String) As ToolStripMenuItem
        For Each Item As ToolStripMenuItem In Items.OfType(Of ToolStripMenuItem)()
            If Item.Name = Urn Then Return Item
            Dim Found As ToolStripMenuItem = MenuItem(Item.DropDownItems, Urn)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    Function Find(ByVal Parent As Control, ByVal Name As String) As Control
        Return Parent.Controls.Find(Name, True).FirstOrDefault()
    End Function

    Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Acts on the windows that open, in order: each step waits for a window whose type name holds its
    ''' text and runs its action on it (after the window's own code has run). Message boxes are answered
    ''' by a DialogResult.
    ''' </summary>
    Function OnWindows(ByVal ParamArray Steps() As Object) As Timer
        Dim Queue As New Queue(Of Object)(Steps)
        Dim T As New Timer With {.Interval = 150}
        Dim Waiting As Date = Now
        AddHandler T.Tick, Sub()
                               ' Steps no window came for in 10 s are left, so that they don't act in a later test.
                               If Queue.Count = 0 OrElse Now > Waiting.AddSeconds(10) Then T.Stop() : Return
                               Dim TypeName As String = CStr(Queue.Peek())
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If F.Visible AndAlso F.GetType().FullName.Contains(TypeName) Then
                                       Queue.Dequeue()
                                       Waiting = Now
                                       Dim Action As Object = Queue.Dequeue()
                                       If TypeOf Action Is DialogResult Then
                                           F.DialogResult = CType(Action, DialogResult)
                                       Else
                                           F.BeginInvoke(CType(Action, Action(Of Form)), F)
                                       End If
                                       Return
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

End Module
