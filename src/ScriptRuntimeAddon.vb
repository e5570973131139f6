' A COM-visible class that lets scripts print text and load script files. Output from both methods
' goes through the WriteLine delegate, and Load passes file contents to the Script control. Both
' Friend fields must be assigned before either method is called.
Option Explicit On

''' <summary>
''' These three GUIDs must stay identical to ClassId, InterfaceId and EventsId below.
''' </summary>
<ComClass("06d35244-4c3a-45e7-9d46-177757d8acff", "0d8cbb8a-c247-414b-9817-60a066c6ead5", "a57601eb-f920-445f-8d78-44748212bcb0")> _
Public Class ScriptRuntimeAddon

    Public Const ClassId As String = "06d35244-4c3a-45e7-9d46-177757d8acff"
    Public Const InterfaceId As String = "0d8cbb8a-c247-414b-9817-60a066c6ead5"
    Public Const EventsId As String = "a57601eb-f920-445f-8d78-44748212bcb0"

    Friend Delegate Sub WriteLineDelegate(ByVal Text As String)

    Friend WriteLine As WriteLineDelegate
    Friend Script As AxMSScriptControl.AxScriptControl

    Public Sub New()
        MyBase.New()
    End Sub

    Sub Print(ByVal Text)
        If Text Is Nothing Then
            WriteLine("")
        Else
            WriteLine(Text.ToString)
        End If
    End Sub


    Sub Load(ByVal Filename As String)
        Try
            Dim file As New IO.FileInfo(Filename)
            If file.Exists Then
                ' Passing True lets the reader detect the encoding from a byte order mark.
                Dim SR As New IO.StreamReader(file.FullName, True)
                Dim Script As String = SR.ReadToEnd
                SR.Close()
                SR.Dispose()
                ' Me is needed because the local string Script hides the control field.
                Me.Script.AddCode(Script)
                WriteLine("""" + Filename + """ loaded.")
            Else
                WriteLine("File """ + file.FullName + """ not found.")
            End If
        Catch ex As Exception
            WriteLine("Load failed.")
        End Try
    End Sub

End Class
