''' <summary>
''' Maps a command line to a keyword from the CalcPPKeywords enum, ignoring letter case, and pads or
''' cuts text to a fixed width. A keyword counts only when followed by a space, an apostrophe, a
''' space and an apostrophe, or the end of the text.
''' </summary>
Public Class Glb
    Public Enum CalcPPKeywords
        kwUnknown
        kwSet
        kwGet
        kwReset
        kwProcedures
        kwClear
    End Enum
    Public Shared Function GetFirstKeyword(ByVal Text As String) As CalcPPKeywords
        If StartsWith(Text, "!GET") Then
            Return CalcPPKeywords.kwGet
        ElseIf StartsWith(Text, "!SET") Then
            Return CalcPPKeywords.kwSet
        ElseIf StartsWith(Text, "!RESET") Then
            Return CalcPPKeywords.kwReset
        ElseIf StartsWith(Text, "!PROCEDURES") Then
            Return CalcPPKeywords.kwProcedures
        ElseIf StartsWith(Text, "!CLEAR") Then
            Return CalcPPKeywords.kwClear
        End If
        Return CalcPPKeywords.kwUnknown
    End Function

    Private Shared Function StartsWith(ByVal Text As String, ByVal Word As String) As Boolean
        Text = Text.ToUpper
        ' For "!set'note" the upper-cased text starts with "!SET'" and matches, while "!SETX"
        ' fails every test.
        If Text.StartsWith(Word + " ") Then
            Return True
        ElseIf Text.StartsWith(Word + "'") Then
            Return True
        ElseIf Text.StartsWith(Word + " '") Then
            Return True
        ElseIf Text = Word Then
            Return True
        End If
        Return False
    End Function

    Public Shared Function FixWidth(ByVal Text As String, ByVal Width As Integer) As String
        ' For example, "ab" with width 4 becomes "ab  ", "abcdef" with width 4 becomes "abcd", and
        ' equal lengths are returned unchanged.
        If Text.Length < Width Then
            While Text.Length < Width
                Text += " "
            End While
            Return Text
        ElseIf Text.Length > Width Then
            Return Text.Substring(0, Width)
        End If
        Return Text
    End Function

End Class
