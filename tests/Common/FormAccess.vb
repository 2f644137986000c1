Imports System.Reflection

' Reaches a form's private fields and methods by reflection, as the tests do for what a dialog would set.
Friend Module FormAccess
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    Friend Function GetField(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Friend Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    Friend Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ' A new empty folder for one test's files.
    Friend Function NewFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "xafs_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' The numbers of a whitespace-separated table row.
    Friend Function Numbers(line As String) As Double()
        Return Array.ConvertAll(line.Split({" "c, vbTab(0), ","c}, StringSplitOptions.RemoveEmptyEntries), Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture))
    End Function
End Module
