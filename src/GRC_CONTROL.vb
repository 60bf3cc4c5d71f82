' Drives a GSM module over a serial port with AT commands from one form. The form reads and writes
' the module's 200-entry phone book through a grid, loads and saves that grid as a tab-separated
' text file, reads and writes four SMS slots, and uploads an audio file in 1000-byte blocks. A
' background thread turns incoming bytes into lines and hands each finished line over through the
' shared field Received_line. Each UI-thread exchange sends a command, then spins until that field
' is non-empty and clears it to accept the next line. A single one-shot timer sets RX_timeout to 1
' to mark a timeout, and GSM_OP_STAT carries success or failure from the helper methods back to
' the button handlers, which call them in sequence after Button1 has opened the port.
Imports System.IO.Ports
Imports System.Reflection
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Threading
Imports System.Drawing.Font
Imports System.Windows.Forms.Form
Imports System.Windows.Forms


Public Class GRC_CONTROL
    ''' <summary>
    ''' Reader thread that runs ThreadTask for the life of the process; it is started once in
    ''' GRC_CONTROL_Load.
    ''' </summary>
    Dim trd As Thread
    Dim Received_bytes(20) As Byte
    ''' <summary>
    ''' One-line mailbox between the reader thread and the UI thread. The reader stores a new line
    ''' only while this is "", and consumers set it back to "" once they have handled the line, so
    ''' at most one complete line is pending at a time.
    ''' </summary>
    Dim Received_line As String
    Dim received_byte As Byte
    ''' <summary>
    ''' Line being assembled by the reader. Every byte except LF is appended, so CR stays at the
    ''' end: "OK" CR LF arrives here as "OK" CR. This is why responses are matched by prefix with
    ''' Mid rather than by equality. The "&gt;" prompt has no line ending, so waiters look for it
    ''' here instead of in Received_line.
    ''' </summary>
    Dim received_bytetoline As String
    Dim serial_data As Integer
    Dim okunan(10) As Char
    ''' <summary>
    ''' Set to 0 before a wait and to 1 by callbk on the timer thread; a value of 1 is treated as
    ''' "module not responding".
    ''' </summary>
    Dim RX_timeout As Integer
    ''' <summary>
    ''' Each helper sets this True on entry and False on a timeout; the button handlers test it
    ''' after every helper call to stop the sequence early.
    ''' </summary>
    Dim GSM_OP_STAT As Boolean
    ''' <summary>
    ''' Path of the file last opened or saved. Button3 offers it as the default save name, so a load
    ''' followed by a save writes back to the same file.
    ''' </summary>
    Dim My_file As String
    Dim tcb As TimerCallback = New TimerCallback(AddressOf callbk)
    ''' <summary>
    ''' One-shot timer: the period is Infinite, so it fires once per Change call and then sets
    ''' RX_timeout to 1. Every wait re-arms it with t.Change, and the first Change call overrides
    ''' the initial 5000 ms due time.
    ''' </summary>
    Dim t As System.Threading.Timer = New System.Threading.Timer(tcb, Nothing, 5000, Timeout.Infinite)


    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click



    End Sub
    ''' <summary>
    ''' Handles digit keys only. Any digit shows a box; 1, 4 and 7 then show a second box and set
    ''' Handled so the key goes no further.
    ''' </summary>
    Public Sub GRC_CONTROL_KeyPress( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress

        ' Determine whether the keystroke is a number key.
        If e.KeyChar >= ChrW(48) And _
           e.KeyChar <= ChrW(57) Then

            'Display a message box.
            MessageBox.Show("Form.KeyPress: '" & _
                e.KeyChar.ToString() & "' pressed.")

            Select Case e.KeyChar
                Case "1"c, "4"c, "7"c
                    ' Display a message box.
                    MessageBox.Show("Form.KeyPress: '" & _
                        e.KeyChar.ToString() & "' consumed.")

                    ' Indicate that the keystroke is consumed.
                    e.Handled = True

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sets up the UI, builds the 200-row phone-book grid, configures the port as 38400 baud 8N1
    ''' with no handshake, lists the available ports and starts the reader thread.
    ''' </summary>
    Private Sub GRC_CONTROL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' The 41-slot array is replaced by the array GetPortNames returns, which is sized to the
        ' ports found.
        Dim port_array(40) As String
        Dim myException As Exception
        Button6.Enabled = False
        Button1.Enabled = True
        ProgressBar1.Visible = False
        Label10.Visible = False
        Label11.Visible = False


        OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        OpenFileDialog1.FileName = "Phone_book.txt"

        TabControl1.TabPages(0).Text = "Phone BOOK"
        TabControl1.TabPages(1).Text = "SMS Messages"
        TabControl1.TabPages(2).Text = "Debug"
        TabControl1.TabPages(3).Text = "Audio File Download"



        ' The columns are index, PhoneNumber and Username. The grid code uses column 1 for the
        ' number and column 2 for the name throughout.
        DataGridView1.Columns.Add("index", "index")
        DataGridView1.Columns.Add("PhoneNumber", "PhoneNumber")
        DataGridView1.Columns.Add("Username", "Username")

        DataGridView1.Columns(0).Width = 40
        DataGridView1.Columns(1).Width = 160
        DataGridView1.Columns(2).Width = 160

        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGridView1.Columns(0).ReadOnly = True



        ' The 200 rows match the 0..199 loops in Button2 to Button5. Str adds a leading space for
        ' positive numbers, so row 0 shows " 1".
        For i = 0 To 199
            DataGridView1.Rows.Add()
            DataGridView1.Rows.Item(i).Cells(0).Value = Str(i + 1)
        Next


        SerialPort1.BaudRate = 38400
        SerialPort1.DataBits = 8
        SerialPort1.Parity = Parity.None
        SerialPort1.StopBits = StopBits.One
        SerialPort1.Handshake = Handshake.None

        port_array = System.IO.Ports.SerialPort.GetPortNames

        i = 0
        ' Items are added until the index runs past the end of the array. The resulting
        ' IndexOutOfRangeException is the only exit, so with no ports the first access throws and
        ' the list stays empty.
        Do While (True)
            Try
                ComboBox1.Items.Add(port_array(i))
            Catch myException
                Exit Do
            End Try
            i = i + 1
        Loop


        Timer1.Enabled = True
        Timer1.Interval = 1

        'SerialPort read thread call

        trd = New Thread(AddressOf ThreadTask)
        ' A background thread does not keep the process alive after the form closes, even though
        ' ThreadTask never returns.
        trd.IsBackground = True
        trd.Start()


    End Sub

    ''' <summary>
    ''' Opens the port named in ComboBox1, then swaps the buttons so that only Disconnect is
    ''' available while the port is open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Portname As String
        Dim myException As Exception

        If ComboBox1.Text = "" Then
            Exit Sub
        End If

        Portname = ComboBox1.Text

        ' SerialPort refuses a PortName change while open, so any open port is closed before the
        ' name is set.
        SerialPort1.Close()
        SerialPort1.PortName = Portname

        If SerialPort1.IsOpen = True Then
            MsgBox("port is used by other programs")
            Exit Sub
        End If

        Try
            ' Open throws if the port is missing or held by another program. The message is shown
            ' and the buttons stay unchanged.
            SerialPort1.Open()
        Catch myException
            MsgBox(myException.Message.ToString)
            Exit Sub
        Finally
        End Try

        MsgBox("port is openned")
        Label1.Text = Portname & " is connected"

        Button1.Enabled = False
        Button6.Enabled = True

    End Sub

    Private Sub ComboBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseDoubleClick

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub


    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub BindingNavigatorMoveFirstItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Loads a phone book file whose lines have the form number TAB name CR LF. Positions startline
    ''' and stopline are 1-based for Mid. A TAB stores the number in Cells(1) and a CR or LF stores
    ''' the name in the next cell. Example "123" TAB "Ali" CR LF: the TAB at 4 stores
    ''' Mid(1,3)="123", and startline becomes 5. The CR at 8 stores Mid(5,3)="Ali", and startline
    ''' becomes 10, past the LF at 9.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim num_of_line As Integer = 0
        Dim column As Integer = 0
        Dim my_str As String
        Dim startline As Integer = 1
        Dim stopline As Integer = 1
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return
        End If
        My_file = OpenFileDialog1.FileName
        Dim file_text As String
        Dim my_regex As Regex

        If System.IO.File.Exists(My_file) = False Then
            Return
        End If
        file_text = System.IO.File.ReadAllText(My_file)

        If Len(file_text) = 0 Then
            Return
        End If

        Do While (True)
            If (Mid(file_text, stopline, 1) = Chr(13) Or Mid(file_text, stopline, 1) = Chr(10)) Then
                my_str = Mid(file_text, startline, stopline - startline)


                ' A field longer than 20 characters stops the load; rows already filled keep their
                ' values.
                If my_str.Length > 20 Then
                    MsgBox("Incorrect file format")
                    Exit Do
                End If

                DataGridView1.Rows.Item(num_of_line).Cells(column + 1).Value = my_str
                ' The +2 skips the CR and LF pair. The extra stopline step here, together with the
                ' one at the end of the loop, moves the scan past the LF.
                startline = stopline + 2
                stopline = stopline + 1
                num_of_line = num_of_line + 1
                column = 0
            End If
            If (Mid(file_text, stopline, 1) = Chr(9)) Then

                my_str = Mid(file_text, startline, stopline - startline)

                If my_str.Length > 20 Then
                    MsgBox("Incorrect file format")
                    Exit Do
                End If

                ' Only the number field is checked. "*" also accepts an empty field, so "" TAB
                ' name is loaded.
                my_regex = New Regex("^[0-9]*$")

                If my_regex.IsMatch(my_str) = False Then
                    MsgBox("Incorrect file format")
                    Exit Do
                End If

                DataGridView1.Rows.Item(num_of_line).Cells(column + 1).Value = my_str
                startline = stopline + 1
                column = column + 1
            End If
            stopline = stopline + 1

            ' Position Len is never examined, so the last row is stored only if the file ends in
            ' CR LF. Lines past the 200 rows are not read.
            If stopline >= Len(file_text) Or num_of_line > 199 Then
                Exit Do
            End If
        Loop
    End Sub



    ''' <summary>
    ''' Writes all 200 rows, including empty ones, as number TAB name CR LF, which is the format
    ''' Button2 reads. Any TABs are removed from the values so that each line has exactly one
    ''' separator. WriteAllText replaces the whole file.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim num_of_line As Integer = 0
        Dim column As Integer = 0
        Dim my_str As String
        Dim startline As Integer = 1
        Dim stopline As Integer = 1
        Dim Full_file As String = ""

        SaveFileDialog1.FileName = My_file
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My_file = SaveFileDialog1.FileName
            For num_of_line = 0 To 199
                my_str = DataGridView1.Rows(num_of_line).Cells(1).Value
                my_str = Replace(my_str, Chr(9), "")
                Full_file = Full_file & my_str & Chr(9)
                my_str = DataGridView1.Rows(num_of_line).Cells(2).Value
                my_str = Replace(my_str, Chr(9), "")
                Full_file = Full_file & my_str & Chr(13) & Chr(10)
            Next

            System.IO.File.WriteAllText(My_file, Full_file)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' Tabs and spaces are stripped so stored values never contain the TAB separator. Names
        ' lose their spaces as well. The cell is set only when that changes it, as setting it
        ' raises this event again.
        Dim my_str As String = Replace(Replace(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, Chr(9), ""), " ", "")
        If my_str <> DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = my_str
        End If
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

    End Sub



    ''' <summary>
    ''' Lets through only digits, '.', backspace (Chr 8) and '\'; any other key is marked handled.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim compare_string As String = "0123456789." & Chr(8) & "\"

        If compare_string.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If


    End Sub


    ''' <summary>
    ''' Reads phone book entries 1 to 200 with AT+CPBR=n, one at a time. Each row is cleared, the
    ''' command is sent, lines are consumed until "OK", and the quoted fields of a "+CPBR:" line
    ''' fill the row. A 6-second silence at any entry aborts the remaining entries.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim my_text As String
        Dim phone_number As String
        Dim user_name As String
        Dim index As Byte
        Dim i As Byte
        Dim j As Byte
        Dim start As Byte
        GSM_OP_STAT = True
        Try
            If SerialPort1.IsOpen = False Then
                MsgBox("port is not open")
                Exit Sub
            End If

            ProgressBar1.Visible = True
            ProgressBar1.Value = 0

            j = 0

            ' Drops bytes still held by the driver so that old replies are not read as answers.
            ' The reader's partly built line is not affected.
            SerialPort1.DiscardInBuffer()

            For i = 0 To 199

                ' my_wait also consumes the timer, so the timer is armed again further down before
                ' the response wait.
                my_wait(100)
                ' Scales i from 0..199 onto the bar. With Maximum 100 and i = 100, 100*100/199 =
                ' 50.25, which is stored as 50.
                ProgressBar1.Value = ProgressBar1.Maximum() * i / 199
                ' For i = 0 this sends "AT+CPBR=1" followed by CR. Trim removes the leading space
                ' that Str adds.
                my_text = "AT+CPBR=" + Trim(Str(i + 1)) + Chr(13)
                If SerialPort1.IsOpen = True Then
                    SerialPort1.Write(my_text)
                End If

                TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
                TextBox2.Update()
                ' RX_timeout is reset before the timer is re-armed, so the fire from the previous
                ' wait does not count as a timeout for this entry.
                RX_timeout = 0
                DataGridView1.Rows.Item(i).Cells(1).Value = ""
                DataGridView1.Rows.Item(i).Cells(2).Value = ""
                DataGridView1.Update()
                t.Change(6000, Timeout.Infinite)
                Do While (True)
                    If (Received_line <> "") Then
                        If Mid(Received_line, 1, 6) = "+CPBR:" Then
                            phone_number = ""
                            user_name = ""
                            j = 0

                            ' Counts double quotes from position 6 on. Quotes 1 and 2 bound the
                            ' number, and quotes 3 and 4 bound the name. Example +CPBR:
                            ' 1,"12345",129,"Ali": quotes at 10 and 16 give Mid(11,5)="12345", and
                            ' quotes at 22 and 26 give Mid(23,3)="Ali".
                            For index = 6 To Len(Received_line)
                                If Mid(Received_line, index, 1) = Chr(34) Then
                                    j = j + 1
                                    If j = 1 Then
                                        start = index + 1

                                    End If
                                    If j = 2 Then
                                        phone_number = Mid(Received_line, start, index - start)
                                    End If
                                    If j = 3 Then
                                        start = index + 1
                                    End If
                                    If j = 4 Then
                                        user_name = Mid(Received_line, start, index - start)
                                    End If

                                End If

                            Next index
                            DataGridView1.Rows.Item(i).Cells(1).Value = phone_number
                            DataGridView1.Rows.Item(i).Cells(2).Value = user_name

                            DataGridView1.Update()
                            TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                            TextBox2.Update()
                            ' Clearing the line lets the reader thread hand over the next line,
                            ' which it holds back until this happens.
                            Received_line = ""

                        ElseIf Mid(Received_line, 1, 2) = "OK" Then
                            ' The OK line is left in place and is logged and cleared after the
                            ' loop.
                            Exit Do
                        Else
                            ' Any other line, such as the command echo, is logged and dropped.
                            ' Only "OK" or the timer ends the wait for this entry.
                            TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                            TextBox2.Update()
                            Received_line = ""
                        End If
                    Else
                        ' The timeout is checked only while no line is pending. A steady stream of
                        ' other lines therefore postpones the check.
                        If RX_timeout = 1 Then
                            GSM_OP_STAT = False
                            ' Skips all remaining entries and goes to the beep and message. The
                            ' progress bar is hidden after that.
                            GoTo module_not_responding
                        End If
                    End If
                Loop
                TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                TextBox2.Update()
                Received_line = ""
                my_wait(100)
            Next
            GoTo no_gsm_missage
module_not_responding:
            Beep()
            MsgBox("Time out- GSM module does not respond")
no_gsm_missage:
            ProgressBar1.Visible = False
            ProgressBar1.Value = 0
        Catch
            MsgBox("debug1")
        End Try
    End Sub
    ''' <summary>
    ''' Pauses for my_time milliseconds by arming the one-shot timer and spinning until callbk sets
    ''' RX_timeout. VolatileRead makes the loop see that write from the timer thread. The UI thread
    ''' processes no messages while it spins.
    ''' </summary>
    Private Sub my_wait(ByVal my_time As Integer)
        RX_timeout = 0
        t.Change(my_time, Timeout.Infinite)
        Do While (Thread.VolatileRead(RX_timeout) = 0)
        Loop
    End Sub
    ''' <summary>
    ''' Closes the port if open. The buttons are swapped back even when Close throws an IOException.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim myExecption As IOException
        Try
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
                Label1.Text = "Disconnected"
            End If
        Catch myExecption
            MsgBox(myExecption.ToString)

        End Try
        Button6.Enabled = False
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Polls IsOpen until the port opens, then reads one byte at a time into lines. The inner loop
    ''' has no exit: once the port closes, the next port call throws, the partial line is dropped,
    ''' "debug" is shown, and polling starts again.
    ''' </summary>
    Private Sub ThreadTask()
        received_byte = 0
        received_bytetoline = ""
        Received_line = ""
        Do While (True)
            Try
                If SerialPort1.IsOpen() Then 'so it won't crash.
                    Do While (True)
                        If SerialPort1.BytesToRead > 0 Then
                            received_byte = SerialPort1.ReadByte()
                            ' LF (10) ends a line, and CR stays in the line text.
                            If received_byte = 10 Then
                                ' Spins until the UI side has consumed the previous line, so a
                                ' line is never overwritten. While it spins, further bytes wait in
                                ' the driver's buffer.
                                Do While (True)
                                    If Received_line = "" Then
                                        Received_line = received_bytetoline
                                        received_bytetoline = ""
                                        Exit Do
                                    End If
                                Loop
                            Else
                                received_bytetoline = received_bytetoline + Chr(received_byte)
                            End If
                        End If
                    Loop
                End If
            Catch myException As ThreadAbortException
                ' The form is closing: the reader ends quietly.
            Catch
                received_bytetoline = ""
                MsgBox("debug")

            End Try
        Loop
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread when the timer t fires; setting RX_timeout is its only effect.
    ''' </summary>
    Private Sub callbk()
        RX_timeout = 1
    End Sub


    ''' <summary>
    ''' Writes rows 1 to 200 back to the module with AT+CPBW=n. A row with both cells empty sends
    ''' the bare index, which under the AT phone-book command set erases that entry. Cells that were
    ''' never edited hold Nothing, and in VB Nothing = "" is True, so those rows count as empty.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim my_text As String
        Dim phone_number As String
        Dim user_name As String
        Dim i As Byte
        GSM_OP_STAT = True
        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            GoTo no_gsm_missage
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        SerialPort1.DiscardInBuffer()

        For i = 0 To 199

            my_wait(100)
            ProgressBar1.Value = ProgressBar1.Maximum() * i / 199
            ' Despite the variable names, user_name holds the PhoneNumber column and phone_number
            ' holds the Username column. For row 0 with "12345" and "Ali" the command is
            ' AT+CPBW=1,"12345",,"Ali", with the number first and the type left empty.
            user_name = DataGridView1.Rows.Item(i).Cells(1).Value
            phone_number = DataGridView1.Rows.Item(i).Cells(2).Value
            If (user_name = "") And (phone_number = "") Then
                my_text = "AT+CPBW=" + Trim(Str(i + 1)) + Chr(13)
            Else
                my_text = "AT+CPBW=" + Trim(Str(i + 1)) + ",""" + user_name + """,," + """" + phone_number + """" + Chr(13)
            End If

            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(my_text)
            End If
            TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
            TextBox2.Update()
            RX_timeout = 0
            t.Change(6000, Timeout.Infinite)
            Do While (True)
                If (Received_line <> "") Then
                    ' "+CPBF:" lines are handled the same way as other non-OK lines: they are
                    ' logged and dropped.
                    If Mid(Received_line, 1, 6) = "+CPBF:" Then
                        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                        TextBox2.Update()
                        Received_line = ""

                    ElseIf Mid(Received_line, 1, 2) = "OK" Then
                        Exit Do
                    Else
                        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                        TextBox2.Update()
                        Received_line = ""
                    End If

                Else
                    If RX_timeout = 1 Then
                        GSM_OP_STAT = False
                        GoTo module_not_responding
                    End If
                End If
            Loop
            TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
            TextBox2.Update()
            Received_line = ""
            ' A shorter 10 ms pause than the 100 ms used before each command.
            my_wait(10)
        Next
        GoTo no_gsm_missage
module_not_responding:

        Beep()
        MsgBox("Time out- GSM module does not respond")
no_gsm_missage:
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

    End Sub
    ''' <summary>
    ''' Stores a message in three exchanges. AT+CMGD deletes the message at index. AT+CMGW, with a
    ''' fixed number literal, waits for the "&gt;" prompt. The text is then sent ending in Ctrl-Z
    ''' (Chr 26), and the method waits for "OK". The index is used only in the delete command.
    ''' Callers read the outcome from GSM_OP_STAT.
    ''' </summary>
    Private Sub Write_SMS(ByVal index As Integer, ByVal message As String)
        Dim my_text As String
        GSM_OP_STAT = True
        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            Exit Sub
        End If

        SerialPort1.DiscardInBuffer()

        my_text = "AT+CMGD=" + Trim(Str(index)) + Chr(13)
        my_wait(100)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(6000, Timeout.Infinite)
        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 2) = "OK" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            End If
            ' Unlike the phone-book loops, this loop checks the timeout on every pass, even while
            ' lines are arriving.
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                GoTo module_not_responding
            End If
        Loop
        my_wait(200)
        my_text = "AT+CMGW=""05550000000""" + Chr(13)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()

        RX_timeout = 0
        t.Change(6000, Timeout.Infinite)
        Do While (True)
            ' The prompt is ">" without a line end, so it never reaches Received_line. It is read
            ' from the reader's partial buffer, which is cleared so the prompt is not joined to
            ' the next line.
            If Mid(received_bytetoline, 1, 1) = ">" Then
                TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + ">"
                TextBox2.Update()
                received_bytetoline = ""
                Exit Do
            ElseIf (Received_line <> "") Then

                TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                TextBox2.Update()
                Received_line = ""

            End If
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                GoTo module_not_responding
            End If
        Loop

        my_wait(100)
        ' Chr(26), Ctrl-Z, ends text entry after the ">" prompt.
        my_text = message + Chr(26)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(6000, Timeout.Infinite)
        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 2) = "OK" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            End If
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                ' A timeout here leaves the loop and reaches the same end as a success, apart from
                ' GSM_OP_STAT being False.
                Exit Do
            End If
        Loop

        GoTo no_gsm_missage
