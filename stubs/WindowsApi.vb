' Stand-in for kernel32's profile functions (GetPrivateProfileString, WritePrivateProfileString) and the user32 calls (SendMessage LVM_GETSUBITEMRECT, GetWindowLong, SetWindowLong, FindWindow, FindWindowEx), which Mono lacks.
Imports System.IO
Imports System.Text

Namespace WinApiStandIn

    ''' <summary>
    ''' INI text files: section and key names match case-insensitively, values are trimmed, and
    ''' lines starting with ';' are comments.
    ''' </summary>
    Public Class Kernel32

        ''' <summary>
        ''' Copies the value (or the default when the file, section or key is missing) cut to
        ''' size - 1 characters, and returns the characters copied.
        ''' </summary>
        Public Shared Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal returnedString As StringBuilder, ByVal size As Integer, ByVal fileName As String) As Integer
            Dim value As String = If(defaultValue, "")
            Dim lines As List(Of String) = ReadLines(fileName)
            Dim s As Integer = FindSection(lines, section)
            If s >= 0 Then
                Dim k As Integer = FindKey(lines, s, key)
                If k >= 0 Then value = lines(k).Substring(lines(k).IndexOf("="c) + 1).Trim()
            End If
            If value.Length > size - 1 Then value = value.Substring(0, Math.Max(size - 1, 0))
            returnedString.Length = 0
            returnedString.Append(value)
            Return value.Length
        End Function

        ''' <summary>
        ''' The key (0, a null pointer) is left out: copies the key names of the section.
        ''' </summary>
        Public Shared Function GetPrivateProfileString(ByVal section As String, ByVal key As Integer, ByVal defaultValue As String, ByVal returnedBytes As Byte(), ByVal size As Integer, ByVal fileName As String) As Integer
            Dim names As New List(Of String)
            Dim lines As List(Of String) = ReadLines(fileName)
            Dim s As Integer = FindSection(lines, section)
            If s >= 0 Then
                For i As Integer = s + 1 To SectionEnd(lines, s) - 1
                    If KeyName(lines(i)) IsNot Nothing Then names.Add(KeyName(lines(i)))
                Next
            End If
            Return CopyList(names, returnedBytes, size)
        End Function

        ''' <summary>
        ''' The section (0, a null pointer) is left out: copies the section names of the file.
        ''' </summary>
        Public Shared Function GetPrivateProfileString(ByVal section As Integer, ByVal key As String, ByVal defaultValue As String, ByVal returnedBytes As Byte(), ByVal size As Integer, ByVal fileName As String) As Integer
            Dim names As New List(Of String)
            For Each line As String In ReadLines(fileName)
                If SectionName(line) IsNot Nothing Then names.Add(SectionName(line))
            Next
            Return CopyList(names, returnedBytes, size)
        End Function

        ''' <summary>
        ''' Creates the file or the section as needed and replaces or adds the key; a key of
        ''' Nothing deletes the section and a value of Nothing deletes the key. Other lines stay.
        ''' </summary>
        Public Shared Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Boolean
            If section Is Nothing Then Return False
            Dim path As String = MapPath(fileName)
            Dim text As String = If(File.Exists(path), File.ReadAllText(path, Encoding.Default), "")
            Dim nl As String = If(text.Contains(vbLf) AndAlso Not text.Contains(vbCrLf), vbLf, vbCrLf)
            Dim lines As New List(Of String)(text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None))
            Dim s As Integer = FindSection(lines, section)
            If s < 0 Then
                If key Is Nothing OrElse value Is Nothing Then Return True
                lines.InsertRange(If(lines(lines.Count - 1) = "", lines.Count - 1, lines.Count), {"[" & section & "]", key & "=" & value})
            ElseIf key Is Nothing Then
                lines.RemoveRange(s, SectionEnd(lines, s) - s)
            Else
                Dim k As Integer = FindKey(lines, s, key)
                If value Is Nothing Then
                    If k >= 0 Then lines.RemoveAt(k)
                ElseIf k >= 0 Then
                    lines(k) = key & "=" & value
                Else
                    ' After the section's last non-blank line.
                    k = SectionEnd(lines, s) - 1
                    While k > s AndAlso lines(k).Trim() = ""
                        k -= 1
                    End While
                    lines.Insert(k + 1, key & "=" & value)
                End If
            End If
            Try
                File.WriteAllBytes(path, Encoding.Default.GetBytes(String.Join(nl, lines)))
            Catch ex As IOException
                Return False
            Catch ex As UnauthorizedAccessException
                Return False
            End Try
            Return True
        End Function

        ' Windows takes backslashes as separators.
        Private Shared Function MapPath(ByVal fileName As String) As String
            Return fileName.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        Private Shared Function ReadLines(ByVal fileName As String) As List(Of String)
            If Not File.Exists(MapPath(fileName)) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(MapPath(fileName), Encoding.Default))
        End Function

        Private Shared Function SectionName(ByVal line As String) As String
            Dim t As String = line.Trim()
            If Not t.StartsWith("[") Then Return Nothing
            Dim e As Integer = t.IndexOf("]"c)
            Return If(e < 0, t.Substring(1), t.Substring(1, e - 1)).Trim()
        End Function

        Private Shared Function KeyName(ByVal line As String) As String
            Dim t As String = line.Trim()
            If t.StartsWith(";") OrElse t.StartsWith("[") OrElse t.IndexOf("="c) < 0 Then Return Nothing
            Return t.Substring(0, t.IndexOf("="c)).Trim()
        End Function

        ' The index of the section's header line, or -1.
        Private Shared Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
            For i As Integer = 0 To lines.Count - 1
                If String.Equals(SectionName(lines(i)), section, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' The index of the next header line after s, or the line count.
        Private Shared Function SectionEnd(ByVal lines As List(Of String), ByVal s As Integer) As Integer
            Dim i As Integer = s + 1
            While i < lines.Count AndAlso SectionName(lines(i)) Is Nothing
                i += 1
            End While
            Return i
        End Function

        ' The index of the key's line in the section whose header is at s, or -1.
        Private Shared Function FindKey(ByVal lines As List(Of String), ByVal s As Integer, ByVal key As String) As Integer
            For i As Integer = s + 1 To SectionEnd(lines, s) - 1
                If String.Equals(KeyName(lines(i)), key, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Writes the names NUL-separated with a final extra NUL and returns the length without
        ''' that final NUL; when they do not fit, the list is cut, ends in two NULs, and the
        ''' result is size - 2.
        ''' </summary>
        Private Shared Function CopyList(ByVal names As List(Of String), ByVal buffer As Byte(), ByVal size As Integer) As Integer
            If size < 2 Then Return 0
            Dim list As Byte() = Encoding.Default.GetBytes(String.Concat(names.Select(Function(n) n & vbNullChar)))
            If list.Length + 1 <= size Then
                Array.Copy(list, buffer, list.Length)
                buffer(list.Length) = 0
                Return list.Length
            End If
            Array.Copy(list, buffer, size - 2)
            buffer(size - 2) = 0
            buffer(size - 1) = 0
            Return size - 2
        End Function

    End Class

    Public Class User32

        Private Const LVM_GETSUBITEMRECT As Integer = &H1000 + 56

        Private Shared ReadOnly windowLongs As New Dictionary(Of Tuple(Of Integer, Integer), Integer)

        ''' <summary>
        ''' LVM_GETSUBITEMRECT only: wParam is the item index, and lParam's RECT comes as its four
        ''' fields, Top holding the subitem index and Left the LVIR_ code (every code is answered
        ''' with the subitem's bounds). Subitem 0 is the whole row. Returns 0 when there is no such
        ''' list view, item or subitem.
        ''' </summary>
        Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer) As Integer
            Dim lv As ListView = TryCast(Control.FromHandle(hWnd), ListView)
            If wMsg <> LVM_GETSUBITEMRECT OrElse lv Is Nothing OrElse wParam < 0 OrElse wParam >= lv.Items.Count Then Return 0
            If top < 0 OrElse top >= Math.Max(lv.Columns.Count, 1) Then Return 0
            Dim row As Rectangle = lv.Items(wParam).Bounds
            Dim x As Integer = row.Left
            Dim width As Integer = row.Width
            If top > 0 Then
                ' The columns shown before this one, in display order.
                For Each c As ColumnHeader In lv.Columns
                    If c.DisplayIndex < lv.Columns(top).DisplayIndex Then x += c.Width
                Next
                width = lv.Columns(top).Width
            End If
            left = x
            right = x + width
            top = row.Top
            bottom = row.Bottom
            Return 1
        End Function

        ''' <summary>
        ''' The value last set for this window and index, 0 before any.
        ''' </summary>
        Public Shared Function GetWindowLong(ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer
            Dim value As Integer = 0
            windowLongs.TryGetValue(Tuple.Create(hWnd, nIndex), value)
            Return value
        End Function

        ''' <summary>
        ''' Stores the value and returns the previous one.
        ''' </summary>
        Public Shared Function SetWindowLong(ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
            Dim previous As Integer = GetWindowLong(hWnd, nIndex)
            windowLongs(Tuple.Create(hWnd, nIndex)) = dwNewLong
            Return previous
        End Function

        ''' <summary>
        ''' The first of the process's open top-level forms with that title (any title when
        ''' Nothing), or 0; the class name is ignored.
        ''' </summary>
        Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
            Return FindWindowEx(IntPtr.Zero, IntPtr.Zero, lpClassName, lpWindowName).ToInt32()
        End Function

        ''' <summary>
        ''' Looks among the open top-level forms (parent zero) or the parent's child controls, after
        ''' hwndChildAfter when given, for that title; the class name is ignored.
        ''' </summary>
        Public Shared Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
            Dim windows As New List(Of Control)
            If hwndParent = IntPtr.Zero Then
                windows.AddRange(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.TopLevel))
            ElseIf Control.FromHandle(hwndParent) IsNot Nothing Then
                windows.AddRange(Control.FromHandle(hwndParent).Controls.Cast(Of Control)())
            End If
            Dim after As Boolean = hwndChildAfter = IntPtr.Zero
            For Each w As Control In windows.Where(Function(c) c.IsHandleCreated)
                If after AndAlso (lpszWindow Is Nothing OrElse w.Text = lpszWindow) Then Return w.Handle
                If w.Handle = hwndChildAfter Then after = True
            Next
            Return IntPtr.Zero
        End Function

    End Class

End Namespace
