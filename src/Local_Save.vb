Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
''' <summary>
''' Defines the AutoCAD command LSAVE, which writes a copy of the active drawing into the folder
''' named by SAVEFILEPATH, under the drawing's name with a .sv$ extension.
''' </summary>
Public Class Local_Save
    <CommandMethod("Autodesk", "LSAVE", CommandFlags.Modal)>
    Public Sub LSAVE()
        Try
            Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim savePath As String = CStr(Core.Application.GetSystemVariable("SAVEFILEPATH"))
            Dim dwgName As String = CStr(Core.Application.GetSystemVariable("DWGNAME"))
            ' Only the extension is swapped, so "Plan.dwg" becomes "Plan.sv$".
            dwgName = IO.Path.ChangeExtension(dwgName, ".sv$")
            ' No separator is inserted, so SAVEFILEPATH must end with one: "C:\Temp\" plus
            ' "Plan.sv$" gives "C:\Temp\Plan.sv$".
            Dim FilePath As String = savePath & dwgName
            ' DwgVersion.Newest writes the newest DWG format this AutoCAD supports.
            db.SaveAs(FilePath, DwgVersion.Newest)
            doc.Editor.WriteMessage("Local Save completed: " & FilePath)
        Catch ex As System.Exception
            ' Failures reach only the debug output; the user sees no message.
            Debug.WriteLine(ex.Message + ex.StackTrace)
        End Try
    End Sub
End Class
