Imports System.Threading
Partial Public Class MainForm

#Region " Windows Form Designer generated code "

    <STAThread()> Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

    Public Sub New()
        MyBase.New()
        ' Called before InitializeComponent so the controls are created with visual styles.
        Application.EnableVisualStyles()
        Application.DoEvents()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        lblTopLeft.Text = ""
        ' Adds four headers in the order BindData fills each row: name, type, max length, allow
        ' nulls.
        Me.AddColumns()
    End Sub

#End Region

#Region "Private Members"
    Dim _dbHelper As New DatabaseHelper
    Dim _selectedNode As TreeNode
    'Async delegate instance
    Private Delegate Function GetTextData( _
        ByVal DatabaseName As String, _
        ByVal ProcName As String _
        ) As String
    Dim [async] As New GetTextData(AddressOf TextProxy)
    Dim asyncResult As IAsyncResult
    'Threading section
    Dim _thread As Thread
    'update textbox & datagrid Thread
    Dim _updateThread As Thread
    Dim _updateThreadStart As New ThreadStart(AddressOf GetData)
    Dim _ds As DataSet
    'Lets one GetData thread at a time use _ds
    Dim _dataLock As New Object
    Dim _currentDatabase As String
    Dim _currentTableName As String
#End Region

#Region "Public Delegates"
    'Delegate to update progress bar in UI Thread
    Public Delegate Sub UpdateProgressDelegate(ByVal Count As Integer, ByVal Total As Integer)
    'Delegate to update TreeView in UI Thread
    Public Delegate Sub UpdateUI( _
        ByRef nCurrent As TreeNode, _
        ByRef nParent As TreeNode, _
        ByRef nChild As TreeNode _
        )
#End Region

