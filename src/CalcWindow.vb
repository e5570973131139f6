''' <summary>
''' Runs a small JScript calculator inside a form. Each line entered in Input is echoed to Output,
''' then either run as a ! command or evaluated, with its value printed through the Runtime addon.
''' Load points the addon's WriteLine at this form's output and adds the addon to the script
''' control, and !RESET has to add it again.
''' </summary>
Public Class CalcWindow
    Private Addon As New ScriptRuntimeAddon

    Private Sub CalcWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Script.Language = "JScript"
        Addon.WriteLine = AddressOf WriteLine
        Addon.Script = Script
        ' Passing True also makes each public method of Addon a global script function, so
        ' Print(1) works without the Runtime prefix.
        Script.AddObject("Runtime", Addon, True)
    End Sub

    Private Sub Input_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Input.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Keeps the Enter keystroke from reaching the textbox.
            e.SuppressKeyPress = True
            HandleLine(Input.Text)
            Input.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Writes the line to the output and runs it: a ! command, else an expression whose value is
    ''' written. An error is written as a CalcException, its message and the line.
    ''' </summary>
    Friend Sub HandleLine(ByVal Text As String)
        If Text.Trim = "" Then Return
        WriteLine(Text)
        Try
            Select Case Glb.GetFirstKeyword(Text)
                Case Glb.CalcPPKeywords.kwClear
                    Output.Clear()
                Case Glb.CalcPPKeywords.kwReset
                    Script.Reset()
                    ' Reset drops every added object, so without this line Print and the other
                    ' addon functions would be gone after !RESET.
                    Script.AddObject("Runtime", Addon, True)
                Case Glb.CalcPPKeywords.kwProcedures
                    For Each Procedure In Script.Procedures
                        WriteLine(Glb.FixWidth(Procedure.Name, 20) + Procedure.NumArgs.ToString)
                    Next
                Case Glb.CalcPPKeywords.kwSet
                    ' Substring(4) removes the four-character keyword, so "!SET x = 5" runs " x =
                    ' 5".
                    Script.ExecuteStatement(Text.Substring(4))
                Case Glb.CalcPPKeywords.kwGet
                    Addon.Print(Script.Eval(Text.Substring(4)))
                Case Else
                    If Text.StartsWith("!") Then Throw New Exception("Unknown command.")
                    Addon.Print(Script.Eval(Text))
            End Select
        Catch ex As Exception
            Dim Failure As New CalcException(ex.Message, Text)
            WriteLine(Failure.Message)
            WriteLine(Failure.SourceData)
        End Try
    End Sub

    Private Sub WriteLine(ByVal Text As String)
        Output.AppendText(Text + vbCrLf)
    End Sub
End Class
