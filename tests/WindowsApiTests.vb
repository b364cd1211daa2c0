Imports System.Drawing

''' <summary>
''' INI files and list cell editing, which go through the stand-ins of the Windows API calls.
''' </summary>
Public Class WindowsApiTests

    Private Shared Function TempFile(ByVal text As String) As String
        ' Each call writes a uniquely named file in the temp folder, so tests never share a
        ' config.
        Dim filePath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".cfg")
        File.WriteAllText(filePath, text)
        Return filePath
    End Function

    <Fact>
    Public Sub IniFileReadsSectionsKeysAndValuesOfASimCfg()
        ' The sample mixes a blank line, a ';' comment line and a key with spaces around '=' and a
        ' trailing space.
        Dim cfg As New IniFile(TempFile("[fltsim.0]" & vbCrLf & "title=Supply Truck" & vbCrLf & "model=desert" & vbCrLf & vbCrLf &
                                        "; a comment" & vbCrLf & "[DesignSpecs]" & vbCrLf & "max_speed_mph = 40 " & vbCrLf))

        ' Neither the comment nor the blank line shows up as a section.
        Assert.Equal({"fltsim.0", "DesignSpecs"}, cfg.GetSections())
        Assert.Equal({"title", "model"}, cfg.GetKeys("fltsim.0"))
        Assert.Equal("Supply Truck", cfg.GetValue("fltsim.0", "title"))
        ' Section and key lookups ignore case, and the value is trimmed from " 40 " to "40".
        Assert.Equal("40", cfg.GetValue("designspecs", "MAX_SPEED_MPH"))
        ' A missing key, a missing section and a missing file all give an empty string, not an
        ' error.
        Assert.Equal("", cfg.GetValue("fltsim.0", "texture"))
        Assert.Equal("", cfg.GetValue("fltsim.9", "title"))
        Assert.Equal("", New IniFile(Path.Combine(Path.GetTempPath(), "missing.cfg")).GetValue("a", "b"))
    End Sub

    <Fact>
    Public Sub IniFileListsGrowPastTheFirstBuffer()
        ' 60 section names of 12 characters need more than the first 500-byte buffer.
        Dim names As String() = Enumerable.Range(0, 60).Select(Function(i) "section_" & i.ToString("0000")).ToArray()
        ' A 600-character value also overflows a 500-byte buffer, so value reads must grow as well
        ' as the section list.
        Dim longValue As New String("x"c, 600)
        Dim cfg As New IniFile(TempFile(String.Join(vbCrLf, names.Select(Function(n) "[" & n & "]" & vbCrLf & "key=" & longValue)) & vbCrLf))

        Assert.Equal(names, cfg.GetSections())
        Assert.Equal(longValue, cfg.GetValue("section_0059", "key"))
    End Sub

    <Fact>
    Public Sub ConfigValuesAreWrittenAndReadBackKeepingTheRestOfTheFile()
        Dim configPath As String = TempFile("; settings" & vbCrLf & "[Mode]" & vbCrLf & "Current=Single" & vbCrLf)
        Dim config As New IniFile(configPath)

        ' The three writes update an existing key, add a key to an existing section and create a
        ' new section.
        config.WriteValue("Mode", "Current", "Client")
        config.WriteValue("Mode", "AskAgain", "false")
        config.WriteValue("HTTPClient", "IP", "127.0.0.1")

        Dim reread As New IniFile(configPath)
        Assert.Equal("Client", reread.GetValue("Mode", "Current"))
        Assert.Equal("false", reread.GetValue("Mode", "AskAgain"))
        Assert.Equal("127.0.0.1", reread.GetValue("HTTPClient", "IP"))
        ' The leading comment line survives the rewrites.
        Assert.StartsWith("; settings", File.ReadAllText(configPath))
        ' Existing sections keep their place and the new section is appended after them.
        Assert.Equal({"Mode", "HTTPClient"}, reread.GetSections())
    End Sub

    <Fact>
    Public Sub ListCellOpensItsEditorOnAClickAndTakesTheTypedValueOnEnter()
        Using frm As New Form With {.Size = New Size(500, 300)}
            Dim list As New EditableListView With {.View = View.Details, .FullRowSelect = True, .Size = New Size(400, 200)}
            list.Columns.Add("ID", 30)
            list.Columns.Add("Vehicle", 150)
            list.Columns.Add("Speed", 60)
            list.FullRowEdit = True
            list.AssignTextBoxType(-1, 2)
            ' The row has only two cells, so it has no Speed cell yet.
            list.Items.Add(New ListViewItem({"1", "Supply Truck"}))
            frm.Controls.Add(list)
            frm.Show()
            ' Pumping messages lets the list create its handle and lay out the rows, so the cell
            ' bounds read next are real.
            Application.DoEvents()

            Dim editor As TextBox = CType(GetField(list, "txtEditor"), TextBox)
            Dim vehicleCell As Rectangle = list.Items(0).SubItems(1).Bounds
            ClickAt(list, New Point(vehicleCell.Left + 5, vehicleCell.Top + 5))
            Assert.False(editor.Visible)

            ' The Speed cell is missing from the row: full row editing adds it before the editor opens.
            Dim speedLeft As Integer = list.Columns(0).Width + list.Columns(1).Width
            ClickAt(list, New Point(speedLeft + 10, vehicleCell.Top + 5))
            Assert.True(editor.Visible)
            ' The editor's left edge lines up with the column: 30 + 150 = 180 pixels.
            Assert.Equal(speedLeft, editor.Left)

            editor.Text = "42"
            ' A carriage return key press commits the typed text into the cell and hides the
            ' editor.
            CallPrivate(editor, "OnKeyPress", New KeyPressEventArgs(ControlChars.Cr))
            Assert.Equal("42", list.Items(0).SubItems(2).Text)
            Assert.False(editor.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Like ClickList in the shared helpers, it sends mouse down then up, but it calls the handlers
    ''' through CallPrivate on the list's own type.
    ''' </summary>
    Private Shared Sub ClickAt(ByVal list As EditableListView, ByVal p As Point)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)
        CallPrivate(list, "OnMouseDown", args)
        CallPrivate(list, "OnMouseUp", args)
    End Sub

End Class
