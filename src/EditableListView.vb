' Extends ListView so that clicking a cell in Details view with FullRowSelect opens an editor over
' it: a text box, a time mask box or a drop-down, chosen by the type assigned to that cell's row
' and column. A left press sets IsMouseDown. The following mouse up, or a double click, locates
' the cell through the native sub-item rectangle message, which sets the shared rowIndex and
' columnIndex, and the matching editor is sized to the cell and shown. Editors write back to that
' sub-item when they lose focus, on Enter or on selection, guarded by the same indices. A right
' click commits pending edits and shows a delete or reorder menu chosen by the first column's
' header text.
Imports System.Runtime.InteropServices

''' <summary>
''' Operates list view cell editing for the planner lists
''' </summary>
Public Class EditableListView
    Inherits ListView

    ''' <summary>
    ''' Only compared in MoveSelectedItems; the -1 and 1 values are never used arithmetically.
    ''' </summary>
    Private Enum Direction As Integer
        Up = -1
        Down = 1
    End Enum

#Region "RECT STRUCTURE"
    ''' <summary>
    ''' Mirrors the Win32 RECT layout; inside this class the name hides System.Drawing.Rectangle, so
    ''' every Rectangle used here is this structure.
    ''' </summary>
    Friend Structure Rectangle
        Dim Left As Int32
        Dim Top As Int32
        Dim Right As Int32
        Dim bottom As Int32
    End Structure

#End Region

#Region "API DLL"

    Friend Class User32

        Public Const LVM_FIRST As Integer = &H1000     ' List messages
        Public Const LVM_GETSUBITEMRECT As Integer = (LVM_FIRST + 56)
        Public Const LVIR_BOUNDS As Integer = 0

        Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Int32, ByVal wParam As Int32, ByRef lParam As Rectangle) As Integer
            Return WinApiStandIn.User32.SendMessage(hWnd, wMsg, wParam, lParam.Left, lParam.Top, lParam.Right, lParam.bottom)
        End Function

    End Class
#End Region

