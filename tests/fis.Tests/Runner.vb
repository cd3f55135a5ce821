''' <summary>
''' Runs the [Fact] tests of this assembly one by one on the main thread, where the forms live.
''' The process is started with no arguments, as the sorter is when it restores its last folder:
''' Form1_Load reads Command() as the folder or file to open. TEST_FILTER picks tests by name.
''' </summary>
Module Runner
    <STAThread>
    Function Main() As Integer
        Dim passed As Integer = 0
        Dim failed As Integer = 0
        Dim filter As String = If(Environment.GetEnvironmentVariable("TEST_FILTER"), "")
        For Each t In GetType(Runner).Assembly.GetTypes()
            For Each m In t.GetMethods()
                If m.GetCustomAttributes(GetType(FactAttribute), False).Length = 0 Then Continue For
                Dim name As String = t.Name & "." & m.Name
                If Not name.Contains(filter) Then Continue For
                Try
                    Dim test As Object = Activator.CreateInstance(t)
                    Try
                        m.Invoke(test, Nothing)
                    Finally
                        CType(test, IDisposable).Dispose()
                    End Try
                    passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As Exception
                    failed += 1
                    Console.WriteLine("FAIL " & name & ": " & If(ex.InnerException, ex).ToString())
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function
End Module
