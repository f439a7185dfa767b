Imports System.IO

''' <summary>Opens part 002's views as the frame does, on a device stand-in, and works them as a user would.</summary>
Public Module Views

    ''' <summary>Connects a device stand-in that holds the given item=value lines; gives its file.</summary>
    Public Function Connect(ByVal ParamArray a_items() As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, a_items)
        Device.CDevice.Connected = New Device.CDevice(path)
        Return path
    End Function

    ''' <summary>What the device file holds for an item.</summary>
    Public Function DeviceValue(ByVal a_path As String, ByVal a_item As String) As String
        Return File.ReadAllLines(a_path).First(Function(l) l.StartsWith(a_item & "=")).Substring(a_item.Length + 1)
    End Function

    ''' <summary>The user edits the device file: a_item takes a_value.</summary>
    Public Sub Edit(ByVal a_path As String, ByVal a_item As String, ByVal a_value As String)
        File.WriteAllLines(a_path, File.ReadAllLines(a_path).Select(Function(l) If(l.StartsWith(a_item & "="), a_item & "=" & a_value, l)).ToArray())
    End Sub

    ''' <summary>Calls the view function by name and shows the view in the frame's window.</summary>
    Public Function Open(ByVal a_function As String, ByVal a_args() As IFunctionArgument, ByVal a_env As Frame.CFrameEnvironment) As Control
        Dim view = CType(CallFunction(a_function, a_args, a_env), IExternGUIControl)
        Frame.Frame.ViewWindow(view).Show()
        Pump(Function() CType(view, Control).Visible)
        Return CType(view, Control)
    End Function

    ''' <summary>
    ''' Opens a simulation view and reads it once, as the user does first: the write buttons wait
    ''' for that first read.
    ''' </summary>
    Public Function OpenAndRead(ByVal a_function As String, ByVal a_args() As IFunctionArgument, ByVal a_env As Frame.CFrameEnvironment) As Control
        Dim view = Open(a_function, a_args, a_env)
        Dim read = Find(Of Button)(view, "btnRead")
        Pump(Function() read.Enabled)
        Assert.False(Find(Of Button)(view, "btnWrite").Enabled)
        read.PerformClick()
        Pump(Function() Find(Of Button)(view, "btnWrite").Enabled)
        Return view
    End Function

    ''' <summary>Lets the message loop run until a_done holds (fails after a few seconds).</summary>
    Public Sub Pump(ByVal a_done As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(5)
        Do Until a_done() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(2)
        Loop
        Assert.True(a_done(), "the view did not get there")
    End Sub

    ''' <summary>Lets the message loop run for a while, for what must not happen.</summary>
    Public Sub Idle(Optional ByVal a_ms As Integer = 150)
        Dim until As Date = Date.Now.AddMilliseconds(a_ms)
        Do Until Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(2)
        Loop
    End Sub

    ''' <summary>
    ''' The user ticks Cyclic update, unticks and ticks it again, then unticks it: gives the number
    ''' of reads that finish after that, the steps of one cycle when no second read was started.
    ''' </summary>
    Public Function ReadsFinishingAfterRetick(ByVal a_view As Control) As Integer
        Dim cyclic = Find(Of CheckBox)(a_view, "cbxCyclicUpdate")
        Dim finished As Integer = 0
        Idle()
        cyclic.Checked = True
        cyclic.Checked = False
        cyclic.Checked = True
        AddHandler CType(a_view, JALDETO.GUI.CJaldetoAuxPrivateGUIComm).CommTransactionsFinished, Sub() finished += 1
        cyclic.Checked = False
        Idle()
        Return finished
    End Function

    ''' <summary>The frame sets the view's language again: each row keeps its name.</summary>
    Public Sub AssertLanguageKeepsTheRows(ByVal a_view As Control, ByVal a_grid As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim names = Column(a_grid, 0)
        CType(a_view, JALDETO.GUI.CJaldetoAuxPrivateGUIComm).SetLanguage("en")
        Assert.Equal(names, Column(a_grid, 0))
    End Sub

    Public Function Find(Of T As Control)(ByVal a_view As Control, ByVal a_name As String) As T
        Return CType(a_view.Controls.Find(a_name, True).Single(), T)
    End Function

    ''' <summary>Column a_col of the grid's rows below the caption row.</summary>
    Public Function Column(ByVal a_grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_col As Integer) As String()
        Return Enumerable.Range(1, a_grid.Rows.Count - 1).Select(Function(r) Convert.ToString(a_grid(r, a_col))).ToArray()
    End Function

    ''' <summary>The user presses a key in the grid.</summary>
    Public Sub Press(ByVal a_grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_key As Keys)
        Dim view = CType(a_grid.Controls(0), DataGridView)
        GetType(DataGridView).GetMethod("ProcessDataGridViewKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New KeyEventArgs(a_key)})
    End Sub

    ''' <summary>The user clicks a cell of the grid.</summary>
    Public Sub Click(ByVal a_grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal a_row As Integer, ByVal a_col As Integer)
        Dim view = CType(a_grid.Controls(0), DataGridView)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {New DataGridViewCellEventArgs(a_col, a_row - 1)})
    End Sub

End Module
