Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts DataExplorer as its Sub Main does, on a thread of its own, and the SQL Server stand-in
''' on a free port; the tests work the forms' controls on the program's thread.
''' </summary>
Friend Module Program
    Friend ReadOnly StandInServer As String = "127.0.0.1," & _
        New SqlServerStandIn.TdsServer(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")).Start(0)
    Friend UiThread As Thread

    Function Start() As MainForm
        UiThread = New Thread(AddressOf MainForm.Main)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        Return OpenForm(Of MainForm)()
    End Function

    ''' <summary>
    ''' Waits until a form of this type is shown and returns it.
    ''' </summary>
    Function OpenForm(Of T As Form)() As T
        Dim found As T = Nothing
        WaitUntil(Function()
                      found = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                      Return found IsNot Nothing AndAlso found.IsHandleCreated AndAlso found.Visible
                  End Function)
        Return found
    End Function

    Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(40)
        While Not condition()
            If Now > deadline Then Throw New TimeoutException()
            Thread.Sleep(50)
        End While
    End Sub

    Function OnUi(Of T)(ByVal form As Form, ByVal f As Func(Of T)) As T
        Return CType(form.Invoke(f), T)
    End Function

    ''' <summary>
    ''' File > Connect, then the dialog's Connect with the server given.
    ''' </summary>
    Function Connect(ByVal main As MainForm, ByVal server As String) As ConnectForm
        main.BeginInvoke(New MethodInvoker(AddressOf main.Connect.PerformClick))
        Dim dialog As ConnectForm = OpenForm(Of ConnectForm)()
        dialog.Invoke(New MethodInvoker(Sub()
                                            dialog.txtServer.Text = server
                                            dialog.txtUID.Text = "sa"
                                            dialog.txtPassword.Text = "secret"
                                            dialog.btnConnect.PerformClick()
                                        End Sub))
        Return dialog
    End Function

    Function ConnectAndLoad(ByVal main As MainForm) As ConnectForm
        Dim dialog As ConnectForm = Connect(main, StandInServer)
        WaitUntil(Function() OnUi(main, Function() main.StatusBar1.Text.EndsWith("** Complete!")))
        Return dialog
    End Function

    Function FindNode(ByVal main As MainForm, ByVal ParamArray path() As String) As TreeNode
        Return OnUi(main, Function()
                              Dim nodes As TreeNodeCollection = main.TreeView1.Nodes
                              Dim node As TreeNode = Nothing
                              For Each text As String In path
                                  node = nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
                                  nodes = node.Nodes
                              Next
                              Return node
                          End Function)
    End Function

    ''' <summary>
    ''' File > Exit, and waits until Sub Main has returned.
    ''' </summary>
    Sub ExitProgram(ByVal main As MainForm)
        main.BeginInvoke(New MethodInvoker(AddressOf main.ExitApp.PerformClick))
        Assert.True(UiThread.Join(20000))
    End Sub
End Module
