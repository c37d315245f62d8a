Imports System.Runtime.InteropServices

' What the tests of windows share: the command line the program is started with, and the dialogs they answer.
Friend Module TestWindows
    ' Mono's own call that sets the command line the runtime reports (Environment.GetCommandLineArgs, and so
    ' Application.StartupPath): the form then finds its files beside the program, as when a user starts it.
    <DllImport("__Internal")>
    Friend Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv() As String) As Integer
    End Function

    ' Acts on the dialog of this name once it is shown, then closes it if the action left it open.
    Friend ReadOnly Pending As New List(Of Timer)
    Friend Function OnDialog(ByVal name As String, ByVal act As Action(Of Form)) As Timer
        Dim tm As New Timer()
        Pending.Add(tm)
        tm.Interval = 100
        AddHandler tm.Tick, Sub()
                                Dim d As Form = Nothing
                                For Each o As Form In Application.OpenForms
                                    If o.Name = name AndAlso o.Visible Then d = o
                                Next
                                If d Is Nothing Then Return
                                tm.Stop()
                                Try
                                    act(d)
                                Finally
                                    If Not d.IsDisposed AndAlso d.Visible Then d.Close()
                                End Try
                            End Sub
        tm.Start()
        Return tm
    End Function

    ' A window nobody answers (a message box, a dialog) is closed after a minute, and fail is given the names of
    ' the windows that were open.
    Friend Function CloseWindowsAfterAMinute(ByVal fail As Action(Of Exception)) As Timer
        Dim guard As New Timer()
        guard.Interval = 60000
        AddHandler guard.Tick, Sub()
                                   guard.Stop()
                                   Dim open As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                                   fail(New TimeoutException("still open: " & String.Join(", ", open.Select(Function(o) o.Name))))
                                   open.Reverse()
                                   For Each d As Form In open
                                       d.Close()
                                   Next
                               End Sub
        guard.Start()
        Return guard
    End Function

    ' The fonts of the closed windows are freed now, while no window is drawn (tests/test.runsettings).
    Friend Sub FreeClosedWindows()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Friend Function Find(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ' A click on a toolbar button, as its toolbar reports it (Mono's ToolBarButton has no PerformClick).
    Friend Sub Press(ByVal b As ToolBarButton)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b.Parent, New Object() {New ToolBarButtonClickEventArgs(b)})
    End Sub

    ' In the open-case dialog: picks the client that holds this case, then the case, and presses the button.
    Friend Sub PickCase(ByVal d As Form, ByVal caseID As Integer, ByVal button As String)
        Dim tree As TreeView = Find(Of TreeView)(d, "trCaseTree")
        For Each client As ListViewItem In Find(Of ListView)(d, "listClient").Items
            client.Selected = True
            For Each n As TreeNode In tree.Nodes
                If CInt(n.Tag) = caseID Then
                    tree.SelectedNode = n
                    Find(Of Button)(d, button).PerformClick()
                    Return
                End If
            Next
        Next
    End Sub
End Module
