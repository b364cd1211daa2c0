Imports System.Reflection

<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>

''' <summary>
''' What the tests share: the repository's folders, the stand-in simulator's registration, access
''' to a form's private controls and handlers, and answers to the message boxes a job shows.
''' </summary>
Friend Module TestSupport

    Friend Function RepoRoot() As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(dir.FullName, "stubs", "sim"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    ''' <summary>
    ''' Registers stubs/sim as the simulator's install, as the start script does.
    ''' </summary>
    Friend Sub UseStandInSimulator()
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\Lockheed Martin\Prepar3D v2", "AppPath", Path.Combine(RepoRoot(), "stubs", "sim"))
    End Sub

    Friend Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).GetValue(target)
    End Function

    Friend Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Clicks a list at x, y as the mouse does (down, then up): a left click opens a cell's editor.
    ''' </summary>
    Friend Sub ClickList(ByVal list As ListView, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim click As New MouseEventArgs(button, 1, x, y, 0)
        GetType(ListView).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list, {click})
        GetType(ListView).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list, {click})
    End Sub

    ''' <summary>
    ''' Clicks the button with the given text on each message box that opens while the returned
    ''' timer runs, and records the boxes' texts. Dispose the timer when the job is done.
    ''' </summary>
    Friend Function AnswerDialogs(ByVal buttonText As String, ByVal seen As List(Of String)) As Timer
        Dim answerer As New Timer With {.Interval = 100}
        AddHandler answerer.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If frm.GetType().Name = "MessageBoxForm" Then
                        Dim button As Button = FindButton(frm, buttonText)
                        If button IsNot Nothing Then
                            seen.Add(frm.Text & ": " & GetField(frm, "msgbox_text").ToString())
                            button.PerformClick()
                        End If
                    End If
                Next
            End Sub
        answerer.Start()
        Return answerer
    End Function

    ''' <summary>
    ''' Picks the given file in the file dialog that opens while the returned timer runs (Mono's
    ''' dialog form, its owner's file name box and its Open or Save button). Mono's dialog opens on
    ''' the desktop folder and stops on a message box where that folder is missing.
    ''' </summary>
    Friend Function AnswerFileDialog(ByVal fileName As String) As Timer
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Dim answerer As New Timer With {.Interval = 100}
        AddHandler answerer.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If frm.GetType().Name = "DialogForm" AndAlso frm.Visible Then
                        answerer.Stop()
                        Dim dialog As Object = GetField(frm, "owner")
                        CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), ComboBox).Text = fileName
                        CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog), Button).PerformClick()
                    End If
                Next
            End Sub
        answerer.Start()
        Return answerer
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return CType(child, Button)
            Dim inner As Button = FindButton(child, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module
