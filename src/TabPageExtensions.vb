' Extension methods that test whether a tab page sits inside its parent, and that move it into or
' out of a TabControl's page collection.
Imports System.Runtime.CompilerServices

Public Module TabPageExtensions
    <Extension()>
    Public Function IsInTabControl(page As TabPage) As Boolean
        If page.Parent Is Nothing Then

            Return False
        End If

        If page.Parent.Contains(page) Then
            Return True
        End If

        Return False
    End Function

    <Extension()>
    Public Sub RemoveFromTabControl(page As TabPage)
        ' The page's parent must be a TabControl, or the cast fails.
        Dim parentControl As TabControl = DirectCast(page.Parent, TabControl)
        parentControl.TabPages.Remove(page)
    End Sub

    <Extension()>
    Public Sub AddToTabControl(page As TabPage, targetControl As TabControl)
        targetControl.TabPages.Add(page)
    End Sub

End Module
