' Polls a restaurant order server on a background thread, prints each new order on the printer
' chosen in ComboBox1 and lists it in a data-bound grid. getorders waits about ten seconds and
' posts rid to the API through Send_to_Server. For each order it prints, it sets the shared fields
' order and t and then calls PrintDocument1.Print. The PrintPage handler reads the order back from
' those two fields and lays it out with Print_Line. A double-click on DataGridView3 reprints one
' order by id through the same path, and order_lock keeps the two paths from overwriting order and
' t while the other prints. The chosen printer name is kept in a Jet .mdb table and restored at
' load.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Public Class Form1
    ''' <summary>
    ''' True while the polling thread runs; Button2_Click and form1_FormClosing read it to decide
    ''' whether to abort the thread.
    ''' </summary>
    Dim polling = False
    Dim msg As String = ""
    ''' <summary>
    ''' Last parsed server reply. PrintDocument1_PrintPage reads order("orders")(t), so order and t
    ''' must both be set before each Print call.
    ''' </summary>
    Dim order
    Dim thread As Thread
    Dim t As Integer
    ' Held by the polling thread and a double-click reprint while they use order, t and PrintDocument1.
    Dim order_lock As New Object
    Dim rid As String
    Dim domain As String = My.Settings.Domain
    ''' <summary>
    ''' Indexed by the numeric order_type from the server, so 0, 1 and 2 map to these labels; type 2
    ''' also gets the table number on the ticket.
    ''' </summary>
    Dim o_type = {"RITIRO", "CONSEGNA", "TAVOLO"}
    Dim mRow As Integer = 0
    Dim newpage As Boolean = False
    Dim newpage2 As Boolean = False
    ''' <summary>
    ''' Index of the first dish to print on the next page. 0 means a fresh ticket, so the header is
    ''' printed and the dish list starts at the first dish.
    ''' </summary>
    Dim skip As Integer = 0
    Dim skip2 As Integer = 0
    Dim skip3 As Integer = 0
    ''' <summary>
    ''' Set after the first layout test page asks for a second page and never cleared, so later
    ''' layout jobs in the same session print one page.
    ''' </summary>
    Dim np = False


    ''' <summary>
    ''' Stores the chosen printer name in the PRINTERS row with ID 1, which Form1_Load reads back to
    ''' preselect the printer; the name goes in as a parameter rather than into the SQL text.
    ''' </summary>
    Sub Update_db(printer_name As String)
        Dim sql As String = "UPDATE PRINTERS SET PRINTER = @a WHERE ID = 1"
        Using conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\ORDERS.mdb;Persist Security Info=True")

            conn.Open()
            Using cmd As New OleDbCommand(sql, conn)
                cmd.Parameters.Add("@a", OleDbType.VarWChar).Value = printer_name
                cmd.ExecuteNonQuery()
            End Using
            conn.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts one ORDERS record per element of ord("orders") over a single open connection.
    ''' order_count is truncated by Int, and the other fields are stored as their JSON text.
    ''' </summary>
    Sub Insert_db(ord)
        Dim orders = ord("orders")
        Dim data_count As Integer = orders.Count()
        Dim sql As String = "INSERT INTO ORDERS ( [ORDER_ID],[CLIENT],[TOTAL],[DATE_TIME], [TYPE]) VALUES (@a,@b,@c,@d,@e)"

        Using conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\ORDERS.mdb;Persist Security Info=True")

            conn.Open()
            For i As Integer = 0 To data_count - 1
                Using cmd As New OleDbCommand(sql, conn)
                    cmd.Parameters.Add("@a", OleDbType.VarWChar).Value = Int(orders(i)("order_count"))
                    cmd.Parameters.Add("@b", OleDbType.VarWChar).Value = orders(i)("client_name").ToString()
                    cmd.Parameters.Add("@c", OleDbType.VarWChar).Value = orders(i)("total").ToString()
                    cmd.Parameters.Add("@d", OleDbType.VarWChar).Value = orders(i)("order_date").ToString()
                    cmd.Parameters.Add("@e", OleDbType.VarWChar).Value = orders(i)("order_type").ToString()
                    cmd.ExecuteNonQuery()
                End Using
            Next


            conn.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Runs in a loop on the thread started by Button2_Click and ends only when that thread is
    ''' aborted. Each cycle fills the progress bar in ten one-second steps, which gives a poll about
    ''' every ten seconds.
    ''' </summary>
    Sub getorders()
        While (1)
            For i As Integer = 1 To 10
                ProgressBar1.Value = 10 * i
                threading.Thread.Sleep(1000)

            Next
            Dim copies As Integer
            SyncLock order_lock
                Try
                    order = JObject.Parse(Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=" & rid))
                Catch e As Exception
                    ' A network or parse failure skips this cycle; leaving the SyncLock block
                    ' releases the lock before the wait starts again.
                    Continue While
                End Try


                If order("response") = "OK" Then
                    ' t is the form field, not a local, so PrintPage can see which order is being
                    ' printed.
                    For t = 0 To order("orders").count - 1
                        ' Orders with status 1, 8 or 2 are recorded, printed and acknowledged.
                        ' Other statuses fall through, and only status 0 can raise a sound or be
                        ' auto-confirmed.
                        If order("orders")(t)("order_status") = 1 Or order("orders")(t)("order_status") = 8 Or order("orders")(t)("order_status") = 2 Then
                            ' With no number in the copies box the order waits for a later poll.
                            If Not Integer.TryParse(TextBox1.Text, copies) Then Continue For
                            Dim row As DataRow = Me.ORDERSDataSet.ORDERS.NewRow()
                            ' ID is the current row count plus one, so with 5 rows loaded the new
                            ' row gets 6.
                            row("ID") = Me.ORDERSDataSet.ORDERS.Count + 1
                            row("ORDER_ID") = order("orders")(t)("order_count")
                            row("CLIENT") = order("orders")(t)("client_name").ToString
                            row("TOTAL") = order("orders")(t)("total")
                            row("DATE_TIME") = order("orders")(t)("order_date").ToString
                            row("TYPE") = o_type(order("orders")(t)("order_type"))
                            ' The grid is bound to ORDERS: the row is added on the form's thread.
                            Me.BeginInvoke(Sub() Me.ORDERSDataSet.ORDERS.Rows.Add(row))

                            ' Print is called once per copy. For example, 3 in TextBox1 gives
                            ' three separate jobs, and each one runs PrintDocument1_PrintPage from
                            ' its first page.
                            For i As Integer = 1 To copies
                                PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Items(ComboBox1.SelectedIndex).ToString
                                PrintDocument1.Print()
                            Next
                            ' After printing, the order's order_id is posted back to the polling
                            ' endpoint, and the reply has to be JSON for JObject.Parse to succeed.
                            Dim order_conf As JObject = JObject.Parse(Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=" + rid + "&order_id=" & order("orders")(t)("order_id")))

                        Else
                            ' Status 0 orders whose payment_type is still "In attesa" do not
                            ' trigger the sound.
                            If order("orders")(t)("order_status") = 0 And order("orders")(t)("payment_type") <> "In attesa" Then
                                My.Computer.Audio.Play("notify.wav", AudioPlayMode.Background)
                            End If

                            ' Auto-confirmation needs the menu item checked and one of these four
                            ' payment_type values; it posts to /confirm_api, not the polling
                            ' endpoint.
                            If order("orders")(t)("order_status") = 0 And ConfermaAutomaticaToolStripMenuItem.Checked = True And (order("orders")(t)("payment_type") = "Alla consegna" Or order("orders")(t)("payment_type") = "Pagato" Or order("orders")(t)("payment_type") = "Importo errato" Or order("orders")(t)("payment_type") = "POS Mobile") Then

                                Dim order_conf As JObject = JObject.Parse(Send_to_Server(domain & "/confirm_api", "&rid=" + rid + "&order_id=" & order("orders")(t)("order_id")))
                            End If

                        End If

                    Next

                End If
            End SyncLock

            ProgressBar1.Value = 0

        End While

    End Sub
    ''' <summary>
    ''' Fetches one order by id and prints it. It runs on the UI thread from the grid double-click,
    ''' so it waits at the lock while a poll holds order_lock.
    ''' </summary>
    Sub get_single_order(id As Integer)

        Dim copies As Integer
        SyncLock order_lock
            Try
                order = JObject.Parse(Send_to_Server(domain & "/api/restaurant_api_v2", "&rid=" & rid & "&id=" & id))
            Catch e As Exception
                Exit Sub
            End Try

            ' Nothing prints when the reply is not OK or the copies box holds no number.
            If order("response") = "OK" AndAlso Integer.TryParse(TextBox1.Text, copies) Then
                For t = 0 To order("orders").count - 1

                    PrintDocument1.PrinterSettings.PrinterName = ComboBox1.Items(ComboBox1.SelectedIndex).ToString
                    ' Copies are set on the printer settings and Print() is called once, unlike the
                    ' polling loop, which prints each copy itself: they go back to 1 after.
                    PrintDocument1.PrinterSettings.Copies = copies
                    PrintDocument1.Print()
                    PrintDocument1.PrinterSettings.Copies = 1
                    ' This acknowledgement goes to /restaurant_api, unlike the
                    ' /api/restaurant_api_v2 endpoint the poll uses.
                    Dim order_conf As JObject = JObject.Parse(Send_to_Server(domain & "/restaurant_api", "&rid=" + rid + "&order_id=" & order("orders")(t)("order_id")))
                Next

            End If
        End SyncLock


    End Sub
    ''' <summary>
    ''' Posts param as the raw form body in UTF-8 and returns the whole response body as text.
    ''' Callers build param starting with "&amp;", such as "&amp;rid=7", and it is sent unchanged.
    ''' Connection failures and error statuses surface from GetResponse as exceptions to the caller.
    ''' </summary>
    Function Send_to_Server(page As String, param As String)

        Dim o_request As HttpWebRequest = WebRequest.Create(page)

        Dim encoding = New UTF8Encoding()
        Dim data As Byte() = encoding.GetBytes(param)
        o_request.Method = "POST"
        o_request.ContentType = "application/x-www-form-urlencoded"
        o_request.ContentLength = data.Length

        Using stream = o_request.GetRequestStream()

            stream.Write(data, 0, data.Length)
        End Using
        Using o_resp As WebResponse = o_request.GetResponse(), o_read As New StreamReader(o_resp.GetResponseStream())
            Return o_read.ReadToEnd()
        End Using

    End Function

    ''' <summary>
    ''' Draws text in a box at (x, y) of the given width and returns the height used plus Margin, so
    ''' callers add the result to their y position. With mline the line count is the measured width
    ''' over the box width, rounded up when above 1. For example, text 250 wide in a 100-wide box
    ''' gives 2.5, then 3 lines, so the box is three text heights tall.
    ''' </summary>
    Function Print_Line(text As String, x As Integer, y As Integer, width As Integer, Margin As Integer, size As Integer, align As String, box As Boolean, mline As Boolean, e As PrintPageEventArgs)
        Dim string_format As StringFormat
        ' Right alignment draws right-to-left with Near alignment, which puts the text at the
        ' right edge; "Center" and any other value draw left-to-right.
        If align = "Right" Then
            string_format = New StringFormat(StringFormatFlags.DirectionRightToLeft)
        Else
            string_format = New StringFormat(StringFormatFlags.LineLimit)
        End If

        If align = "Center" Then
            string_format.Alignment = StringAlignment.Center
        Else
            string_format.Alignment = StringAlignment.Near
        End If
        string_format.Trimming = StringTrimming.EllipsisCharacter

        Dim font As Font = New Drawing.Font(FontFamily.GenericSansSerif, size, FontStyle.Bold)
        Dim text_size As SizeF = e.Graphics.MeasureString(text, font)
        Dim lines As Double = 1
        If mline = True Then
            lines = text_size.Width / width

            If lines > 1 Then
                lines = Int(lines) + 1
            End If

        End If
        ' Raises short mline text to one line; for example, 40 wide in a 100-wide box gives 0.4,
        ' which becomes 1.
        lines = Math.Max(lines, 1)

        Dim rectWork As New RectangleF(x, y, width, text_size.Height * lines)

        If box = True Then
            e.Graphics.DrawRectangle(Pens.Black, rectWork.Left, rectWork.Top, rectWork.Width, rectWork.Height)
        End If

        e.Graphics.DrawString(text, font, Brushes.Black, rectWork, string_format)
        font.Dispose()

        Return (text_size.Height * lines) + Margin
    End Function

    ''' <summary>
    ''' Lays out the ticket for order("orders")(t) and is called once per page. skip carries the
    ''' resume point between pages. The header is drawn only when skip is 0, and on overflow skip is
    ''' set past the dish that crossed the bottom margin, so the next page continues from the
    ''' following dish.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim yPos As Single = 100
        Dim leftMargin As Single = 0.0F
        Dim xPos As Single = 0.0F

        Dim Width As Single = e.PageBounds.Width

        ' With leftMargin 0, a page 280 wide gives lenght 250, which is split into a 170-wide dish
        ' column and an 80-wide price column.
        Dim lenght As Single = Width - leftMargin - leftMargin - 30

        Dim column_width() As Single = {lenght - 80, 80}

        Dim first As Boolean = True
        xPos = leftMargin


        If skip = 0 Then
            yPos += Print_Line("ORDINE " & order("orders")(t)("order_count"), xPos, yPos, lenght, 30, 22, "Center", True, False, e)
            yPos += Print_Line(order("orders")(t)("order_date"), xPos, yPos, lenght, 10, 16, "Center", False, False, e)

            If order("orders")(t)("order_type") = 2 Then
                yPos += Print_Line(o_type(order("orders")(t)("order_type")) + " " + order("orders")(t)("table_number").ToString, xPos, yPos, lenght, 15, 16, "Center", False, False, e)

            Else
                yPos += Print_Line(o_type(order("orders")(t)("order_type")), xPos, yPos, lenght, 15, 16, "Center", False, False, e)
            End If

            yPos += Print_Line("Consegna: " & order("orders")(t)("delivery_time").ToString, xPos, yPos, lenght, 15, 16, "Center", False, True, e)
            yPos += Print_Line("Pagamento: " & order("orders")(t)("payment_type").ToString, xPos, yPos, lenght, 15, 16, "Center", False, True, e)

            yPos += Print_Line(order("orders")(t)("client_name"), xPos, yPos, lenght, 8, 12, "Left", False, False, e)
            yPos += Print_Line(order("orders")(t)("client_address"), xPos, yPos, lenght, 8, 12, "Left", False, True, e)

            yPos += Print_Line("Tel.: " & order("orders")(t)("client_phone"), xPos, yPos, lenght, 15, 12, "Left", False, False, e)

            If order("orders")(t)("message") <> "" Then
                yPos += Print_Line(order("orders")(t)("message"), xPos, yPos, lenght, 0, 14, "Left", True, True, e)

            Else
                e.Graphics.DrawLine(Pens.Black, xPos, yPos, xPos + lenght, yPos)
            End If


        End If

        If skip = 0 Then
            yPos += 30
        End If
        Dim first_dish = Math.Max(0, skip)

        For d = first_dish To order("orders")(t)("dishes").count - 1
            xPos = leftMargin
            Dim rowHeight As Single = 0.0F

            ' Dishes with id "000" print only their indented name, without a quantity.
            If order("orders")(t)("dishes")(d)("id").ToString = "000" Then
                rowHeight = Print_Line("  " & order("orders")(t)("dishes")(d)("name"), xPos, yPos, column_width(0), 15, 10, "Left", False, True, e)

            Else
                rowHeight = Print_Line(order("orders")(t)("dishes")(d)("quantity").ToString & "  " & order("orders")(t)("dishes")(d)("name"), xPos, yPos, column_width(0), 15, 10, "Left", False, True, e)

            End If


            If first Then
                xPos += column_width(0)
                ' The price line's height is discarded, so only the dish text height advances
                ' yPos.
                Print_Line(order("orders")(t)("dishes")(d)("total"), xPos, yPos, column_width(1), 20, 10, "Right", False, False, e)
            End If

            ' The check comes after the row is drawn, so that dish appears on this page and the
            ' next page starts at d + 1.
            If yPos + rowHeight > e.MarginBounds.Bottom Then
                e.HasMorePages = True
                mRow -= 1
                skip = d + 1

                newpage = True


                Exit Sub
            Else
                skip = 0
                newpage = False
            End If

            yPos += rowHeight
        Next
        xPos = leftMargin

        e.Graphics.DrawLine(Pens.Black, xPos, yPos, xPos + lenght, yPos)
        yPos += 30

        yPos += Print_Line("TOTALE: " & order("orders")(t)("total") + "€", xPos, yPos, lenght, 15, 16, "Center", True, False, e)

        ' With empty text the mline count is 0, which is raised to 1, so this draws one empty box
        ' and adds 60 of trailing space.
        yPos += Print_Line("", xPos, yPos, lenght, 60, 14, "Left", True, True, e)

        mRow = 0
        ' Resetting skip makes the next Print start with the header again.
        skip = 0







    End Sub
    ''' <summary>
    ''' The form's Tag holds either "ERROR", which closes the form, or the rid sent with every
    ''' request.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.Tag.ToString = "ERROR" Then
            MessageBox.Show("Errore Login...")
            Me.Close()
        Else

            rid = Me.Tag.ToString
            Form2.Hide()
        End If

        Me.PRINTERSTableAdapter.Fill(Me.ORDERSDataSet1.PRINTERS)
        Me.ORDERSTableAdapter.Fill(Me.ORDERSDataSet.ORDERS)

        Me.ORDERSDataSet.ORDERS.Columns(0).AutoIncrement = True
        ' Lets the polling thread update ProgressBar1 and read TextBox1 and ComboBox1 directly.
        CheckForIllegalCrossThreadCalls = False
        For Each printer As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            ComboBox1.Items.Add(printer)
        Next
        ' Selecting the saved printer raises ComboBox1_SelectedIndexChanged, which writes the same
        ' name back through Update_db.
        ComboBox1.SelectedIndex = ComboBox1.FindStringExact(Me.ORDERSDataSet1.PRINTERS.Rows(0).Item(1).ToString)
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If polling = True Then
            Button2.Text = "AVVIA STAMPA AUTOMATICA"
            Button2.BackColor = Color.LightGreen
            polling = False
            thread.Abort()

        Else
            ' A printer must be chosen first because getorders reads ComboBox1's selected item for
            ' every print.
            If ComboBox1.Text = "" Then
                MsgBox("Selezionare prima una stampante dal menù a tendina....")
            Else
                Button2.Text = "INTERROMPI STAMPA AUTOMATICA"
                Button2.BackColor = Color.OrangeRed
                thread = New Thread(Sub() getorders())
                thread.Start()
                polling = True
            End If

        End If


    End Sub

    Private Sub DataGridView2_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Update_db(ComboBox1.Items(ComboBox1.SelectedIndex).ToString)
    End Sub

    Private Sub form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If polling = True Then
            thread.Abort()
        End If
        Form2.Close()
    End Sub

    Private Sub ProgressBar1_Click(sender As Object, e As EventArgs) Handles ProgressBar1.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only digits and control keys such as Backspace get through, so Integer.TryParse on
        ' TextBox1 fails mainly when the box is empty.
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Prints a layout test page showing the page width, page bottom and right margin. The large
    ''' Margin argument pushes the following line down toward the bottom margin, and the first job
    ''' asks for a second page through np.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim yPos As Single = e.MarginBounds.Top
        Dim xPos As Single = e.MarginBounds.Left
        Dim xPos2 As Single = 0.0F

        Dim Width As Single = e.PageBounds.Width
        Dim lenght As Single = Width - xPos

        yPos += Print_Line("Larghezza: " + e.PageBounds.Width.ToString + " - " + "Altezza: " + e.PageBounds.Bottom.ToString + " - " + "Margine dx: " + e.MarginBounds.Right.ToString, xPos2, yPos, lenght, e.MarginBounds.Bottom - yPos - e.MarginBounds.Top, 22, "Center", True, True, e)

        yPos += Print_Line("___________", xPos2, yPos, lenght, 30, 22, "Center", True, True, e)

        If np = False Then
            e.HasMorePages = True
            np = True
        Else
            yPos += Print_Line("Larghezza: " + e.PageBounds.Width.ToString + " - " + "Altezza: " + e.PageBounds.Bottom.ToString + " - " + "Margine dx: " + e.MarginBounds.Right.ToString, xPos2, yPos, lenght, e.MarginBounds.Bottom - yPos - e.MarginBounds.Top, 22, "Center", True, True, e)

            yPos += Print_Line("___________", xPos2, yPos, lenght, 30, 22, "Center", True, True, e)
        End If

    End Sub

    Private Sub StampaLayoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StampaLayoutToolStripMenuItem.Click
        PrintDocument2.PrinterSettings.PrinterName = ComboBox1.Items(ComboBox1.SelectedIndex).ToString
        PrintDocument2.Print()
    End Sub


    ''' <summary>
    ''' Asks for confirmation, then reprints the order whose id is in the first cell of the
    ''' double-clicked row.
    ''' </summary>
    Private Sub DataGridView3_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellContentDoubleClick
        Dim message As String = "Stampare l'ordine?"
        Dim style As Integer = vbYesNo

        Dim Response As Object

        Response = MsgBox(message, style)
        Dim id As Integer
        id = CInt(DataGridView3.Rows(e.RowIndex).Cells(0).Value.ToString)

        If Response = vbYes Then get_single_order(id)
    End Sub

    ''' <summary>
    ''' getorders reads the Checked state on each poll; this handler does nothing with it.
    ''' </summary>
    Private Sub ConfermaAutomaticaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfermaAutomaticaToolStripMenuItem.Click
        If ConfermaAutomaticaToolStripMenuItem.Checked = True Then

        Else

        End If
    End Sub
End Class