module_not_responding:

no_gsm_missage:

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    ''' <summary>
    ''' Reads four consecutive SMS slots into TextBox1, 3, 4 and 5. The first slot is 301 when
    ''' RadioButton1 is checked and 1 otherwise. The offset is taken before Read_Message_Store
    ''' re-syncs the radio buttons. The bar moves in sixths: with Maximum 100, 100*10/60 = 16.67 is
    ''' stored as 17.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim storage As Integer


        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            GoTo no_gsm_missage
        End If

        If RadioButton1.Checked <> True Then
            storage = 0
        Else
            storage = 300
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Value = ProgressBar1.Maximum() * 10 / 60
        Read_Message_Store()
        ProgressBar1.Value = ProgressBar1.Maximum() * 20 / 60
        ' After each step the flag is tested, and the first timeout skips the remaining slots.
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        TextBox1.Text = Read_SMS(storage + 1)
        TextBox1.Update()
        ProgressBar1.Value = ProgressBar1.Maximum() * 30 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        TextBox3.Text = Read_SMS(storage + 2)
        TextBox3.Update()
        ProgressBar1.Value = ProgressBar1.Maximum() * 40 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        TextBox4.Text = Read_SMS(storage + 3)
        TextBox4.Update()
        ProgressBar1.Value = ProgressBar1.Maximum() * 50 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        TextBox5.Text = Read_SMS(storage + 4)
        TextBox5.Update()
        ProgressBar1.Value = ProgressBar1.Maximum() * 60 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        GoTo no_gsm_missage


module_not_responding:
        Beep()
        MsgBox("Module not responding")
no_gsm_missage:

        ProgressBar1.Hide()
        ProgressBar1.Value = 0

    End Sub
    ''' <summary>
    ''' Queries the message storage with AT+CPMS? and reads the quoted memory names from the
    ''' "+CPMS:" line, so the radio buttons can be matched to the module. The timer is set to 3
    ''' seconds.
    ''' </summary>
    Private Sub Read_Message_Store()
        Dim index As Byte
        Dim start As Byte
        Dim place As String
        Dim storage As String
        Dim memory_used As String
        Dim my_text As String
        Dim i As Byte
        GSM_OP_STAT = True
        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            Exit Sub
        End If

        SerialPort1.DiscardInBuffer()

        my_wait(100)
        my_text = "AT+CPMS?" + Chr(13)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(3000, Timeout.Infinite)
        i = 0
        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 6) = "+CPMS:" Then

                    place = ""
                    storage = ""
                    memory_used = ""

                    i = 0
                    ' Quotes 1 and 2 bound place, and quotes 3 and 4 bound storage. Example +CPMS:
                    ' "MT",1,2,"SM": the quotes at 8 and 11 give place "MT", and the quotes at 17
                    ' and 20 give storage "SM".
                    For index = 6 To Len(Received_line)
                        If Mid(Received_line, index, 1) = Chr(34) Then
                            i = i + 1
                            If i = 1 Then
                                start = index + 1

                            End If
                            If i = 2 Then
                                place = Mid(Received_line, start, index - start)

                            End If
                            If i = 3 Then
                                start = index + 1

                            End If
                            If i = 4 Then
                                storage = Mid(Received_line, start, index - start)

                            End If
                            If i = 3 Then
                                start = index + 1

                            End If
                            If i = 4 Then
                                memory_used = Mid(Received_line, start, index - start)

                            End If
                        End If

                    Next index

                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""

                ElseIf Mid(Received_line, 1, 2) = "OK" Then
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            Else
                If RX_timeout = 1 Then
                    GSM_OP_STAT = False
                    ' A timeout returns before the radio buttons are touched, leaving GSM_OP_STAT
                    ' False.
                    Return
                End If
            End If
        Loop
        GSM_OP_STAT = True

        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
        TextBox2.Update()
        Received_line = ""

        ' Setting either radio button also changes the other one.
        ' RadioButton2_CheckedChanged then runs Prefered_SMS_Storage, an AT+CPMS exchange of its
        ' own, so it is set once this exchange has ended. No exchange happens if the selection
        ' already matches.
        If storage = "SM" Then
            RadioButton1.Checked = True
            RadioButton1.Update()
        ElseIf storage IsNot Nothing Then
            RadioButton2.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' Returns the first line after the "+CMGR:" header, which is the start of the message text. It
    ''' moves through three phases: the header, one body line, then "OK". No return type is
    ''' declared, so the result is an Object holding a String. The one 3-second timer covers all
    ''' three phases, since it is not re-armed between them.
    ''' </summary>
    Private Function Read_SMS(ByVal index As Integer)
        Dim message As String
        Dim my_text As String
        GSM_OP_STAT = True
        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            Return ""
        End If

        Read_SMS = ""

        SerialPort1.DiscardInBuffer()
        my_wait(100)

        my_text = "AT+CMGR=" + index.ToString + Chr(13)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If

        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(3000, Timeout.Infinite)
        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 6) = "+CMGR:" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    Exit Do
                ElseIf Mid(Received_line, 1, 5) = "ERROR" Then
                    message = ""
                    Read_SMS = message
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    GoTo module_not_responding

                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If

            End If
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                Read_SMS = ""
                GoTo module_not_responding
            End If
        Loop
        ' Only one body line is kept. Any later lines of a multi-line message are logged and
        ' dropped in the "OK" phase.
        Do While (True)
            If (Received_line <> "") Then
                message = Received_line
                TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                TextBox2.Update()
                Received_line = ""
                Read_SMS = message
                Exit Do
            End If
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                Read_SMS = ""
                GoTo module_not_responding
            End If
        Loop

        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 2) = "OK" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    GSM_OP_STAT = True
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            End If
            ' A timeout while waiting for "OK" discards the body already read and returns "".
            If RX_timeout = 1 Then
                GSM_OP_STAT = False
                Read_SMS = ""
                Exit Do
            End If
        Loop

