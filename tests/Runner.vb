Imports System.Reflection

''' <summary>
''' Runs every public Sub named Test* of the classes in this assembly, one at a time, each from a
''' fresh database, registry key and settings, and ends with the line "N passed, N failed".
''' </summary>
Module Runner
    Function Main(args() As String) As Integer
        ' Started again by PslTests with the argument Inventory gives PSL: runs one PSL job here.
        If args.Length = 1 AndAlso args(0).Contains("^.^") Then Return PslTests.Child()
        Dim passed As Integer = 0, failed As Integer = 0
        For Each t As Type In GetType(Runner).Assembly.GetTypes().Where(Function(x) x.Name.EndsWith("Tests")).OrderBy(Function(x) x.Name)
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Where(Function(x) x.Name.StartsWith("Test"))
                Dim name As String = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) name.Contains(a)) Then Continue For
                Try
                    Harness.Reset()
                    m.Invoke(Activator.CreateInstance(t), Nothing)
                    passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As Exception
                    failed += 1
                    Dim inner As Exception = If(ex.InnerException, ex)
                    Console.WriteLine("FAIL " & name & ": " & inner.Message)
                    Console.WriteLine(inner.StackTrace)
                Finally
                    Harness.CloseAll()
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function
End Module