#Region "Cell position"

    ''' <summary>
    ''' Key type for fieldType, where an Item or SubItem of -1 acts as a wildcard in GetPosition. It
    ''' does not override Equals or GetHashCode, so the Hashtable compares keys by reference and
    ''' each Assign call adds a separate key, even for coordinates already assigned.
    ''' </summary>
    Friend Class Position
        Public ReadOnly Item As Integer
        Public ReadOnly SubItem As Integer

        Public Sub New(ByVal itemIndex As Integer, ByVal subItemIndex As Integer)
            Item = itemIndex
            SubItem = subItemIndex
        End Sub
    End Class

#End Region

#Region "Variable declarations"
    Private CMS As ContextMenuStrip
    Private CMSConvoys As ContextMenuStrip
    Private FullRowEditMode As Boolean
    Private comboHideOnSelectMode As Boolean
    ''' <summary>
    ''' Set by a press in OnMouseDown and cleared once OpenCellEditor acts, so a mouse up with no
    ''' preceding press on this list opens nothing.
    ''' </summary>
    Private IsMouseDown As Boolean

    Private mtbEditor As MaskedTextBox
    Private txtEditor As TextBox
    Private cboEditor As ComboBox
    Private dtpEditor As DateTimePicker
    Private components As System.ComponentModel.IContainer

    Public WriteOnly Property FullRowEdit As Boolean
        ' Turns on or off full row editing (missing sub items are added to the whole row)
        Set(ByVal fre As Boolean)
            FullRowEditMode = fre

        End Set
    End Property

    Private doubleClickMode As Boolean

    Public WriteOnly Property DoubleClickActivation As Boolean
        ' Opens the cell editor on a double click instead of the mouse up.
        Set(ByVal activate As Boolean)
            doubleClickMode = activate
        End Set
    End Property

    Public WriteOnly Property ComboHideOnSelect As Boolean
        ' Turns on or off hiding the combo box once a value has been selected.
        Set(ByVal hideOnSelect As Boolean)
            comboHideOnSelectMode = hideOnSelect
        End Set
    End Property

    ''' <summary>
    ''' Cell text as the text editor opened it, compared on commit to detect a rename of a Convoy
    ''' row.
    ''' </summary>
    Public grOldValue As String = ""
    ''' <summary>
    ''' Set by GetSubItemRect and read by every editor handler to know which cell to write; -1 means
    ''' no cell.
    ''' </summary>
    Private rowIndex As Integer = -1
    Private columnIndex As Integer = -1
    ''' <summary>
    ''' Maps Position keys either to the string tag "textboxtype" or "maskedtextboxtype", or to a
    ''' StringCollection of combo choices.
    ''' </summary>
    Private fieldType As New Hashtable()
#End Region

#Region "Initialization"
    Public Sub New()
        InitializeComponent()
        ' Instantiates Context Menu
        CMS.Items.Add("Delete", Nothing, AddressOf DeleteWayPoint)
        CMS.Items.Add("Move Up", Nothing, AddressOf UpWayPoint)
        CMS.Items.Add("Move Down", Nothing, AddressOf DownWayPoint)
        CMSConvoys.Items.Add("Delete", Nothing, AddressOf DeleteConvoy)
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mtbEditor = New System.Windows.Forms.MaskedTextBox()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.cboEditor = New System.Windows.Forms.ComboBox()
        Me.dtpEditor = New System.Windows.Forms.DateTimePicker()
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMSConvoys = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuspendLayout()
        '
        'maskedTextBox
        '
        Me.mtbEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mtbEditor.Location = New System.Drawing.Point(0, 0)
        Me.mtbEditor.Mask = "00:00:00"
        Me.mtbEditor.Name = "maskedTextBox"
        Me.mtbEditor.Size = New System.Drawing.Size(100, 20)
        Me.mtbEditor.TabIndex = 0
        Me.mtbEditor.Visible = False
        AddHandler Me.mtbEditor.Leave, New System.EventHandler(AddressOf MaskedChangeTextHandler)
        '
        'textBox
        '
        Me.txtEditor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEditor.Location = New System.Drawing.Point(0, 0)
        Me.txtEditor.Name = "textBox"
        Me.txtEditor.Size = New System.Drawing.Size(100, 20)
        Me.txtEditor.TabIndex = 0
        Me.txtEditor.Visible = False
        AddHandler Me.txtEditor.Leave, New System.EventHandler(AddressOf TextBoxChangeTextHandler)
        AddHandler Me.txtEditor.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf TextBoxChangeText)
        '
        'combo
        '
        Me.cboEditor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboEditor.FormattingEnabled = True
        Me.cboEditor.Location = New System.Drawing.Point(0, 0)
        Me.cboEditor.Name = "combo"
        Me.cboEditor.Size = New System.Drawing.Size(121, 21)
        Me.cboEditor.TabIndex = 0
        Me.cboEditor.Visible = False
        AddHandler Me.cboEditor.SelectedIndexChanged, New System.EventHandler(AddressOf ComboSelectedIndexChangedHandler)
        '
        'dateTimePicker
        '
        Me.dtpEditor.Location = New System.Drawing.Point(0, 0)
        Me.dtpEditor.Name = "dateTimePicker"
        Me.dtpEditor.Size = New System.Drawing.Size(200, 20)
        Me.dtpEditor.TabIndex = 0
        Me.dtpEditor.Visible = False
        '
        'CMS
        '
        Me.CMS.Name = "CMS"
        Me.CMS.Size = New System.Drawing.Size(61, 4)
        '
        'CMSConvoys
        '
        Me.CMSConvoys.Name = "CMS"
        Me.CMSConvoys.Size = New System.Drawing.Size(61, 4)
        '
        'EditableListView
        '
        Me.Controls.Add(Me.txtEditor)
        Me.Controls.Add(Me.cboEditor)
        Me.Controls.Add(Me.mtbEditor)
        Me.Controls.Add(Me.dtpEditor)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

#Region "Sub Items Location function"

    ''' <summary>
    ''' Finds the column under p by asking for each sub-item's bounds from left to right; a point
    ''' left of sub-item 1 lies in column 0, whose bounds this message does not report. With column
    ''' widths 50, 80 and 60, x = 30 stops at i = 0 with column 0, and x = 100 falls in 50..130 and
    ''' gives column 1. If no item is under p or nothing matches, both indices stay -1 and the last
    ''' queried rectangle is returned.
    ''' </summary>
    Private Function GetSubItemRect(ByVal p As Point) As Rectangle
        Dim retval As New Rectangle()
        rowIndex = -1
        columnIndex = -1
        Dim itm As ListViewItem = GetItemAt(p.X, p.Y)
        If itm IsNot Nothing Then
            For i As Integer = 0 To Me.Columns.Count - 1
                ' Top carries the one-based sub-item index and Left the LVIR_BOUNDS flag, as the
                ' message expects; both are reset each pass because a successful call replaces
                ' them with the bounds.
                retval.Top = i + 1
                retval.Left = 0
                Try
                    Dim n As Integer = User32.SendMessage(Me.Handle, User32.LVM_GETSUBITEMRECT, itm.Index, retval)
                    If n <> 0 Then
                        If p.X < retval.Left Then
                            rowIndex = itm.Index
                            columnIndex = 0
                            Exit For
                        ElseIf p.X >= retval.Left And p.X <= retval.Right Then
                            rowIndex = itm.Index
                            columnIndex = i + 1
                            Exit For
                        End If
                    Else
                        ' A failed query is logged below and the scan moves on to the next column.
                        Throw New System.ComponentModel.Win32Exception()
                    End If
                Catch ex As System.ComponentModel.Win32Exception
                    Trace.WriteLine(String.Format("Exception while getting subitem rect, {0}", ex.Message))
                End Try
            Next
        End If
        Return retval
    End Function

