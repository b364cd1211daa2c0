''' <summary>
''' The start path and the main window's own jobs: the list of the simulator's objects, the play
''' mode dialog and quitting.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainStartListsSimObjectTitlesAndArchivesDownloads()
        UseStandInSimulator()
        Dim download As String = Path.Combine(Application.StartupPath, "Files", "Download")
        Directory.CreateDirectory(download)
        File.WriteAllText(Path.Combine(download, "Mission1.zip"), "zip")

        ' Constructing and disposing Main, without showing it, is enough to write listobj.txt and
        ' archive the downloads.
        Using New Main()
        End Using

        Dim titles As String() = File.ReadAllLines(Path.Combine(Application.StartupPath, "listobj.txt"))
        ' The first three titles are the boats and the next three the ground vehicles; the order
        ' inside each group isn't fixed, so each group is sorted ordinally before comparing.
        Assert.Equal({"CVN68 Nimitz", "Cargo Ship", "Patrol Boat"}, titles.Take(3).OrderBy(Function(t) t, StringComparer.Ordinal))
        Assert.Equal({"Light Tank", "Supply Truck", "Supply Truck Desert"}, titles.Skip(3).OrderBy(Function(t) t, StringComparer.Ordinal))
        ' PlannerData.ObjectList holds the same titles in the same order as the file.
        Assert.Equal(titles, PlannerData.ObjectList.Cast(Of String)())
        Assert.False(File.Exists(Path.Combine(download, "Mission1.zip")))
        Assert.True(File.Exists(Path.Combine(download, "Archive", "Mission1.zip")))
    End Sub

    <Fact>
    Public Sub ModeDialogFirstShowsSingleThenValidateWritesServerAndSingleSettings()
        Dim configPath As String = Path.Combine(Application.StartupPath, "config.ini")
        ' With no config file, the dialog sees a first start.
        File.Delete(configPath)
        Dim config As New IniFile(configPath)
        Dim value = Function(section As String, key As String) config.GetValue(section, key).ToString()

        Dim server As New frmMode()
        server.Show()
        ' A first start: Single, the mode Validate would save, is ticked and its settings hidden.
        Assert.Equal({False, False, True}, {"radioButton1", "radioButton2", "radioButton3"}.Select(Function(b) CType(GetField(server, b), RadioButton).Checked))
        Assert.False(CType(GetField(server, "groupBox1"), GroupBox).Visible)
        CallPrivate(server, "radioButton1_Click", server, EventArgs.Empty)
        CType(GetField(server, "textBox4"), TextBox).Text = "10.0.0.5"
        CType(GetField(server, "textBox2"), TextBox).Text = "8080"
        CType(GetField(server, "textBox1"), TextBox).Text = "8090"
        ' Ticking checkBox1 is what leads to AskAgain being saved as false.
        CType(GetField(server, "checkBox1"), CheckBox).Checked = True
        CallPrivate(server, "btnValidate_Click", server, EventArgs.Empty)

        Assert.Equal("Server", PlannerData.PlayMode)
        Assert.Equal("Server", value("Mode", "Current"))
        Assert.Equal("false", value("Mode", "AskAgain"))
        Assert.Equal({"true", "10.0.0.5", "8080"}, {value("HTTPServer", "Active"), value("HTTPServer", "IP"), value("HTTPServer", "Port")})
        Assert.Equal({"true", "10.0.0.5", "8090"}, {value("CCPServer", "Active"), value("CCPServer", "IP"), value("CCPServer", "Port")})
        ' Choosing Server still writes both client sections, marked inactive.
        Assert.Equal({"false", "false"}, {value("HTTPClient", "Active"), value("CCPClient", "Active")})

        Dim alone As New frmMode()
        alone.Show()
        ' radioButton3 is Single; validating it rewrites all four services as inactive in the same
        ' file the first dialog wrote.
        CallPrivate(alone, "radioButton3_Click", alone, EventArgs.Empty)
        CallPrivate(alone, "btnValidate_Click", alone, EventArgs.Empty)

        Assert.Equal("Single", PlannerData.PlayMode)
        Assert.Equal("Single", value("Mode", "Current"))
        Assert.Equal({"false", "false", "false", "false"}, {value("HTTPServer", "Active"), value("CCPServer", "Active"), value("HTTPClient", "Active"), value("CCPClient", "Active")})
    End Sub

    <Fact>
    Public Sub StartWithoutTheModeDialogTakesTheSavedMode()
        UseStandInSimulator()
        ' The saved mode is Single with AskAgain false, so Main_Load should take the mode from the
        ' file and not open the dialog.
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"), "[Mode]" & vbCrLf & "Current=Single" & vbCrLf & "AskAgain=false" & vbCrLf)
        PlannerData.PlayMode = ""
        Dim seen As New List(Of String)
        Using main As New Main()
            ' One answerer clicks No on a yes/no box and the other OK on a plain box; only the
            ' launch question is expected to appear.
            Using no = AnswerDialogs("No", seen), ok = AnswerDialogs("OK", seen)
                CallPrivate(main, "Main_Load", main, EventArgs.Empty)
            End Using
        End Using
        Assert.Equal("Single", PlannerData.PlayMode)
        ' In Single mode no clock synchronisation is tried, so the launch prompt is the only message.
        Assert.Equal({"Launch Prepar3D: Prepar3D seems not running. Do you want to launch it ?"}, seen)
    End Sub

    <Fact>
    Public Sub QuitAsksAndOnlyYesEmptiesTmp()
        UseStandInSimulator()
        Dim seen As New List(Of String)
        Using main As New Main()
            Dim convoy As String = Path.Combine(Application.StartupPath, "tmp", "Convoy1.oob.xml")
            ' A file left in tmp shows whether a quit empties that folder.
            File.WriteAllText(convoy, "<groundUnits />")

            ' A screen that refused to close has cancelled the quit: no question, tmp kept.
            Dim refused As New FormClosingEventArgs(CloseReason.UserClosing, True)
            Using AnswerDialogs("Yes", seen)
                ' Cancel is already true, so the handler asks nothing and leaves tmp alone.
                CallPrivate(main, "Main_FormClosing", main, refused)
            End Using
            Assert.True(refused.Cancel)
            Assert.True(File.Exists(convoy))

            Dim keep As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Using AnswerDialogs("No", seen)
                ' Answering No sets Cancel to true and keeps the file.
                CallPrivate(main, "Main_FormClosing", main, keep)
            End Using
            Assert.True(keep.Cancel)
            Assert.True(File.Exists(convoy))

            Dim quit As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Using AnswerDialogs("Yes", seen)
                ' Answering Yes leaves Cancel false and deletes every file in tmp.
                CallPrivate(main, "Main_FormClosing", main, quit)
            End Using
            Assert.False(quit.Cancel)
            Assert.Empty(Directory.GetFiles(Path.Combine(Application.StartupPath, "tmp")))
        End Using
        ' Two prompts: one each for the No and Yes closes, none for the close that was already
        ' cancelled.
        Assert.Equal({"Confirm: Are you sure you want to quit ?", "Confirm: Are you sure you want to quit ?"}, seen)
    End Sub

End Class
