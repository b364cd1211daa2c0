''' <summary>
''' Loads the list of the simulator's object titles that PlannerData.FrozenList wrote.
''' </summary>
Public Class ClsListObj
    Public Shared Sub ReadFile(ByVal filePath As String)
        PlannerData.ObjectList = New ArrayList(System.IO.File.ReadAllLines(filePath))
    End Sub
End Class