#End Region

#Region "Localize Event Handlers and correpsonding kind of control to column (return value from control ( text))"

    ''' <summary>
    ''' Item or subItem may be -1 to match any row or any column, since GetPosition treats -1 as a
    ''' wildcard.
    ''' </summary>
    Public Sub AssignTextBoxType(ByVal item As Integer, ByVal subItem As Integer)
        fieldType(New Position(item, subItem)) = "textboxtype"
    End Sub

    Public Sub AssignMaskedType(ByVal item As Integer, ByVal subItem As Integer)
        fieldType(New Position(item, subItem)) = "maskedtextboxtype"
    End Sub

    Public Sub AssignComboType(ByVal item As Integer, ByVal subItem As Integer, ByVal sc As Specialized.StringCollection)
        fieldType(New Position(item, subItem)) = sc
    End Sub

    ''' <summary>
    ''' Wraps the array into a StringCollection; a null array makes AddRange throw, which is logged
    ''' and leaves the cell unassigned.
    ''' </summary>
    Public Sub AssignComboType(ByVal item As Integer, ByVal subItem As Integer, ByVal array As String())
        Try
            Dim sc As New Specialized.StringCollection()
            sc.AddRange(array)
            AssignComboType(item, subItem, sc)
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try
    End Sub

#End Region

