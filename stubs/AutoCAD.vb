' A stand-in for AutoCAD: the members Local_Save.vb calls, and Main as the host.
Namespace Runtime
    Public Enum CommandFlags
        Modal
    End Enum

    Public Class CommandMethodAttribute
        Inherits Attribute
        Public Sub New(groupName As String, commandName As String, flags As CommandFlags)
        End Sub
    End Class
End Namespace

Namespace DatabaseServices
    Public Enum DwgVersion
        Newest
    End Enum

    Public Class Database
        Public Filename As String
        ''' <summary>
        ''' Copies the file named by Filename over name and ignores version, unlike AutoCAD, which
        ''' writes the in-memory database in the requested format.
        ''' </summary>
        Public Sub SaveAs(name As String, version As DwgVersion)
            IO.File.Copy(Filename, name, True)
        End Sub
    End Class
End Namespace

Namespace EditorInput
    Public Class Editor
        Public Sub WriteMessage(message As String)
            Console.WriteLine(message)
        End Sub
    End Class
End Namespace

Namespace ApplicationServices
    Public Class Document
        Public Database As New DatabaseServices.Database
        Public Editor As New EditorInput.Editor
    End Class

    Public Class DocumentCollection
        Public MdiActiveDocument As New Document
    End Class
End Namespace

Namespace ApplicationServices.Core
    Public Module Application
        Public DocumentManager As New DocumentCollection
        Public Function GetSystemVariable(name As String) As Object
            If name = "SAVEFILEPATH" Then Return IO.Path.GetTempPath()
            If name = "DWGNAME" Then Return IO.Path.GetFileName(DocumentManager.MdiActiveDocument.Database.Filename)
        End Function
        Sub Main(args As String())
            DocumentManager.MdiActiveDocument.Database.Filename = args(0)
            Dim command = Reflection.Assembly.LoadFrom(args(1)).GetTypes().SelectMany(Function(t) t.GetMethods()).First(Function(m) m.Name = args(2))
            command.Invoke(Activator.CreateInstance(command.DeclaringType), Nothing)
        End Sub
    End Module
End Namespace
