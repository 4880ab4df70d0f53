Imports Xunit

''' <summary>
''' One test a job of DataExplorer, through MainForm as Sub Main starts it.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub StartOpensTheMainWindow()
        Dim main As MainForm = Program.Start()
        Try
            Assert.Equal("Cool and Responsive Database Explorer", OnUi(main, Function() main.Text))
            Assert.Equal("Not Connected", OnUi(main, Function() main.StatusBar1.Text))
            Assert.Equal({"Column Name", "Data Type", "Max Length", "Allow Nulls"}, _
                OnUi(main, Function() main.ListView1.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text).ToArray()))
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectLoadsTheDatabaseTree()
        Dim main As MainForm = Program.Start()
        Try
            ConnectAndLoad(main)
            Assert.Equal("Loading Database (2) .. ** Complete!", OnUi(main, Function() main.StatusBar1.Text))
            Assert.Equal("Connected to Server: " & StandInServer, OnUi(main, Function() main.lblTopLeft.Text))
            Assert.False(OnUi(main, Function() main.Connect.Enabled))
            Assert.True(OnUi(main, Function() main.Disconnect.Enabled))
            Assert.Equal({"Library", "Shop"}, OnUi(main, Function() main.TreeView1.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()))
            For Each database As String In {"Library", "Shop"}
                Assert.Equal({"Tables", "Stored Procedures", "Views"}, _
                    OnUi(main, Function() FindNode(main, database).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()))
            Next
            Assert.Equal({"Customers", "Orders"}, _
                OnUi(main, Function() FindNode(main, "Shop", "Tables").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()))
            Assert.Equal("OrdersByCustomer", FindNode(main, "Shop", "Stored Procedures", "OrdersByCustomer").Text)
            Assert.Equal("LateLoans", FindNode(main, "Library", "Views", "LateLoans").Text)
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectToAServerThatDoesNotAnswerShowsTheErrorAndStaysOpen()
        Dim main As MainForm = Program.Start()
        Try
            Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            free.Start()
            Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
            free.Stop()
            Dim dialog As ConnectForm = Connect(main, "127.0.0.1," & port)
            Assert.NotEqual("", OnUi(dialog, Function() dialog.lblMessage.Text))
            Assert.True(OnUi(dialog, Function() dialog.Visible))
            Assert.Equal(DialogResult.None, OnUi(dialog, Function() dialog.DialogResult))
            Assert.Equal(0, OnUi(main, Function() main.TreeView1.Nodes.Count))
            Assert.Equal("Not Connected", OnUi(main, Function() main.StatusBar1.Text))
            'Another try in the same dialog connects
            dialog.Invoke(New MethodInvoker(Sub()
                                                dialog.txtServer.Text = StandInServer
                                                dialog.btnConnect.PerformClick()
                                            End Sub))
            WaitUntil(Function() OnUi(main, Function() main.StatusBar1.Text.EndsWith("** Complete!")))
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub SelectingATableShowsItsRowsAndSchema()
        Dim main As MainForm = Program.Start()
        Try
            ConnectAndLoad(main)
            Dim node As TreeNode = FindNode(main, "Shop", "Tables", "Orders")
            main.Invoke(New MethodInvoker(Sub() main.TreeView1.SelectedNode = node))
            WaitUntil(Function() OnUi(main, Function() main.ListView1.Items.Count = 4))
            Dim rows As DataTable = OnUi(main, Function() CType(main.DataGrid1.DataSource, DataTable))
            Assert.Equal(3, rows.Rows.Count)
            Assert.Equal("Gift wrap", rows.Rows(0)("Note"))
            Assert.Equal({"OrderID|System.Int32|-1|False", "CustomerID|System.Int32|-1|False", _
                          "Total|System.Double|-1|True", "Note|System.String|100|True"}, _
                OnUi(main, Function() main.ListView1.Items.Cast(Of ListViewItem)().Select( _
                    Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()))
            'Two tables chosen one after the other before either has loaded: the last one is shown,
            'and neither loader thread fails. The test host outlives a thread's unhandled exception,
            'which would end the program, so the loader's exceptions are recorded.
            Dim failure As Exception = Nothing
            Dim loaderField As Reflection.FieldInfo = GetType(MainForm).GetField("_updateThreadStart", _
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim loader As Threading.ThreadStart = CType(loaderField.GetValue(main), Threading.ThreadStart)
            loaderField.SetValue(main, New Threading.ThreadStart(Sub()
                                                                     Try
                                                                         loader()
                                                                     Catch ex As Exception
                                                                         failure = ex
                                                                     End Try
                                                                 End Sub))
            Dim customers As TreeNode = FindNode(main, "Shop", "Tables", "Customers")
            Dim loans As TreeNode = FindNode(main, "Library", "Tables", "Loans")
            main.Invoke(New MethodInvoker(Sub()
                                              main.TreeView1.SelectedNode = customers
                                              main.TreeView1.SelectedNode = loans
                                              Threading.Thread.Sleep(1000)
                                          End Sub))
            WaitUntil(Function() OnUi(main, Function() main.ListView1.Items(0).Text = "LoanID"))
            Threading.Thread.Sleep(1000)
            Assert.Null(failure)
            Assert.Equal("LoanID", OnUi(main, Function() CType(main.DataGrid1.DataSource, DataTable).Columns(0).ColumnName))
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub SelectingAViewOrProcedureShowsItsText()
        Dim main As MainForm = Program.Start()
        'As under a debugger on Windows: a control touched from another thread throws
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            ConnectAndLoad(main)
            Dim view As TreeNode = FindNode(main, "Library", "Views", "LateLoans")
            main.Invoke(New MethodInvoker(Sub() main.TreeView1.SelectedNode = view))
            Dim expected As String = "CREATE VIEW LateLoans AS" & vbLf & "SELECT LoanID, Borrower, DaysLate" & vbLf _
                & "FROM Loans" & vbLf & "WHERE DaysLate > 0"
            WaitUntil(Function() OnUi(main, Function() main.TextDisplay.Text) = expected)
            Assert.Equal("Database:  Library" & Space(15) & "Object:  LateLoans", OnUi(main, Function() main.lblTextName.Text))
            Dim procedure As TreeNode = FindNode(main, "Shop", "Stored Procedures", "OrdersByCustomer")
            main.Invoke(New MethodInvoker(Sub() main.TreeView1.SelectedNode = procedure))
            WaitUntil(Function() OnUi(main, Function() main.TextDisplay.Text).StartsWith("CREATE PROCEDURE OrdersByCustomer @CustomerID int" & vbLf & "AS" & vbLf))
            Assert.EndsWith("WHERE CustomerID = @CustomerID", OnUi(main, Function() main.TextDisplay.Text))
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectClearsAllAndConnectWorksAgain()
        Dim main As MainForm = Program.Start()
        Try
            ConnectAndLoad(main)
            main.Invoke(New MethodInvoker(Sub() main.TreeView1.SelectedNode = FindNode(main, "Shop", "Tables", "Customers")))
            WaitUntil(Function() OnUi(main, Function() main.ListView1.Items.Count = 4))
            main.Invoke(New MethodInvoker(AddressOf main.Disconnect.PerformClick))
            Assert.Equal("Disconnected", OnUi(main, Function() main.StatusBar1.Text))
            Assert.Equal(0, OnUi(main, Function() main.TreeView1.Nodes.Count))
            Assert.Equal(0, OnUi(main, Function() main.ListView1.Items.Count))
            Assert.Equal(4, OnUi(main, Function() main.ListView1.Columns.Count))
            Assert.Null(OnUi(main, Function() main.DataGrid1.DataSource))
            Assert.Equal("", OnUi(main, Function() main.TextDisplay.Text))
            Assert.True(OnUi(main, Function() main.Connect.Enabled))
            Assert.False(OnUi(main, Function() main.Disconnect.Enabled))
            ConnectAndLoad(main)
            Assert.Equal(2, OnUi(main, Function() main.TreeView1.Nodes.Count))
            Assert.False(OnUi(main, Function() main.Connect.Enabled))
            Assert.True(OnUi(main, Function() main.Disconnect.Enabled))
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub AboutOpensAndCloses()
        Dim main As MainForm = Program.Start()
        Try
            Dim shown As IAsyncResult = main.BeginInvoke(New MethodInvoker(AddressOf main.ShowAbout.PerformClick))
            Dim about As AboutForm = OpenForm(Of AboutForm)()
            Assert.Equal("DataExplorer", OnUi(about, Function() about.lblProductName.Text))
            Assert.Matches("^Version \d", OnUi(about, Function() about.lblVersion.Text))
            about.Invoke(New MethodInvoker(AddressOf about.btnOK.PerformClick))
            'ShowDialog has returned
            WaitUntil(Function() shown.IsCompleted)
        Finally
            ExitProgram(main)
        End Try
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ExitProgram(Program.Start())
        Assert.False(UiThread.IsAlive)
    End Sub

End Class
