Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports BradeRo

''' <summary>
''' The jobs of Form2 and Form1, run as the program joins them, against a fresh ordering server
''' stand-in and a new ORDERS.mdb for each test, printing on the CUPS queue of stubs/printer.sh.
''' </summary>
Public Class JobTests
    Implements IDisposable

    Const Printer = "Ricevute"
    Const PrintedFile = "/tmp/ricevute.ps"
    ''' <summary>
    ''' Not ReadOnly: a test replaces the server with a new one on the same port.
    ''' </summary>
    Private server As Global.OrderServer.OrderServer
    Private ReadOnly domain As String
    ''' <summary>
    ''' Every Form1 that OpenForm1 makes, closed in Dispose.
    ''' </summary>
    Private ReadOnly opened As New List(Of Form)

    Public Sub New()
        ' The relative paths ORDERS.mdb, orders.json and notify.wav resolve in the program's
        ' folder. Deleting ORDERS.mdb makes the first connection build a new database from
        ' ORDERS.sql.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        File.Delete("ORDERS.mdb")
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        domain = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        server = New Global.OrderServer.OrderServer(New Uri(domain).Port, "orders.json")
        server.Start()
        ' Form1 and Form2 send their requests to My.Settings.Domain, so they reach this server.
        Global.BradeRo.My.MySettings.Default("Domain") = domain
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        opened.ForEach(Sub(form) form.Close())
        server.Stop()
    End Sub

    ''' <summary>
    ''' A good login gives Form1 rid 7. A wrong password and an unreachable server both end with Tag
    ''' "ERROR", the message box and Form2 disposed.
    ''' </summary>
    <Fact>
    Sub Login_OpensForm1WithTheRid_ElseSaysErroreLoginAndEnds()
        Dim forms = Global.BradeRo.My.MyProject.Forms
        forms.Form2.Show()
        forms.Form2.TextBox1.Text = "pizzeria@ordini.example"
        forms.Form2.TextBox2.Text = "margherita"
        forms.Form2.Button1.PerformClick()
        Assert.Equal("7", forms.Form1.Tag)
        Assert.True(forms.Form1.Visible)
        Assert.False(forms.Form2.Visible)
        forms.Form1.Close()

        For Each password In {"carbonara", Nothing}
            ' Nothing: the server cannot be reached.
            If password Is Nothing Then server.Stop()
            ' Read again on each pass because the previous pass disposed Form2, and My.Forms gives
            ' a new default instance in place of a disposed one.
            Dim login = forms.Form2, main = forms.Form1
            login.Show()
            login.TextBox1.Text = "pizzeria@ordini.example"
            login.TextBox2.Text = password
            Assert.Equal("Errore Login...", AnswerMessageBox(Sub() login.Button1.PerformClick()))
            Assert.Equal("ERROR", main.Tag)
            Assert.True(login.IsDisposed)
        Next
    End Sub

    <Fact>
    Sub InsertDb_StoresTheAnswersOrders_AndTheNextStartListsThem()
        Dim form = OpenForm1()
        ' Stores the answer directly: TYPE keeps the server's raw codes 1, 2 and 0. The second
        ' Form1 shows the rows read back from ORDERS.mdb.
        form.Insert_db(JObject.Parse(form.Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=7")))
        Assert.Equal({"1001 Mario Rossi 17.00 1", "1002 Festa Ufficio 114.00 1", "1003 Luca Verdi 22.50 2", "1004 Sara Neri 6.00 1", "1005 Paolo Gialli 8.00 0", "1006 Anna Bianchi 7.50 0"},
                     ListedOrders(OpenForm1()))
    End Sub

    <Fact>
    Sub ChoosingAPrinter_IsSavedAndSelectedAgainAtTheNextStart()
        ' Closing the form saves the printer chosen in it. The next form is opened without
        ' choosing one.
        OpenForm1().Close()
        Assert.Equal(Printer, OpenForm1(choosePrinter:=False).ComboBox1.Text)
    End Sub

    <Fact>
    Sub CopiesBox_TakesDigitsOnly_AndKeepsItsNumber()
        Dim form = OpenForm1()
        ' OnKeyPress raises KeyPress as a typed key would. Handled set to True means the box
        ' refused the key.
        Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim refused = Function(key As Char)
                          Dim args As New KeyPressEventArgs(key)
                          onKeyPress.Invoke(form.TextBox1, {args})
                          Return args.Handled
                      End Function
        Assert.True(refused("a"c))
        Assert.False(refused("3"c))
        Assert.False(refused(ControlChars.Back))
        form.TextBox1.Text = "3"
        form.Close()
        Assert.Equal("3", OpenForm1().TextBox1.Text)
    End Sub

    <Fact>
    Sub StampaLayout_PrintsTwoTestPagesWithThePageSize()
        Dim form = OpenForm1()
        ' Deleted first so the wait sees only this job's output. %%EOF ends a PostScript file, so
        ' the wait lasts until the whole job is written.
        File.Delete(PrintedFile)
        form.StampaLayoutToolStripMenuItem.PerformClick()
        WaitFor(Function() File.Exists(PrintedFile) AndAlso File.ReadAllText(PrintedFile).Contains("%%EOF"), 30)
        Dim convert = Process.Start(New ProcessStartInfo("sh", "-c ""ps2pdf " & PrintedFile & " - | pdftotext - -""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' pdftotext ends each page with a form feed, so the split also gives an empty piece after
        ' the last page.
        Dim pages = convert.StandardOutput.ReadToEnd().Split(ControlChars.FormFeed)
        Assert.All(pages.Take(2), Sub(page) Assert.Matches("Larghezza: \d+ - Altezza: \d+", page))
        Assert.Equal(2, pages.Count(Function(page) page.Trim() <> ""))
    End Sub

    <Fact>
    Sub RiceviOrdini_WithNoPrinterChosen_WarnsAndDoesNotPoll()
        Dim form = OpenForm1(choosePrinter:=False)
        ' With no printer chosen, polling does not start, so the button keeps its start text.
        Assert.Equal("Selezionare prima una stampante dal menù a tendina....", AnswerMessageBox(Sub() form.Button2.PerformClick()))
        Assert.Equal("RICEVI ORDINI", form.Button2.Text)
    End Sub

    <Fact>
    Sub RiceviOrdini_ListsAndPrintsEachNewOrderNTimes_ThenAcknowledgesIt()
        Dim form = OpenForm1()
        form.TextBox1.Text = ""
        Dim prints = 0, pages = 0
        Dim rowThreads As New List(Of Integer)
        AddHandler form.PrintDocument1.EndPrint, Sub() prints += 1
        AddHandler form.PrintDocument1.PrintPage, Sub() pages += 1
        ' Records the thread of each change to the grid's table.
        AddHandler form.ORDERSDataSet.ORDERS.RowChanged, Sub() rowThreads.Add(Thread.CurrentThread.ManagedThreadId)
        ' The server is stopped so that the first poll finds it unreachable.
        server.Stop()
        form.Button2.PerformClick()
        Assert.Equal("INTERROMPI STAMPA AUTOMATICA", form.Button2.Text)
        ' A poll that cannot reach the server, then one with no number of copies: nothing is printed
        ' or acknowledged, and polling goes on.
        NextPoll(form)
        ' The new server reads orders.json again with nothing marked as printed, so all six orders
        ' are unprinted.
        server = New Global.OrderServer.OrderServer(New Uri(domain).Port, "orders.json")
        server.Start()
        NextPoll(form)
        Assert.Equal(6, Unprinted(form).Count)
        Assert.Equal(0, prints)
        form.TextBox1.Text = "2"
        ' Four orders printed and acknowledged, so two are left unprinted and four are listed.
        WaitFor(Function() Unprinted(form).Count = 2 AndAlso form.ORDERSDataSet.ORDERS.Count = 4, 40)
        form.Button2.PerformClick()
        Assert.Equal("AVVIA STAMPA AUTOMATICA", form.Button2.Text)
        Assert.Equal({"A1004", "A1005"}, Unprinted(form).Select(Function(o) o("order_id").ToString()))
        ' Unlike a direct Insert_db, the polling path stores TYPE 1 as CONSEGNA, 2 as TAVOLO and 0
        ' as RITIRO.
        Assert.Equal({"1001 Mario Rossi 17.00 CONSEGNA", "1002 Festa Ufficio 114.00 CONSEGNA", "1003 Luca Verdi 22.50 TAVOLO", "1006 Anna Bianchi 7.50 RITIRO"}, ListedOrders(form))
        ' 4 orders times 2 copies, one Print each.
        Assert.Equal(8, prints)
        ' Order 1002 has more dishes than one page holds: two pages for each copy. Its last dish
        ' ends past the bottom margin, so its second page holds only the TOTALE.
        Assert.Equal(10, pages)
        ' The grid's rows are added on the form's thread.
        Assert.All(rowThreads, Sub(id) Assert.Equal(Thread.CurrentThread.ManagedThreadId, id))
    End Sub

    <Fact>
    Sub StatusZeroOrders_RingUnlessInAttesa_AndAreConfirmedAutomatically()
        Dim form = OpenForm1()
        form.ConfermaAutomaticaToolStripMenuItem.Checked = True
        ' An old access time shows whether the sound file is read during the poll. A year after
        ' 2000 means it was read.
        File.SetLastAccessTimeUtc("notify.wav", New Date(2000, 1, 1))
        Dim status = Function(id As String) Unprinted(form).Single(Function(o) o("order_id").ToString() = id)("order_status").ToString()
        form.Button2.PerformClick()
        WaitFor(Function() status("A1004") = "1" AndAlso File.GetLastAccessTimeUtc("notify.wav").Year > 2000, 40)
        form.Button2.PerformClick()
        ' A1005 is expected to stay unconfirmed.
        Assert.Equal("0", status("A1005"))
    End Sub

    <Fact>
    Sub DoubleClickingAnOrder_AsksThenReprintsItOnceWithTheCopies()
        Dim form = OpenForm1()
        form.Insert_db(JObject.Parse(form.Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=7")))
        ' A new form loads the grid from ORDERS.mdb, which now holds the orders stored just
        ' before.
        form = OpenForm1()
        form.TextBox1.Text = "2"
        Dim prints = 0, pages = 0, copies = 0
        AddHandler form.PrintDocument1.EndPrint, Sub() prints += 1
        AddHandler form.PrintDocument1.PrintPage, Sub()
                                                    pages += 1
                                                    copies = form.PrintDocument1.PrinterSettings.Copies
                                                End Sub
        ' Invoking it raises CellContentDoubleClick for column 0 of the given row.
        Dim onDoubleClick = GetType(DataGridView).GetMethod("OnCellContentDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Row 1 is order 1002, the one with two pages.
        Dim doubleClick = Function(answer As DialogResult) AnswerMessageBox(Sub() onDoubleClick.Invoke(form.DataGridView3, {New DataGridViewCellEventArgs(0, 1)}), answer)
        Assert.Equal("Stampare l'ordine?", doubleClick(DialogResult.No))
        Assert.Equal(0, prints)
        doubleClick(DialogResult.Yes)
        Assert.Equal(1, prints)
        ' The printer makes the copies here, so PrintPage runs once for each page: 2 pages, not 4.
        Assert.Equal(2, pages)
        Assert.Equal(2, copies)
        ' The polling loop prints each copy with its own Print(): one copy each.
        Assert.Equal(1, CInt(form.PrintDocument1.PrinterSettings.Copies))

        ' With no number of copies, or with the server out of reach, nothing is printed.
        form.TextBox1.Text = ""
        doubleClick(DialogResult.Yes)
        form.TextBox1.Text = "2"
        server.Stop()
        doubleClick(DialogResult.Yes)
        ' Only the first Yes printed.
        Assert.Equal(1, prints)
    End Sub

    ''' <summary>
    ''' Form1 as Form2 opens it for restaurant 7, with the receipt printer chosen in its list.
    ''' </summary>
    Private Function OpenForm1(Optional choosePrinter As Boolean = True) As Form1
        ' Tag "7" is what Form2 sets after logging in as restaurant 7.
        Dim form As New Form1 With {.Tag = "7"}
        opened.Add(form)
        form.Show()
        ' FindStringExact gives -1 when the queue is not listed, which leaves nothing selected.
        If choosePrinter Then form.ComboBox1.SelectedIndex = form.ComboBox1.FindStringExact(Printer)
        Return form
    End Function

    ''' <summary>
    ''' The grid's orders (ORDERS as bound to it): N. ORDINE, CLIENTE, TOTALE and TIPO.
    ''' </summary>
    Private Function ListedOrders(form As Form1) As String()
        Return form.ORDERSDataSet.ORDERS.Rows.Cast(Of Data.DataRow)().Select(Function(row) String.Join(" ", row("ORDER_ID"), row("CLIENT"), row("TOTAL"), row("TYPE"))).ToArray()
    End Function

    Private Function Unprinted(form As Form1) As JArray
        ' Sends no order_id or id, so the server marks nothing as printed and returns the orders
        ' of rid 7 not yet acknowledged.
        Return JObject.Parse(form.Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=7"))("orders")
    End Function

    ''' <summary>
    ''' Runs action, answers the message box it shows and returns the box's text.
    ''' </summary>
    Private Function AnswerMessageBox(action As Action, Optional answer As DialogResult = DialogResult.OK) As String
        Dim text = ""
        ' A Windows Forms timer ticks on this thread. The modal box runs its own message loop, so
        ' Tick fires while action is blocked in it.
        Using timer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' Finds Mono's message box form by its type name and reads
                                       ' its private text field. Setting DialogResult closes the
                                       ' modal box, and action returns.
                                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                           box.DialogResult = answer
                                       Next
                                   End Sub
            ' The timer keeps ticking until disposed, so a second box is answered too, and text
            ' holds the last one's message. If no box appears, the result is "".
            timer.Start()
            action()
        End Using
        Return text
    End Function

    ''' <summary>
    ''' Waits for the end of the polling cycle under way: the bar fills to 100, then starts again at 10.
    ''' </summary>
    Private Sub NextPoll(form As Form1)
        ' Waiting for 100 and then 10 returns only after the current cycle has ended and the next
        ' has begun. Each step may take up to 15 seconds.
        WaitFor(Function() form.ProgressBar1.Value = 100, 15)
        WaitFor(Function() form.ProgressBar1.Value = 10, 15)
    End Sub

    Private Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Not condition() AndAlso Date.Now < deadline
            ' DoEvents lets timers and calls queued to the form's thread run while the test waits.
            Application.DoEvents()
            Thread.Sleep(100)
        End While
        ' Checked once more, so a wait that times out fails here.
        Assert.True(condition())
    End Sub
End Class
