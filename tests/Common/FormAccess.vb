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

    ' The files a batch form's Select Files would pick: names, the .qd flag (0 for ".qd") and the count.
    Friend Sub PickFiles(form As Object, files As String())
        Dim names = CType(GetField(form, "ReadFileName"), String())
        Dim kinds = CType(GetField(form, "Flg_qdFile"), Integer())
        For i = 0 To files.Length - 1
            names(i) = files(i)
            kinds(i) = If(files(i).EndsWith(".qd"), 0, 1)
        Next
        SetField(form, "NumFiles", files.Length)
    End Sub

    ' The numbers of a table from [EX_BEGIN] to a blank line or [EX_END]; a file without the marker is read whole.
    Friend Function Ex3Rows(file As String) As Double()()
        Dim lines = IO.File.ReadAllLines(file)
        Return lines.Skip(Array.IndexOf(lines, "[EX_BEGIN]") + 1).TakeWhile(Function(l) l <> "" AndAlso l <> "[EX_END]").Select(Function(l) Numbers(l)).ToArray()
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
