' Plain stand-in for the ASToFra 3D model renderer: reading an existing .mdl file makes an ObjectModel and tells the registered components; nothing is drawn.
Namespace ASToFra.Interfaces

    Public Interface ReceiveSceneryChanged
        Sub OnSceneryChanged(ByVal level As ASToFra.ObjectModel3D.SceneryChangeLevel, ByVal scenery As ASToFra.ObjectModel3D.Scenery)
    End Interface

End Namespace

Namespace ASToFra.ObjectModel3D

    Public Enum SceneryChangeLevel
        ObjectModel
    End Enum

    ''' <summary>A model read from a .mdl file. Its liveries are the texture folders of its sim object folder
    ''' ("texture" gives "", "texture.desert" gives "desert").</summary>
    Public Class ObjectModel
        Private ReadOnly _liveries As New List(Of String)

        Friend Sub New(ByVal path As String)
            ' The .mdl lies in <sim object folder>\model[.name]\.
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(path.Replace("\"c, IO.Path.DirectorySeparatorChar)))
            For Each dir As String In IO.Directory.GetDirectories(folder)
                Dim name As String = IO.Path.GetFileName(dir)
                If name.ToLower() = "texture" Then
                    _liveries.Add("")
                ElseIf name.ToLower().StartsWith("texture.") Then
                    _liveries.Add(name.Substring(8))
                End If
            Next
        End Sub

        Public ReadOnly Property Liveries As List(Of String)
            Get
                Return _liveries
            End Get
        End Property

        Public Sub SetLivery(ByVal livery As String)
            ' Nothing is drawn, so the chosen livery changes nothing.
        End Sub
    End Class

    Public Class Scenery
        Private ReadOnly _model As ObjectModel

        Friend Sub New(ByVal model As ObjectModel)
            _model = model
        End Sub

        Public ReadOnly Property ActiveObjectModel As ObjectModel
            Get
                Return _model
            End Get
        End Property
    End Class

    ''' <summary>Passes scenery changes to the registered components.</summary>
    Public Class EventDistributor
        Private Shared ReadOnly _instance As New EventDistributor
        Private ReadOnly components As New List(Of ASToFra.Interfaces.ReceiveSceneryChanged)

        Public Shared ReadOnly Property Instance As EventDistributor
            Get
                Return _instance
            End Get
        End Property

        Public Sub RegisterComponent(ByVal component As ASToFra.Interfaces.ReceiveSceneryChanged)
            If Not components.Contains(component) Then components.Add(component)
        End Sub

        Public Sub UnRegisterComponent(ByVal component As ASToFra.Interfaces.ReceiveSceneryChanged)
            components.Remove(component)
        End Sub

        Friend Sub SceneryChanged(ByVal level As SceneryChangeLevel, ByVal scenery As Scenery)
            For Each component In components.ToArray()
                component.OnSceneryChanged(level, scenery)
            Next
        End Sub
    End Class

End Namespace

Namespace ASToFra.ObjectReader

    Public Class AllObjectReader
        Public Sub Read(ByVal path As String)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Model file not found: " & path, path)
            Dim model As New ASToFra.ObjectModel3D.ObjectModel(path)
            ASToFra.ObjectModel3D.EventDistributor.Instance.SceneryChanged(ASToFra.ObjectModel3D.SceneryChangeLevel.ObjectModel, New ASToFra.ObjectModel3D.Scenery(model))
        End Sub
    End Class

End Namespace

Namespace ASToFra.ObjectRenderer

    Public Class Renderer3DSettings
        Public Property ShowGrid As Boolean = True
    End Class

    ''' <summary>The view the model would be drawn in; it stays blank.</summary>
    Public Class Renderer3DControl
        Inherits Control

        Public Property ShowStatusBar As Boolean = True
        Public Property ShowToolbar As Boolean = True
    End Class

End Namespace