#Region "Event Handling"
    Private Sub Connect_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles Connect.Click
        'Name the Main Thread for reference in debugger depending on whether or  not the _thread name is set
        If Thread.CurrentThread.Name = "" Then
            Thread.CurrentThread.Name = "UI Thread"
        End If
        Dim frm As New ConnectForm
        'if Form Closing is OK, proceed with branching
        If frm.ShowDialog = DialogResult.OK Then
            ' The dialog is closed and disposed, and DoEvents lets the form repaint before loading
            ' begins.
            frm.Hide()
            frm.Dispose()
            Application.DoEvents()
            Try
                Me.Cursor = Cursors.AppStarting
                TreeView1.Cursor = Cursors.WaitCursor

                'Instantiate TreeClass and wire the TreeClass events to methods in the UI
                Dim tc As New TreeClass
                AddHandler tc.UpdateProgress, _
                    AddressOf OnUpdateProgress

                AddHandler tc.AddNode, _
                    AddressOf OnAddNode

                AddHandler tc.ShowComplete, _
                  AddressOf ShowComplete
                'Begin the Non-UI thread to load the database tree and have it's method   
                'called within the TreeClass
                _thread = New Thread(AddressOf tc.LoadDatabaseTree)
                ' The thread is not a background thread, so the process stays alive until the tree
                ' load finishes.
                _thread.Name = "Non-UI Thread"
                _thread.Start()
            Catch ex As Exception
                'Catch and show Exceptions that may be thrown 
                'when things get crazy in the _thread
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub OnAddNode( _
        ByVal nCurrent As TreeNode, _
        ByVal nParent As TreeNode, _
        ByVal nChild As TreeNode _
        )
        'Set up UI update method as delegate
        Dim nodeDelegate As New UpdateUI(AddressOf AddTreeItem)
        'Set up Invoke call and pass in our parameters
        Dim params() As Object = {nCurrent, nParent, nChild}
        'If the control's underlying Window has been created, 
        'the InvokeRequired property will return True if it runs on a separate thread.  
        If TreeView1.InvokeRequired Then
            ' BeginInvoke queues the node add on the UI thread without waiting, so the loader
            ' keeps running and nodes arrive in the order they were queued.
            BeginInvoke(nodeDelegate, params)
            Console.WriteLine(Thread.CurrentThread.Name)
        Else
            'Otherwise, cross-thread safety not a problem
            AddTreeItem(nCurrent, nParent, nChild)
        End If
    End Sub

    Private Sub AddTreeItem( _
            ByRef nCurrent As TreeNode, _
            ByRef nParent As TreeNode, _
            ByRef nChild As TreeNode _
        )
        Try
            'UI updates happen in this method.
            'Makes sure the debugger knows we're in the UI Thread
            Console.WriteLine(Thread.CurrentThread.Name)
            ' Both current and parent are Nothing, so the child is a root node. If only the child
            ' is Nothing, the parent goes under current. Otherwise the child goes under the
            ' parent.
            If nCurrent Is Nothing AndAlso nParent Is Nothing Then
                TreeView1.Nodes.Add(nChild)
            ElseIf nChild Is Nothing Then
                nCurrent.Nodes.Add(nParent)
            Else
                nParent.Nodes.Add(nChild)
            End If
        Catch ex As Exception
            'Catch and show exceptions that may be thrown from the UI method
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    Private Sub OnUpdateProgress( _
        ByVal Count As Integer, _
        ByVal Total As Integer _
        )
        'Set up UI update method as delegate
        Dim progressDelegate As New UpdateProgressDelegate(AddressOf UpdateProgress)
        'Set up Invoke call and pass in our parameters
        Dim params() As Object = {Count, Total}
        'If the control's underlying Window has been created, 
        'the InvokeRequired property will return True if it runs on a separate thread.  
        If ProgressBar1.InvokeRequired Then
            ' The progress update is queued on the UI thread so the loader thread is not blocked.
            ProgressBar1.BeginInvoke(progressDelegate, params)
        Else
            'Otherwise, cross-thread safety not a problem
            UpdateProgress(Count, Total)
        End If

    End Sub

    Public Sub UpdateProgress(ByVal Current As Integer, ByVal Total As Integer)
        'UI updates happen in this method.
        ProgressBar1.Maximum = Total
        ' Maximum is set first so that Value stays within the bar's range.
        ProgressBar1.Value = Current
        'One dot per loaded item
        Dim PadString As New String("."c, Current)
        ' For Current = 3 the status reads "Loading Database (3) ...".
        StatusBar1.Text = "Loading Database (" _
            & Current.ToString _
            & ") " _
            & PadString

    End Sub

    ''' <summary>
    ''' The Count argument is not used. EnableDisable flips Connect off and Disconnect on.
    ''' </summary>
    Public Sub ShowComplete(ByVal Count As Integer)
        ' Raised on the loader thread: queued on the UI thread after the progress updates.
        If InvokeRequired Then
            BeginInvoke(New Action(Of Integer)(AddressOf ShowComplete), Count)
            Return
        End If
        StatusBar1.Text = StatusBar1.Text & " ** Complete!"
        EnableDisable()
        Cursor = Cursors.Default
        TreeView1.Cursor = Cursors.Default
        lblTopLeft.Text = "Connected to Server: " & ConnectionInfo.ServerName
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Me.Cursor = Cursors.WaitCursor
        _selectedNode = e.Node
        If Not e.Node.Tag Is Nothing Then
            ' The tag is lowercased, so tag matching ignores case.
            Dim t As String = Convert.ToString(e.Node.Tag).ToLower
            Select Case t
                Case "tables"
                    ' Assumes the selected node sits two levels below its database node, whose
                    ' text is the database name.
                    LoadSelectedTableData(e.Node.Parent.Parent.Text, e.Node.Text)
                Case "stored procedures", "views"
                    'Asynchronous method to populate the TextDisplay Textbox
                    LoadTextData(e.Node.Parent.Parent.Text, e.Node.Text)
            End Select
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LoadSelectedTableData(ByVal Database As String, ByVal TableName As String)
        Me.Cursor = Cursors.AppStarting
        ' GetData reads these fields on the new thread, so they must be set before Start.
        _currentDatabase = Database
        _currentTableName = TableName
        'Lock this instance so no other thread can use it if we run multiple instance threads
        SyncLock Me

            _updateThread = New Thread(_updateThreadStart)
            ' As a background thread it does not keep the process alive when the form closes.
            _updateThread.IsBackground = True
            _updateThread.Start()

        End SyncLock

    End Sub

    Public Sub BindData()
        If _ds.Tables.Count > 0 Then
            DataGrid1.DataSource = _ds.Tables(0)
            ListView1.View = View.Details
            ListView1.Items.Clear()
            Dim lvwItem As ListViewItem
            Dim col As DataColumn

            ' One schema row per column. MaxLength is -1 for columns with no length limit.
            For Each col In _ds.Tables(0).Columns
                lvwItem = New ListViewItem()
                lvwItem.Text = col.ColumnName
                lvwItem.SubItems.Add(col.DataType.FullName)
                lvwItem.SubItems.Add(col.MaxLength.ToString)
                lvwItem.SubItems.Add(col.AllowDBNull.ToString)
                ListView1.Items.Add(lvwItem)
            Next
            ' The grid still holds Tables(0) through DataSource; only the field is cleared.
            _ds = Nothing
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub GetData()
        SyncLock _dataLock
            _ds = _dbHelper.GetTableData(_currentDatabase, _currentTableName)

            ' With no tables BindData is not called, so the grid and schema list keep the previous
            ' contents.
            If _ds.Tables.Count > 0 Then
                Dim updateDataGrid As New MethodInvoker(AddressOf BindData)
                If DataGrid1.InvokeRequired Then
                    ' Invoke waits until BindData has finished on the UI thread before GetData
                    ' returns.
                    Invoke(updateDataGrid)
                Else
                    BindData()
                End If
            End If
        End SyncLock
    End Sub

    Public Sub LoadTextData( _
        ByVal DatabaseName As String, _
        ByVal ProcName As String)
        'Instantiate async method call and pass in the args
        Console.WriteLine("Async Delegate called on: " & Thread.CurrentThread.Name)
        ' TextProxy runs on a thread pool thread and this call returns at once. TextProxy always
        ' returns Nothing.
        asyncResult = [async].BeginInvoke(DatabaseName, ProcName, Nothing, Nothing)
    End Sub
    Public Function TextProxy( _
        ByVal DatabaseName As String, _
        ByVal ProcName As String _
        ) As String
        'TextBox proxy method for the DisplayText call
        Console.WriteLine("Async Delegate running on: " & Thread.CurrentThread.Name)
        ' The controls are set on the UI thread; the text is read here.
        Invoke(New MethodInvoker(Sub() lblTextName.Text = "Database:  " & DatabaseName & Space(15) & "Object:  " & ProcName))
        Dim text As String = _dbHelper.GetStoredProcedureText(DatabaseName, ProcName)
        Invoke(New MethodInvoker(Sub() TextDisplay.Text = text))
        Return Nothing
    End Function
    Private Sub ExitApp_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles ExitApp.Click
        Application.ExitThread()
    End Sub

    Private Sub Disconnect_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles Disconnect.Click
        ConnectionInfo.ServerName = ""
        ConnectionInfo.UID = ""
        ConnectionInfo.Password = ""
        ConnectionInfo.Cn = Nothing
        TreeView1.Nodes.Clear()
        ListView1.Items.Clear()
        DataGrid1.DataSource = Nothing
        UpdateStatusBar("Disconnected")
        lblTopLeft.Text = ""
        ' Value is reset before Maximum so that Value never exceeds Maximum.
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 0
        TextDisplay.Text = ""
        lblTextName.Text = ""
        EnableDisable()
        ProgressBar1.Visible = True
    End Sub

    Private Sub EnableDisable()
        ' Connect is toggled, then Disconnect takes the opposite state, so exactly one is enabled.
        ' Each call flips the pair, so calls must alternate between load completion and
        ' disconnect.
        Connect.Enabled = Not Connect.Enabled
        Disconnect.Enabled = Not Connect.Enabled
    End Sub

    Private Sub UpdateStatusBar(ByVal state As String)
        StatusBar1.Text = state
    End Sub

    ''' <summary>
    ''' Column order must match the subitem order in BindData.
    ''' </summary>
    Public Sub AddColumns()
        Dim column_name As New ColumnHeader
        column_name.Text = "Column Name"
        column_name.Width = 125
        ListView1.Columns.Add(column_name)
        Dim data_type As New ColumnHeader
        data_type.Text = "Data Type"
        data_type.Width = 125
        ListView1.Columns.Add(data_type)
        Dim max_length As New ColumnHeader
        max_length.Text = "Max Length"
        max_length.Width = 125
        ListView1.Columns.Add(max_length)
        Dim allow_nulls As New ColumnHeader
        allow_nulls.Text = "Allow Nulls"
        allow_nulls.Width = 125
        ListView1.Columns.Add(allow_nulls)
    End Sub
    Private Sub ShowAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAbout.Click
        Dim about As New AboutForm
        about.ShowDialog()
    End Sub
#End Region

End Class
