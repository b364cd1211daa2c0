''' <summary>
''' The player whose aircraft FrmSelectRoad follows on the map.
''' </summary>
Public Class ListPlayer
    Public Shared IndexPlayerSelected As Integer
End Class
