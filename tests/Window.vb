' Test helper: starts SellaTec as the program starts (My.MyApplication.Main) on one UI thread,
' drives its window from the tests through that thread, and reads and closes its message boxes.
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading

Public Module Window
    Private mForm As SellaTec.trnInvoiceJournal
    Private mThread As Thread
    Private mUi As Control
    ''' <summary>The texts of the message boxes shown since the start, in order.</summary>
    Public ReadOnly Boxes As New List(Of String)

    ''' <summary>Ends the program and empties its database.</summary>
    Public Sub Empty()
        Quit()
        For Each table As String In {"mstParty", "mstLedger", "mstSubLedger", "mstLedgerDetail", "mstEmployee", "mstCost",
                                     "mstHSNDetail", "mstItem", "mstItemCoin", "mstItemStamp", "mstCoinCountry", "mstCoinCurrency",
                                     "mstProject", "mstDayBook", "mstGateway", "trnPurchaseOrderHead", "trnInvoiceJournal",
                                     "trnInvoiceJournalBody", "trnInvoiceJournalItemDetail"}
            Exec("Delete From " & table)
        Next
    End Sub

    ''' <summary>Starts the program on the database as it is and waits until its window has the focus.</summary>
    Public Function Start() As SellaTec.trnInvoiceJournal
        Quit()
        SyncLock Boxes
            Boxes.Clear()
        End SyncLock
        Dim started As New ManualResetEvent(False)
        mThread = New Thread(Sub()
                                 mUi = New Control()
                                 mUi.CreateControl()
                                 Dim watch As New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler watch.Tick, AddressOf Watch_Tick
                                 watch.Start()
                                 started.Set()
                                 SellaTec.My.MyApplication.Main(New String() {})
                             End Sub)
        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()
        Dim until As Date = Now.AddSeconds(60)
        Do
            Thread.Sleep(100)
            mForm = FindForm()
            If Now > until Then Throw New TimeoutException("The window did not open")
        Loop Until mForm IsNot Nothing AndAlso mForm.IsHandleCreated AndAlso [Get](Function() mForm.Visible AndAlso mForm.ContainsFocus)
        Return mForm
    End Function

    Private Function FindForm() As SellaTec.trnInvoiceJournal
        Try
            Return Application.OpenForms.OfType(Of SellaTec.trnInvoiceJournal)().FirstOrDefault()
        Catch ex As InvalidOperationException
            Return Nothing
        End Try
    End Function

    ''' <summary>Closes the window, which ends the program, and waits for its thread.</summary>
    Public Sub Quit()
        If mForm IsNot Nothing AndAlso Not mForm.IsDisposed AndAlso mThread.IsAlive Then
            Try
                mForm.BeginInvoke(New Action(AddressOf mForm.Close))
            Catch ex As InvalidOperationException
            End Try
        End If
        If mThread IsNot Nothing AndAlso Not mThread.Join(20000) Then Throw New TimeoutException("The program did not end")
        mForm = Nothing
    End Sub

    ''' <summary>Whether the program's UI thread has ended.</summary>
    Public Function Ended() As Boolean
        Return mThread Is Nothing OrElse mThread.Join(10000)
    End Function

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' A box is read once it has the focus, as a user reads it.
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible OrElse Not f.ContainsFocus Then Continue For
            Dim text As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            SyncLock Boxes
                Boxes.Add(text)
            End SyncLock
            ' The window's message boxes have only OK.
            f.Controls.OfType(Of Button)().First().PerformClick()
        Next
    End Sub

    ''' <summary>Runs the action on the UI thread and lets the window settle.</summary>
    Public Sub [Do](ByVal action As Action)
        [Get](Function()
                  action()
                  Application.DoEvents()
                  Return True
              End Function)
    End Sub

    ''' <summary>Reads a value on the UI thread, while the program runs.</summary>
    Public Function [Get](Of T)(ByVal value As Func(Of T)) As T
        If Not mThread.IsAlive Then Throw New InvalidOperationException("The program has ended")
        Dim pending As IAsyncResult = mUi.BeginInvoke(value)
        Do Until pending.AsyncWaitHandle.WaitOne(200)
            If Not mThread.IsAlive Then Throw New InvalidOperationException("The program has ended")
        Loop
        Return CType(mUi.EndInvoke(pending), T)
    End Function

    ''' <summary>Gives the control the focus and presses the keys (xdotool key names: "F4 Down Return").</summary>
    Public Sub Keys(ByVal control As Control, ByVal names As String)
        FocusOn(control)
        Keys(names)
    End Sub

    ''' <summary>Presses the keys on whatever has the focus, through the X server as a keyboard does.</summary>
    Public Sub Keys(ByVal names As String)
        Xdotool("key", "--delay", "20", names)
    End Sub

    ''' <summary>Gives the control the focus and types the text into it.</summary>
    Public Sub Type(ByVal control As Control, ByVal text As String)
        FocusOn(control)
        Xdotool("type", "--delay", "20", text)
    End Sub

    Private Sub FocusOn(ByVal control As Control)
        [Do](Sub()
                 If Not control.Focused Then control.Focus()
             End Sub)
    End Sub

    ''' <summary>Runs xdotool, then waits until the window has handled the events it made.</summary>
    Private Sub Xdotool(ByVal command As String, ByVal delayFlag As String, ByVal delay As String, ByVal input As String)
        Dim args As New List(Of String) From {command, delayFlag, delay}
        If command = "key" Then args.AddRange(input.Split(" "c)) Else args.Add(input)
        Dim start As New ProcessStartInfo("xdotool", String.Join(" ", args.Select(Function(a) """" & a.Replace("\", "\\").Replace("""", "\""") & """"))) With {.UseShellExecute = False}
        Using p As Process = Process.Start(start)
            p.WaitForExit()
        End Using
        Settle()
    End Sub

    ''' <summary>
    ''' Waits, within a time-out, until the window's thread is back in its main loop (no message
    ''' box or other modal loop open), the window holds the focus again (so the next keys reach it) and
    ''' no new message box came, three times in a row.
    ''' </summary>
    Private Sub Settle()
        Dim calm As Integer = 0
        Dim until As Date = Now.AddSeconds(30)
        Do While calm < 3 AndAlso Now < until
            Thread.Sleep(40)
            Dim seen As Integer
            SyncLock Boxes
                seen = Boxes.Count
            End SyncLock
            Dim idle As Boolean
            Try
                idle = [Get](AddressOf AtRest)
            Catch ex As InvalidOperationException
                Return
            End Try
            SyncLock Boxes
                calm = If(idle AndAlso Boxes.Count = seen, calm + 1, 0)
            End SyncLock
        Loop
    End Sub

    ''' <summary>
    ''' On the UI thread: whether it is in its main loop and the window holds the focus. Mono may
    ''' leave no control focused when a message box closes; the window's active control then gets
    ''' the focus back, as Windows gives it back.
    ''' </summary>
    Private Function AtRest() As Boolean
        If New StackTrace().GetFrames().Count(Function(frame) frame.GetMethod().Name = "RunLoop") <> 1 Then Return False
        If Form.ActiveForm Is mForm AndAlso Not mForm.ContainsFocus AndAlso mForm.ActiveControl IsNot Nothing Then mForm.ActiveControl.Focus()
        Return mForm.ContainsFocus
    End Function

    Public Sub Click(ByVal button As Button)
        Keys(button, "space")
    End Sub
    ''' <summary>The message boxes shown so far, joined by "|".</summary>
    Public Function Shown() As String
        SyncLock Boxes
            Return String.Join("|", Boxes)
        End SyncLock
    End Function

    Private Function Command(ByVal sql As String, ByVal values As Object()) As SqlCommand
        Dim con As New SqlConnection(Configuration.ConfigurationManager.ConnectionStrings("Welbedex").ConnectionString)
        con.Open()
        Dim cmd As New SqlCommand(sql, con)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>Runs a statement on the program's database; values are @p0, @p1, ...</summary>
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values As Object())
        Using cmd As SqlCommand = Command(sql, values)
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
        End Using
    End Sub

    Public Function Rows(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Using cmd As SqlCommand = Command(sql, values)
            Dim table As New DataTable
            table.Load(cmd.ExecuteReader())
            cmd.Connection.Close()
            Return table
        End Using
    End Function
End Module
