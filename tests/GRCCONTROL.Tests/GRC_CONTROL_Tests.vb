Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Windows.Forms
Imports NUnit.Framework

''' <summary>
''' Drives the real form as the program does: one GRC_CONTROL for the whole run, shown so that
''' Load runs, its buttons pressed with PerformClick. The module stand-in answers on a serial link
''' made by socat; a second link has nothing behind it.
''' </summary>
<TestFixture, SingleThreaded>
Public Class GRC_CONTROL_Tests
    ''' <summary>
    ''' One form serves the whole run, so tests share its grid, text boxes and connection; each test
    ''' sets what it needs, and TearDown disconnects after every test.
    ''' </summary>
    Dim Main_form As Global.GRC_CONTROL.GRC_CONTROL
    Dim Work_folder As String
    Dim Module_folder As String
    Dim Module_port As String
    Dim Silent_port As String
    ''' <summary>
    ''' The socat processes that provide the two links; they are killed after the form is closed.
    ''' </summary>
    Dim Links As New List(Of Process)
    ''' <summary>
    ''' Box_texts and Dialog_answers are reset by each Click and filled by Answer_Modal on timer
    ''' ticks.
    ''' </summary>
    Dim Box_texts As List(Of String)
    Dim Dialog_answers As Queue(Of String)
    ''' <summary>
    ''' Message boxes already answered, kept for the whole run, so that a box still listed in
    ''' OpenForms while it closes is not read twice.
    ''' </summary>
    Dim Answered As New List(Of Form)

    <OneTimeSetUp>
    Public Sub Start_Program()
        ' A new GUID in the folder name gives each run its own folder for the links, the module
        ' files and the test files.
        Work_folder = Path.Combine(Path.GetTempPath(), "grc-tests-" + Guid.NewGuid.ToString("N"))
        Module_folder = Path.Combine(Work_folder, "module")
        Directory.CreateDirectory(Module_folder)
        Module_port = Path.Combine(Work_folder, "ttyGSM")
        Silent_port = Path.Combine(Work_folder, "ttySILENT")
        ' socat makes a raw pseudo-terminal without echo at Module_port and runs the module
        ' program under mono, with the module folder as its argument, so bytes the form writes
        ' reach the program's standard input.
        Start_Link("PTY,link=" + Module_port + ",raw,echo=0 EXEC:""mono " + Path.Combine(TestContext.CurrentContext.TestDirectory, "GsmModule.exe") + " " + Module_folder + """")
        ' With -u, data flows only from the terminal to /dev/null, so whatever is written to this
        ' port gets no answer.
        Start_Link("-u PTY,link=" + Silent_port + ",raw,echo=0 OPEN:/dev/null")
        Main_form = New Global.GRC_CONTROL.GRC_CONTROL
        Main_form.Show()
        ' DoEvents lets Load run, which fills the grid and the port list before the first test.
        Application.DoEvents()
    End Sub

    <OneTimeTearDown>
    Public Sub Stop_Program()
        Main_form.Close()
        For Each link As Process In Links
            link.Kill()
        Next
        ' The recursive delete removes the module's files, the test files and the link paths.
        Directory.Delete(Work_folder, True)
    End Sub

    <TearDown>
    Public Sub Disconnect()
        ' Button6 is pressed even when nothing is connected; Click answers any box this opens, and
        ' the returned texts are ignored here.
        Click(Main_form.Button6)
    End Sub

    Private Sub Start_Link(ByVal arguments As String)
        ' The link path is the text between "link=" and the next comma:
        ' "PTY,link=/tmp/x/ttyGSM,raw,..." gives "/tmp/x/ttyGSM".
        Dim link_path As String = Split(Split(arguments, "link=")(1), ",")(0)
        Links.Add(Process.Start("socat", arguments))
        ' socat makes the link after it starts, so the link is polled up to 100 times at 50 ms,
        ' about five seconds, before failing.
        For i = 1 To 100
            If File.Exists(link_path) Then
                Return
            End If
            Threading.Thread.Sleep(50)
        Next
        Assert.Fail("socat made no " + link_path)
    End Sub

    ''' <summary>
    ''' Presses a control with its tab page in front and returns the texts of the message boxes
    ''' that the press opened, each closed with OK. Each file dialog takes the next answer: a path
    ''' typed into it, or Nothing to cancel.
    ''' </summary>
    Private Function Click(ByVal target As Control, ByVal ParamArray answers() As String) As List(Of String)
        ' A Windows Forms timer ticks on the UI thread even while a modal box or dialog runs its
        ' own message loop, which lets Answer_Modal close it although the press does not return
        ' until then.
        Dim answering As New Timer With {.Interval = 50}
        If TypeOf target.Parent Is TabPage Then
            Main_form.TabControl1.SelectedTab = target.Parent
        End If
        Box_texts = New List(Of String)
        Dialog_answers = New Queue(Of String)(answers)
        AddHandler answering.Tick, AddressOf Answer_Modal
        answering.Start()
        ' Labels have no PerformClick, so the double-click is raised through the protected
        ' OnDoubleClick.
        If TypeOf target Is Label Then
            Call_Protected(target, "OnDoubleClick", EventArgs.Empty)
        Else
            ' Late binding through Object calls PerformClick on Button or RadioButton alike.
            CType(target, Object).PerformClick()
        End If
        ' A box that the reader thread opens comes a little later, and disables the form.
        Dim settled As Date = Now.AddMilliseconds(300)
        ' The loop waits at least 300 ms and keeps waiting while the form is disabled, but stops
        ' 10.3 s after the press at the latest.
        Do While (Now < settled Or Not Main_form.Enabled) And Now < settled.AddSeconds(10)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        answering.Dispose()
        ' Every file-dialog answer must be used; one left over means a dialog the test expected
        ' never opened.
        Assert.AreEqual(0, Dialog_answers.Count, "a file dialog was not opened")
        Return Box_texts
    End Function

    Private Sub Answer_Modal(ByVal sender As Object, ByVal e As EventArgs)
        For Each open_form As Form In Application.OpenForms
            ' Boxes are recognised by a type name and read through a private field, so this
            ' depends on the internals of the WinForms implementation the tests run on.
            If open_form.GetType.Name = "MessageBoxForm" And Not Answered.Contains(open_form) Then
                Answered.Add(open_form)
                Box_texts.Add(Field(open_form.GetType, open_form, "msgbox_text"))
                ' The close is posted rather than done inside the tick, and only one box is
                ' handled per tick, so several boxes are answered over successive ticks.
                open_form.BeginInvoke(New MethodInvoker(AddressOf open_form.Close))
                Return
            End If
        Next
        For Each dialog As FileDialog In New FileDialog() {Main_form.OpenFileDialog1, Main_form.SaveFileDialog1}
            ' The dialog's private "form" field is its window; only the form's two file dialogs
            ' are watched.
            If CType(Field(GetType(FileDialog), dialog, "form"), Form).Visible Then
                ' A dialog with no answer queued is recorded among the box texts, so the caller's
                ' assertion fails, and is then cancelled.
                If Dialog_answers.Count = 0 Then
                    Box_texts.Add("unexpected file dialog")
                    Dialog_answers.Enqueue(Nothing)
                End If
                If Dialog_answers.Peek() Is Nothing Then
                    CType(Field(GetType(FileDialog), dialog, "cancelButton"), Button).PerformClick()
                Else
                    CType(Field(GetType(FileDialog), dialog, "fileNameComboBox"), ComboBox).Text = Dialog_answers.Peek()
                    CType(Field(GetType(FileDialog), dialog, "openSaveButton"), Button).PerformClick()
                End If
                ' The answer is removed only after it is used, which is why Peek was used above.
                Dialog_answers.Dequeue()
                Return
            End If
        Next
    End Sub

    Private Shared Function Field(ByVal owner_type As Type, ByVal owner As Object, ByVal name As String) As Object
        ' GetField gives Nothing for an unknown name, so a missing field ends in a
        ' NullReferenceException here.
        Return owner_type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Sub Call_Protected(ByVal owner As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(owner, New Object() {e})
    End Sub

    Private Sub Connect(ByVal port As String)
        Main_form.ComboBox1.Text = port
        ' A connection must open exactly one box with this text, spelled as the form shows it.
        Assert.AreEqual({"port is openned"}, Click(Main_form.Button1))
    End Sub

    Private Property Cell(ByVal row As Integer, ByVal column As Integer) As String
        Get
            Return Main_form.DataGridView1.Rows(row).Cells(column).Value
        End Get
        Set(ByVal value As String)
            Main_form.DataGridView1.Rows(row).Cells(column).Value = value
        End Set
    End Property

    Private Sub Clear_Grid()
        ' Column 0 holds the slot number and is left alone; columns 1 and 2, number and name, are
        ' emptied in all 200 rows.
        For row = 0 To 199
            Cell(row, 1) = ""
            Cell(row, 2) = ""
        Next
    End Sub

    Private Function Work_File(ByVal name As String, ByVal text As String) As String
        Dim file_name As String = Path.Combine(Work_folder, name)
        File.WriteAllText(file_name, text)
        Return file_name
    End Function

    <Test>
    Public Sub Start_Opens_Four_Tabs_And_200_Slots()
        Dim page_names As New List(Of String)
        For Each page As TabPage In Main_form.TabControl1.TabPages
            page_names.Add(page.Text)
        Next
        Assert.AreEqual({"Phone BOOK", "SMS Messages", "Debug", "Audio File Download"}, page_names)
        Assert.AreEqual(200, Main_form.DataGridView1.Rows.Count)
        For row = 0 To 199
            Assert.AreEqual((row + 1).ToString, Cell(row, 0))
        Next
        Assert.IsTrue(Main_form.Button1.Enabled)
        Assert.IsFalse(Main_form.Button6.Enabled)
        ' At load, the port list must match the system's port names in the same order.
        Assert.AreEqual(SerialPort.GetPortNames(), Main_form.ComboBox1.Items)
    End Sub

    <Test>
    Public Sub Load_From_Disk_Fills_Rows_In_Order()
        Clear_Grid()
        ' Two tab-separated lines fill rows 0 and 1 in file order, and row 2 stays empty.
        Assert.IsEmpty(Click(Main_form.Button2, Work_File("load.txt", "5551234" & vbTab & "HOME" & vbCrLf & "5559876" & vbTab & "WORK" & vbCrLf)))
        Assert.AreEqual({"5551234", "HOME", "5559876", "WORK", ""}, {Cell(0, 1), Cell(0, 2), Cell(1, 1), Cell(1, 2), Cell(2, 1)})
        Cell(0, 1) = "5550000"
        ' A cancelled dialog leaves the grid as it was, including the edited row 0.
        Assert.IsEmpty(Click(Main_form.Button2, New String() {Nothing}))
        Assert.AreEqual("5550000", Cell(0, 1))
    End Sub

    <Test>
    Public Sub Load_From_Disk_Stops_At_A_Bad_Field()
        Assert.AreEqual({"Incorrect file format"}, Click(Main_form.Button2, Work_File("letter.txt", "555A" & vbTab & "HOME" & vbCrLf)))
        ' A letter in the number and a 21-character name are each rejected with one box.
        Assert.AreEqual({"Incorrect file format"}, Click(Main_form.Button2, Work_File("long.txt", "555" & vbTab & New String("N"c, 21) & vbCrLf)))
    End Sub

    <Test>
    Public Sub Save_To_Disk_Writes_200_Rows_That_Load_Reads_Back()
        Dim saved As String = Path.Combine(Work_folder, "saved.txt")
        Clear_Grid()
        Cell(0, 1) = "5551234"
        Cell(0, 2) = "HOME"
        Cell(199, 1) = "5550000"
        Cell(199, 2) = "LAST"
        Assert.IsEmpty(Click(Main_form.Button3, saved))
        ' All 200 rows are written: row 0, then 198 empty rows as a tab and CRLF each, then row
        ' 199.
        Assert.AreEqual("5551234" & vbTab & "HOME" & vbCrLf & String.Concat(Enumerable.Repeat(vbTab & vbCrLf, 198)) & "5550000" & vbTab & "LAST" & vbCrLf, File.ReadAllText(saved))
        Clear_Grid()
        Assert.IsEmpty(Click(Main_form.Button2, saved))
        Assert.AreEqual({"5551234", "HOME", "", "5550000", "LAST"}, {Cell(0, 1), Cell(0, 2), Cell(1, 1), Cell(199, 1), Cell(199, 2)})
    End Sub

    <Test>
    Public Sub Grid_Takes_Only_Digits_And_Stores_No_Tabs_Or_Spaces()
        Dim e As KeyPressEventArgs
        For Each key As Char In "0123456789.\" & Chr(8) & "a +"
            e = New KeyPressEventArgs(key)
            Call_Protected(Main_form.DataGridView1, "OnKeyPress", e)
            ' Handled is True only for 'a', space and '+'; digits, '.', '\' and backspace pass
            ' through.
            Assert.AreEqual(InStr("a +", key) > 0, e.Handled, "key " + key)
        Next
        Cell(5, 2) = "MY" & vbTab & " NAME "
        ' Setting a cell removes tabs and spaces: "MY" tab " NAME " is stored as "MYNAME".
        Assert.AreEqual("MYNAME", Cell(5, 2))
    End Sub

    <Test>
    Public Sub Double_Click_On_COM_PORT_Rebuilds_The_Port_List()
        ' A made-up entry in the list must be replaced by the real port list after the
        ' double-click.
        Main_form.ComboBox1.Items.Clear()
        Main_form.ComboBox1.Items.Add("gone")
        Click(Main_form.Label2)
        Assert.AreEqual(SerialPort.GetPortNames(), Main_form.ComboBox1.Items)
    End Sub

    <Test>
    Public Sub Connect_And_Disconnect()
        Main_form.ComboBox1.Text = ""
        ' An empty port name opens no box at all.
        Assert.IsEmpty(Click(Main_form.Button1))
        Assert.AreEqual({"port is not open"}, Click(Main_form.Button4))
        Main_form.ComboBox1.Text = Path.Combine(Work_folder, "no-port")
        ' A path with no port behind it opens one box whose text is not checked, and the form
        ' stays disconnected.
        Assert.AreEqual(1, Click(Main_form.Button1).Count)
        Assert.AreEqual("Disconnected", Main_form.Label1.Text)
        Assert.IsTrue(Main_form.Button1.Enabled)
        Connect(Module_port)
        Assert.AreEqual(Module_port + " is connected", Main_form.Label1.Text)
        Assert.AreEqual({False, True}, {Main_form.Button1.Enabled, Main_form.Button6.Enabled})
        ' Disconnecting opens a box that reads "debug".
        Assert.AreEqual({"debug"}, Click(Main_form.Button6))
        Assert.AreEqual("Disconnected", Main_form.Label1.Text)
        Assert.AreEqual({True, False}, {Main_form.Button1.Enabled, Main_form.Button6.Enabled})
        Connect(Module_port)
        Assert.AreEqual(Module_port + " is connected", Main_form.Label1.Text)
    End Sub

    <Test>
    Public Sub Write_To_SIM_Then_Read_From_SIM()
        Connect(Module_port)
        Clear_Grid()
        Cell(0, 1) = "5551234"
        Cell(0, 2) = "HOME"
        Cell(1, 1) = "5559876"
        Cell(1, 2) = "WORK"
        Assert.IsEmpty(Click(Main_form.Button5))
        Cell(1, 1) = ""
        Cell(1, 2) = ""
        ' The second write runs with row 1 empty, which must clear slot 2 on the module.
        Assert.IsEmpty(Click(Main_form.Button5))
        Clear_Grid()
        Cell(1, 1) = "1"
        ' The read overwrites the leftover "1" in row 1 with empty cells, so an empty slot on the
        ' module clears its row.
        Assert.IsEmpty(Click(Main_form.Button4))
        Assert.AreEqual({"5551234", "HOME", "", ""}, {Cell(0, 1), Cell(0, 2), Cell(1, 1), Cell(1, 2)})
    End Sub

    <Test>
    Public Sub Write_To_SMS_Then_Read_From_SMS_In_Both_Storages()
        Dim boxes() As TextBox = {Main_form.TextBox1, Main_form.TextBox3, Main_form.TextBox4, Main_form.TextBox5}
        Connect(Module_port)
        For Each storage As String In {"SIM", "MODULE"}
            ' RadioButton1 selects SIM and RadioButton2 selects MODULE; each storage gets four
            ' texts from the four boxes.
            Click(If(storage = "SIM", Main_form.RadioButton1, Main_form.RadioButton2))
            For box = 0 To 3
                boxes(box).Text = storage + " text " + (box + 1).ToString
            Next
            Assert.IsEmpty(Click(Main_form.Button8))
        Next
        For Each storage As String In {"SIM", "MODULE"}
            Click(If(storage = "SIM", Main_form.RadioButton1, Main_form.RadioButton2))
            For box = 0 To 3
                boxes(box).Text = ""
            Next
            Assert.IsEmpty(Click(Main_form.Button9))
            For box = 0 To 3
                ' The message text comes back followed by the module's line ending, so a trailing
                ' CR is trimmed before comparing.
                Assert.AreEqual(storage + " text " + (box + 1).ToString, boxes(box).Text.TrimEnd(vbCr))
            Next
        Next
        ' SIM messages are read in memory "MT", where the module numbers the first SIM slot 301.
        StringAssert.Contains("AT+CMGR=301", Main_form.TextBox2.Text)
        StringAssert.Contains("AT+CPMS=""MT"",""MT"",""MT""", Main_form.TextBox2.Text)
        ' MODULE chosen while the module keeps the SIM CARD: the read takes the MODULE slots and
        ' the selection follows the module.
        Click(Main_form.RadioButton1)
        Click(Main_form.Button6)
        Assert.AreEqual({"port is not open"}, Click(Main_form.RadioButton2))
        Connect(Module_port)
        Assert.IsEmpty(Click(Main_form.Button9))
        Assert.AreEqual({"MODULE text 1", True}, {Main_form.TextBox1.Text.TrimEnd(vbCr), Main_form.RadioButton1.Checked})
    End Sub

    <Test>
    Public Sub Send_ARM_File_Arrives_Byte_For_Byte()
        Dim amr_file As String = Path.Combine(Module_folder, "Voice_message.amr")
        Dim first_file(2499) As Byte
        Dim second_file(1199) As Byte
        For index = 0 To 2499
            ' Two different patterns: the first is 2500 bytes of index*7 mod 256 (index 40 gives
            ' 280 mod 256 = 24); the second is 1200 bytes counting down from 255 and wrapping.
            first_file(index) = (index * 7) Mod 256
        Next
        For index = 0 To 1199
            second_file(index) = 255 - (index Mod 256)
        Next
        File.WriteAllBytes(Path.Combine(Work_folder, "first.amr"), first_file)
        File.WriteAllBytes(Path.Combine(Work_folder, "second.amr"), second_file)
        Connect(Module_port)
        Assert.IsEmpty(Click(Main_form.Button7, Path.Combine(Work_folder, "first.amr")))
        Assert.AreEqual(first_file, File.ReadAllBytes(amr_file))
        Assert.IsEmpty(Click(Main_form.Button7, Path.Combine(Work_folder, "second.amr")))
        ' The module appends on download, so the shorter second file matches byte for byte only if
        ' the old file was removed first.
        Assert.AreEqual(second_file, File.ReadAllBytes(amr_file))
        File.Delete(amr_file)
        ' Cancelling the file dialog must not create the file on the module.
        Assert.IsEmpty(Click(Main_form.Button7, New String() {Nothing}))
        Assert.IsFalse(File.Exists(amr_file))
    End Sub

    <Test>
    Public Sub Debug_Tab_Shows_Commands_And_Answers()
        Connect(Module_port)
        ' The log is emptied so that only this read's traffic is checked.
        Main_form.TextBox2.Text = ""
        Click(Main_form.RadioButton1)
        Click(Main_form.Button9)
        ' Each command is logged with its CR.
        StringAssert.Contains("AT+CPMS?" & vbCr, Main_form.TextBox2.Text)
        StringAssert.Contains("+CPMS: ""MT"",", Main_form.TextBox2.Text)
        ' Four SIM messages are read as slots 301 to 304, so the log reaches the fourth.
        StringAssert.Contains("AT+CMGR=304", Main_form.TextBox2.Text)
    End Sub

    <Test>
    Public Sub A_Module_That_Does_Not_Answer_Times_Out()
        ' The silent port takes everything and answers nothing; the SMS read and the phone book
        ' read each time out with their own message.
        Connect(Silent_port)
        Assert.AreEqual({"Module not responding"}, Click(Main_form.Button9))
        Assert.AreEqual({"Time out- GSM module does not respond"}, Click(Main_form.Button4))
    End Sub
End Class