#Region "Controls Visible and positionning"

    ''' <summary>
    ''' Refills the choices each time, shows the cell's current text and widens the drop-down to the
    ''' longest choice. An ArgumentOutOfRangeException from a missing row or sub-item stops before
    ''' Show, so no editor appears.
    ''' </summary>
    Private Sub ShowAndLocateCombo(ByVal p As Point, ByVal s As Size, ByVal sc As Specialized.StringCollection)
        Try
            cboEditor.Size = s
            cboEditor.Location = p
            cboEditor.Items.Clear()
            For Each mystring As String In sc
                cboEditor.Items.Add(mystring)
            Next
            cboEditor.Text = Me.Items(rowIndex).SubItems(columnIndex).Text
            cboEditor.DropDownWidth = ComboWidth(sc)
            cboEditor.Show()
            StackOnTop(cboEditor)
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    Private Sub ShowAndLocateTextBox(ByVal p As Point, ByVal s As Size)
        Try
            txtEditor.Size = s
            txtEditor.Location = p
            txtEditor.Text = Me.Items(rowIndex).SubItems(columnIndex).Text
            ' Only the text editor records the value it opened with, since only its commit handles
            ' renaming.
            Me.grOldValue = txtEditor.Text
            txtEditor.Show()
            StackOnTop(txtEditor)
            txtEditor.Focus()
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    Private Sub ShowAndLocateMaskedBox(ByVal p As Point, ByVal s As Size)
        Try
            mtbEditor.Size = s
            mtbEditor.Location = p
            mtbEditor.Text = Me.Items(rowIndex).SubItems(columnIndex).Text
            mtbEditor.Show()
            StackOnTop(mtbEditor)
            mtbEditor.Focus()
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    ''' <summary>
    ''' Under Mono a child window made after the list's own header and item windows lies below
    ''' them; adding it again stacks it on top.
    ''' </summary>
    Private Sub StackOnTop(ByVal editor As Control)
        Controls.Remove(editor)
        Controls.Add(editor)
    End Sub

#End Region

#Region "Mouse events handling"

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' In double-click mode the mouse up does nothing, leaving IsMouseDown set for
        ' OnMouseDoubleClick.
        If Not doubleClickMode Then OpenCellEditor(e)
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If doubleClickMode Then OpenCellEditor(e)
    End Sub

    ''' <summary>
    ''' Opens an editor only after a press recorded by OnMouseDown, only in Details view with
    ''' FullRowSelect, and only for a cell whose position matches an assigned type.
    ''' </summary>
    Private Sub OpenCellEditor(ByVal e As MouseEventArgs)
        ' The user has clicked the cell, so locate and show the editing control.
        Try
            cboEditor.Visible = False
            txtEditor.Visible = False
            If IsMouseDown Then
                If Me.FullRowSelect Then
                    If View = System.Windows.Forms.View.Details Then
                        ' Cleared first so one press opens at most one editor.
                        IsMouseDown = False
                        ' Determine the clicked item and SubItem index.
                        Dim subItemLoc As Rectangle = GetSubItemRect(New Point(e.X, e.Y))
                        If rowIndex <> -1 AndAlso columnIndex <> -1 Then
                            Dim pos As Position = GetPosition(New Position(rowIndex, columnIndex))
                            If pos IsNot Nothing Then
                                ' The editor covers the full column width and the row's height.
                                Dim suitableSize As New Size(Columns(columnIndex).Width, Me.Items(rowIndex).Bounds.Height)
                                ' Calculate the "real" location.
                                Dim suitableLocation As Point
                                If columnIndex = 0 Then
                                    ' Column 0 starts at x = 0 because the sub-item query only
                                    ' reports columns 1 and up; Top still comes from the last
                                    ' rectangle queried in that row.
                                    suitableLocation = New Point(0, subItemLoc.Top)
                                Else
                                    suitableLocation = New Point(subItemLoc.Left, subItemLoc.Top)
                                End If
                                ' Adds any missing sub-items first so SubItems(columnIndex) exists
                                ' when the editor reads the cell.
                                UpdateColumnAndSubItemCount()

                                ' A StringCollection's ToString returns its type name, so it
                                ' matches neither tag and reaches the combo branch.
                                If Me.fieldType(pos).ToString() = "textboxtype" Then
                                    ShowAndLocateTextBox(suitableLocation, suitableSize)
                                ElseIf Me.fieldType(pos).ToString() = "maskedtextboxtype" Then
                                    ShowAndLocateMaskedBox(suitableLocation, suitableSize)
                                Else
                                    ShowAndLocateCombo(suitableLocation, suitableSize, CType(Me.fieldType(pos), Specialized.StringCollection))
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub UpdateColumnAndSubItemCount()
        Try
            ' Runs only when FullRowEdit is on and pads the row with empty sub-items until it has
            ' one per column; a row with 2 sub-items under 4 columns gains 2.
            While Not Me.Items(rowIndex).SubItems.Count >= Columns.Count AndAlso FullRowEditMode
                Me.Items(rowIndex).SubItems.Add("")
            End While
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Picks the longest choice by character count, not by drawn width, then measures it with the
    ''' list's font; ties keep the earlier entry. An empty collection keeps the combo's current
    ''' width.
    ''' </summary>
    Private Function ComboWidth(ByVal sc As Specialized.StringCollection) As Integer
        If sc.Count = 0 Then
            Return cboEditor.Width
        End If
        Dim longest As String = sc(0)
        For Each mystring As String In sc
            If longest.Length < mystring.Length Then
                longest = mystring
            End If
        Next

        Using g As Graphics = CreateGraphics()
            Return CInt(Fix(g.MeasureString(longest, Font).Width))
        End Using
    End Function

    ''' <summary>
    ''' Scans keys linearly because Position keys compare by reference. A key matches exactly, or
    ''' with -1 standing for any row, any column or both. Hashtable enumeration follows no insertion
    ''' order, so when several keys match, whichever is enumerated first is returned. Nothing comes
    ''' back when no key matches, and then the cell opens no editor.
    ''' </summary>
    Private Function GetPosition(ByVal item As Position) As Position
        ' Matches the SubItem clicked with it's Key in the Hashtable.
        Try
            For Each key As Position In Me.fieldType.Keys
                If key.Item = item.Item AndAlso key.SubItem = item.SubItem Then
                    Return key
                ElseIf key.Item = -1 AndAlso key.SubItem = item.SubItem Then
                    Return key
                ElseIf key.Item = item.Item AndAlso key.SubItem = -1 Then
                    Return key
                ElseIf key.Item = -1 AndAlso key.SubItem = -1 Then
                    Return key
                End If
            Next
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try

        Return Nothing
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Try
            If e.Button = MouseButtons.Right Then
                ' A right click writes a typed value into its own row before any menu acts, and
                ' opens no editor on its release, also when a message box took the last mouse up.
                IsMouseDown = False
                TextBoxChangeTextHandler(txtEditor, e)
                MaskedChangeTextHandler(mtbEditor, e)
                ' The first column's header picks the menu: "ID" gets Delete, Move Up and Move
                ' Down, while "Convoy" gets only Delete, and that only while
                ' PlannerData.SimRunning is false. Any other list, or an empty one, falls through
                ' and is treated like a left press.
                If Items.Count > 0 And Columns(0).Text = "ID" Then
                    CMS.Show(Me, e.Location)
                    Return
                ElseIf Items.Count > 0 And Columns(0).Text = "Convoy" Then
                    If Not PlannerData.SimRunning Then
                        CMSConvoys.Show(Me, e.Location)
                    End If
                    Return
                End If
            End If
            ' Records the press for the next mouse up or double click and closes open text and
            ' combo editors.
            IsMouseDown = True
            txtEditor.Hide()
            cboEditor.Hide()
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try
    End Sub

