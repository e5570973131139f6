''' <summary>
''' Drives CalcWindow through HandleLine and checks the exact Output lines. Every write ends in a
''' line break, so Lines ends with an empty string. A printed value follows the echo of its line.
''' </summary>
Public Class CalcWindowTests

    ''' <summary>
    ''' Opens the window as the program does, hands it each line as Enter does, returns the output.
    ''' </summary>
    Private Shared Function TypeLines(ByVal ParamArray Lines() As String) As String()
        Using Window As New CalcWindow
            Window.Show()
            For Each Line In Lines
                Window.HandleLine(Line)
            Next
            Return Window.Output.Lines
        End Using
    End Function

    <Fact>
    Public Sub ExpressionWritesItsValue()
        Assert.Equal({"1+2*3", "7", ""}, TypeLines("1+2*3"))
    End Sub

    <Fact>
    Public Sub SetThenGetUsesTheVariable()
        Assert.Equal({"!SET x = 5", "!get x * 2", "10", ""}, TypeLines("!SET x = 5", "!get x * 2"))
    End Sub

    <Fact>
    Public Sub ProceduresListsDefinedFunctions()
        Dim Lines = TypeLines("!SET function sq(n) { return n * n }", "!PROCEDURES")
        ' Skip(1) passes the !SET echo, and FixWidth pads "sq" to 20 characters before the
        ' argument count 1.
        Assert.Equal({"!PROCEDURES", "sq" + Space(18) + "1", ""}, Lines.Skip(1))
    End Sub

    <Fact>
    Public Sub ResetDropsVariablesButKeepsPrint()
        Dim Lines = TypeLines("!SET x = 5", "!SET function f() {}", "!RESET", "!PROCEDURES", "x", "Print(1)")
        ' No procedure is listed after !RESET, so the echo of x comes straight after the
        ' !PROCEDURES echo.
        Assert.Equal({"!RESET", "!PROCEDURES", "x"}, Lines.Skip(2).Take(3))
        ' x is undefined again, so the failure writes x as its source line. Print(1) then writes
        ' 1, plus an empty line for the value of the call itself.
        Assert.Equal({"x", "Print(1)", "1", "", ""}, Lines.Skip(6))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheOutput()
        Assert.Empty(TypeLines("1+1", "!CLEAR"))
    End Sub

    <Fact>
    Public Sub PrintWritesItsArgument()
        Assert.Equal({"Print(""a"" + 2)", "a2", "", ""}, TypeLines("Print(""a"" + 2)"))
    End Sub

    <Fact>
    Public Sub LoadRunsAFileAndReportsMissingOrBrokenOnes()
        Dim Folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim Good = IO.Path.Combine(Folder, "lib.js"), Broken = IO.Path.Combine(Folder, "broken.js"), Missing = IO.Path.Combine(Folder, "missing.js")
        IO.File.WriteAllText(Good, "function cube(n) { return n * n * n }")
        IO.File.WriteAllText(Broken, "function cube(")
        Dim Lines = TypeLines("Load(""" + Good + """)", "cube(2)", "Load(""" + Missing + """)", "Load(""" + Broken + """)")
        ' Index 0 echoes the first Load call, and its message is followed by an empty line for the
        ' call's value.
        Assert.Equal({"""" + Good + """ loaded.", "", "cube(2)", "8"}, Lines.Skip(1).Take(4))
        Assert.Equal("File """ + Missing + """ not found.", Lines(6))
        Assert.Equal("Load failed.", Lines(9))
    End Sub

    <Fact>
    Public Sub ErrorsAreWrittenWithTheirLineAndBlankLinesDoNothing()
        Dim Lines = TypeLines("1+", "!SETX", "  ")
        Assert.NotEqual("", Lines(1))
        ' Index 1 is the parse error for "1+" and index 2 is the failing line. The whitespace-only
        ' line is dropped before it is echoed.
        Assert.Equal({"1+", "!SETX", "Unknown command.", "!SETX", ""}, Lines.Skip(2))
    End Sub
End Class