module_not_responding:

    End Function

    ''' <summary>
    ''' Stores the texts of TextBox1, 3, 4 and 5 through Write_SMS, using the same slot offset and
    ''' progress steps as Button9.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim storage As Integer

        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            GoTo no_gsm_missage
        End If

        If RadioButton1.Checked <> True Then
            storage = 0
        Else
            storage = 300
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Value = ProgressBar1.Maximum() * 10 / 60
        Read_Message_Store()
        ProgressBar1.Value = ProgressBar1.Maximum() * 20 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        Write_SMS(storage + 1, TextBox1.Text)
        ProgressBar1.Value = ProgressBar1.Maximum() * 30 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        Write_SMS(storage + 2, TextBox3.Text)
        ProgressBar1.Value = ProgressBar1.Maximum() * 40 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        Write_SMS(storage + 3, TextBox4.Text)
        ProgressBar1.Value = ProgressBar1.Maximum() * 50 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        Write_SMS(storage + 4, TextBox5.Text)
        ProgressBar1.Value = ProgressBar1.Maximum() * 60 / 60
        If GSM_OP_STAT = False Then
            GoTo module_not_responding
        End If
        GoTo no_gsm_missage


module_not_responding:
        Beep()
        MsgBox("Module not responding")
no_gsm_missage:

        ProgressBar1.Hide()
        ProgressBar1.Value = 0

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged


    End Sub
    ''' <summary>
    ''' Selects the message memory with AT+CPMS. The first and third memories are always "MT", and
    ''' the second is "SM" when RadioButton1 is checked and "MT" otherwise. It waits up to 5 seconds
    ''' for "OK". A timeout exits quietly and leaves GSM_OP_STAT as it was.
    ''' </summary>
    Private Sub Prefered_SMS_Storage()
        Dim my_text As String

        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            Exit Sub
        End If

        SerialPort1.DiscardInBuffer()

        If RadioButton1.Checked <> True Then
            my_text = "AT+CPMS=""MT"",""MT"",""MT""" + Chr(13)
        Else
            my_text = "AT+CPMS=""MT"",""SM"",""MT""" + Chr(13)
        End If

        my_wait(100)
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(5000, Timeout.Infinite)
        Do While (True)
            If (Received_line <> "") Then
                If Mid(Received_line, 1, 6) = "+CPMS:" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                ElseIf Mid(Received_line, 1, 2) = "OK" Then
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            Else
                If RX_timeout = 1 Then


                    Exit Sub
                End If
            End If
        Loop
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
        TextBox2.Update()
        Received_line = ""

    End Sub
    ''' <summary>
    ''' CheckedChanged fires when the button becomes checked and also when it becomes unchecked, so
    ''' any switch between the two radio buttons sends one AT+CPMS command.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        Prefered_SMS_Storage()
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

    End Sub

    ''' <summary>
    ''' Uploads a file of up to 1 MB to the module as "Voice_message.amr". The old copy is deleted
    ''' first, then the data goes in 1000-byte blocks. Each block is announced with AT+UDWNFILE,
    ''' sent after the "&gt;" prompt, and acknowledged with "OK".
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim file_data As Byte()
        Dim file_size As Integer
        Dim index As Integer

        Dim block_size As Integer
        Dim my_text As String
        Dim block_index As Integer


        ' This buffer is replaced by the array from ReadAllBytes, which is sized to the file.
        ReDim file_data(1000000)




        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            GoTo Exit_Message
        End If

        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            GoTo Exit_Message
        End If
        My_file = OpenFileDialog1.FileName

        If System.IO.File.Exists(My_file) = False Then
            MsgBox(My_file + " does not exist")
            GoTo Exit_Message
        End If

        file_size = FileLen(My_file)

        ' The bar's Maximum becomes the file size, so progress is counted in bytes. This happens
        ' before the size check below.
        ProgressBar1.Maximum = file_size
        ProgressBar1.Value = 0

        ProgressBar1.Visible = True


        ' 1048576 is 1024 * 1024, one megabyte; an empty file is refused as well.
        If (file_size = 0) Or (file_size > 1048576) Then
            MsgBox(My_file + " size is 0 or high then 1MB")
            GoTo Exit_Message
        End If

        file_data = System.IO.File.ReadAllBytes(My_file)

        GSM_OP_STAT = True

        If SerialPort1.IsOpen = False Then
            MsgBox("port is not open")
            GoTo Exit_Message
        End If

        SerialPort1.DiscardInBuffer()
        Received_line = ""
        my_text = "AT+UDELFILE=""Voice_message.amr""" + Chr(13)
        my_wait(10)

        If SerialPort1.IsOpen = True Then
            SerialPort1.Write(my_text)
        End If
        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
        TextBox2.Update()
        RX_timeout = 0
        t.Change(8000, Timeout.Infinite)
        Do While (True)
            If (Received_line <> "") Then
                ' ERROR is accepted as well as "OK", so the upload goes on when there is no old
                ' file to delete.
                If Mid(Received_line, 1, 2) = "OK" Or Mid(Received_line, 1, 5) = "ERROR" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                    Exit Do
                Else
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""
                End If
            End If
            If RX_timeout = 1 Then
                MsgBox("Time out- GSM module does not respond")
                GSM_OP_STAT = False
                GoTo GSM_Error
            End If
        Loop

        my_wait(10)

        ' Example with a 2500-byte file: blocks start at 0, 1000 and 2000. At 2000, 2500 - 3000 is
        ' negative, so the last block is 2500 - 2000 = 500 bytes.
        For block_index = 0 To file_size - 1 Step 1000

            If (file_size - (block_index + 1000)) >= 0 Then
                block_size = 1000
            Else
                block_size = file_size - block_index
            End If

            ' Str gives the size a leading space, so the command reads
            ' "AT+UDWNFILE="Voice_message.amr", 1000".
            my_text = "AT+UDWNFILE=""Voice_message.amr""," + Str(block_size) + Chr(13)

            If SerialPort1.IsOpen = True Then
                SerialPort1.Write(my_text)
            End If

            TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + my_text
            TextBox2.Update()
            my_wait(10)

            RX_timeout = 0
            t.Change(3000, Timeout.Infinite)

            Do While (True)
                ' As in Write_SMS, the prompt is taken from the partial line buffer because it
                ' carries no line end.
                If (Mid(received_bytetoline, 1, 1)) = ">" Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + ">"
                    TextBox2.Update()
                    received_bytetoline = ""
                    Exit Do
                ElseIf (Received_line <> "") Then
                    TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                    TextBox2.Update()
                    Received_line = ""

                End If
                If RX_timeout = 1 Then
                    MsgBox("Time out- GSM module does not respond")
                    GSM_OP_STAT = False
                    GoTo GSM_Error
                End If
            Loop

            my_wait(10)
            For index = 0 To block_size - 1

                If SerialPort1.IsOpen = True Then
                    ' Bytes are written one at a time so the counter label can show each byte
                    ' sent, for example "1500/2500".
                    SerialPort1.Write(file_data, block_index + index, 1)
                End If
                Label10.Visible = True
                Label10.Text = (block_index + index + 1).ToString + "/" + file_size.ToString
                Label10.Update()
                ' The bar shows the start of the current block, while Label10 counts single bytes.
                ProgressBar1.Value = block_index
                ProgressBar1.Update()

            Next

            RX_timeout = 0
            ' Each block gets 20 seconds for its "OK", longer than the 3 seconds allowed for the
            ' prompt.
            t.Change(20000, Timeout.Infinite)

            Do While (True)
                If (Received_line <> "") Then

                    If (Mid(Received_line, 1, 2) = "OK") Then
                        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                        TextBox2.Update()
                        Received_line = ""
                        Exit Do
                    Else
                        TextBox2.Text = TextBox2.Text + Chr(10) + Chr(13) + Received_line
                        TextBox2.Update()
                        Received_line = ""
                    End If


                End If
                If RX_timeout = 1 Then
                    MsgBox("Time out- GSM module does not respond")
                    GSM_OP_STAT = False
                    GoTo GSM_Error
                End If
            Loop
        Next
        GoTo Exit_Message
' The error label falls through to Exit_Message, so the progress bar and labels are hidden in
' every case.
GSM_Error:


Exit_Message:
        ProgressBar1.Visible = False
        Label10.Visible = False
        Label11.Visible = False
    End Sub

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub

    ''' <summary>
    ''' Rebuilds the port list on a double-click. The list is cleared first, then refilled the same
    ''' way as in GRC_CONTROL_Load.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        Dim i As Integer
        Dim port_array(20) As String
        port_array = System.IO.Ports.SerialPort.GetPortNames

        i = 0
        ComboBox1.Items.Clear()
        Do While (True)
            Try
                ComboBox1.Items.Add(port_array(i))


            Catch myException As Exception
                Exit Do

            End Try
            i = i + 1
        Loop
    End Sub


End Class
