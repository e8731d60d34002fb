' Stand-in for the ScriptManager.ScriptResourceMapping members of System.Web.Extensions, which Mono's System.Web
' lacks. Compiled into the site's root namespace, it is what BundleConfig's unqualified names bind to.
Public Class ScriptManager
    Public Shared ReadOnly Property ScriptResourceMapping As New ScriptResourceMapping()
End Class

Public Class ScriptResourceMapping
    Private ReadOnly definitions As New Dictionary(Of String, ScriptResourceDefinition)

    Public Sub AddDefinition(name As String, definition As ScriptResourceDefinition)
        definitions(name) = definition
    End Sub

    Public Sub AddDefinition(name As String, assembly As System.Reflection.Assembly, definition As ScriptResourceDefinition)
        AddDefinition(name, definition)
    End Sub
End Class

Public Class ScriptResourceDefinition
    Public Property Path As String
    Public Property DebugPath As String
End Class