#End Region

#Region "Individual Event Handlers"

    Private Sub control_leave(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub TextBoxChangeText(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Enter commits through the same path as losing focus.
        If e.KeyChar = ControlChars.Cr Then
            TextBoxChangeTextHandler(sender, e)
        End If
    End Sub

    Private Sub TextBoxChangeTextHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Handles the Leave event of the Text Box, and Enter. A box already hidden was committed.
        Try
            If rowIndex <> -1 AndAlso columnIndex <> -1 AndAlso txtEditor.Visible Then
                Me.Items(rowIndex).SubItems(columnIndex).Text = txtEditor.Text
                ' Hidden before any message box, so a Leave raised while the dialog takes focus
                ' finds the box hidden and does not commit again.
                txtEditor.Hide()
                ' Renaming the first column of a Convoy list renames its file in the tmp folder
                ' beside the executable; changing Alpha to Beta moves Alpha.oob.xml to
                ' Beta.oob.xml.
                If Items.Count > 0 And Columns(0).Text = "Convoy" And columnIndex = 0 Then
                    If Not Me.grOldValue = txtEditor.Text Then
                        Dim strOOBFile As String = System.Windows.Forms.Application.StartupPath & "\tmp\" & txtEditor.Text & ".oob.xml"
                        If IO.File.Exists(strOOBFile) Then
                            ' If the target already exists and the user agrees, it is deleted
                            ' before the move; declining restores the old name in both the cell
                            ' and the box and leaves the files as they were.
                            If MessageBox.Show("File " & strOOBFile & "already exists. Do you want to replace it ?", "Confirm replace", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                IO.File.Delete(strOOBFile)
                                IO.File.Move(System.Windows.Forms.Application.StartupPath & "\tmp\" & Me.grOldValue & ".oob.xml", strOOBFile)
                            Else
                                Me.Items(rowIndex).SubItems(columnIndex).Text = Me.grOldValue
                                txtEditor.Text = Me.grOldValue
                                Exit Sub
                            End If
                        Else
                            IO.File.Move(System.Windows.Forms.Application.StartupPath & "\tmp\" & Me.grOldValue & ".oob.xml", strOOBFile)
                        End If
                        ' Recorded so a later commit of the same text does not move the file
                        ' again.
                        Me.grOldValue = txtEditor.Text
                    End If
                End If
            End If
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub MaskedChangeTextHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Handles the Leave event of the Masked Box. A box already hidden was committed.
        Try
            If rowIndex <> -1 AndAlso columnIndex <> -1 AndAlso mtbEditor.Visible Then
                ' The typed value is written first and overwritten below when it fails the checks.
                Me.Items(rowIndex).SubItems(columnIndex).Text = mtbEditor.Text
                ' A blank or partly filled mask falls back to 00:00:00.
                If mtbEditor.MaskCompleted Then

                    ' With the 00:00:00 mask a complete entry splits into three numeric parts;
                    ' 25:10:00 gives hour 25, which is over 23, so an error box is shown and the
                    ' cell is reset to 00:00:00.
                    Dim strHour As String = mtbEditor.Text
                    Dim hour As String() = strHour.Split(New Char() {":"c})
                    Dim myHour As Integer = Integer.Parse(hour(0).Trim())
                    Dim myMin As Integer = Integer.Parse(hour(1).Trim())
                    Dim mySec As Integer = Integer.Parse(hour(2).Trim())
                    If myHour > 23 Or myMin > 59 Or mySec > 59 Then
                        MessageBox.Show("Error : " & mtbEditor.Text & " is not a correct hour !", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Me.Items(rowIndex).SubItems(columnIndex).Text = "00:00:00"
                    End If
                Else
                    Me.Items(rowIndex).SubItems(columnIndex).Text = "00:00:00"
                End If
                mtbEditor.Hide()
            End If
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try

    End Sub


    Private Sub ComboSelectedIndexChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' Handles the SelectedIndexChanged event of the ComboBox control
        Try
            ' Writes on every selection change; the combo stays open for further choices unless
            ' ComboHideOnSelect is on.
            If rowIndex <> -1 AndAlso columnIndex <> -1 Then
                Me.Items(rowIndex).SubItems(columnIndex).Text = cboEditor.Text
                cboEditor.Visible = Not comboHideOnSelectMode
            End If
        Catch ex As Exception
            Trace.WriteLine(ex.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Removes only the first selected row.
    ''' </summary>
    Private Sub DeleteConvoy(ByVal sender As Object, ByVal e As EventArgs)
        If Me.SelectedItems.Count > 0 Then
            Me.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected row, then renumbers the rows that remain.
    ''' </summary>
    Private Sub DeleteWayPoint(ByVal sender As Object, ByVal e As EventArgs)
        If Me.SelectedItems.Count > 0 Then
            Me.SelectedItems(0).Remove()
        End If
        RecalcIndex()
    End Sub

    Private Sub UpWayPoint(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedItems(Me, Direction.Up)
        RecalcIndex()
    End Sub

    Private Sub DownWayPoint(ByVal sender As Object, ByVal e As EventArgs)
        MoveSelectedItems(Me, Direction.Down)
        RecalcIndex()
    End Sub

    ''' <summary>
    ''' Rewrites column 0 as a one-based position; after deleting the second of three rows, the
    ''' remaining two read 1 and 2.
    ''' </summary>
    Private Sub RecalcIndex()
        For i As Integer = 0 To Me.Items.Count - 1
            Me.Items(i).SubItems(0).Text = (i + 1).ToString()
        Next
    End Sub


    ''' <summary>
    ''' Moves the selected rows one step as a block; nothing moves when going up with the first
    ''' selected row at the top, or going down with the last at the bottom.
    ''' </summary>
    Private Sub MoveSelectedItems(ByVal targetList As ListView, ByVal moveDirection As Direction)
        Dim isMovable As Boolean = targetList.SelectedItems.Count > 0 AndAlso ((moveDirection = Direction.Down AndAlso targetList.SelectedItems(targetList.SelectedItems.Count - 1).Index < targetList.Items.Count - 1) OrElse (moveDirection = Direction.Up AndAlso targetList.SelectedItems(0).Index > 0))
        If isMovable Then
            ' SelectedItems lists rows in index order, so the first one seen gives the start of
            ' the block.
            Dim recordOldIndex As Boolean = True
            Dim oldIndex As Integer = 0
            Dim lvis As New List(Of ListViewItem)()

            For Each lvi As ListViewItem In targetList.SelectedItems
                If recordOldIndex Then
                    oldIndex = lvi.Index
                    recordOldIndex = False
                End If
                lvis.Add(lvi)
            Next

            ' BeginUpdate and EndUpdate hold off redrawing while rows are removed and reinserted.
            targetList.BeginUpdate()
            For Each lvi As ListViewItem In targetList.SelectedItems
                lvi.Remove()
            Next
            ' With rows A, B, C, D and B, C selected, oldIndex is 1 and removal leaves A, D;
            ' moving up inserts B at 0 and C at 1, giving B, C, A, D, and moving down inserts from
            ' 2, giving A, D, B, C. A selection with gaps is rejoined into one contiguous block.
            If moveDirection = Direction.Up Then
                Dim newIndex As Integer = oldIndex - 1
                For Each lvi As ListViewItem In lvis
                    targetList.Items.Insert(newIndex, lvi)
                    newIndex += 1
                Next
            Else
                Dim newIndex As Integer = oldIndex + 1
                For Each lvi As ListViewItem In lvis
                    targetList.Items.Insert(newIndex, lvi)
                    newIndex += 1
                Next
            End If
            targetList.EndUpdate()
        End If
    End Sub
#End Region

End Class
