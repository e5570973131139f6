''' <summary>
''' Stand-in for the Microsoft Script Control (a Windows COM control that cannot be had here):
''' it runs JScript through the Jint engine, with only the members that CalcPP calls.
''' </summary>
Public Class AxScriptControl
    Private Engine As Jint.Engine
    Private BuiltIns As HashSet(Of String)

    Public Property Language As String

    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' Drops all code, variables and added objects; what the new engine holds counts as built in.
    ''' </summary>
    Public Sub Reset()
        Engine = New Jint.Engine()
        BuiltIns = New HashSet(Of String)(GlobalNames())
    End Sub

    Public Sub AddObject(ByVal Name As String, ByVal [Object] As Object, Optional ByVal AddMembers As Boolean = False)
        Engine.SetValue(Name, [Object])
        If AddMembers Then
            For Each Method In [Object].GetType().GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly)
                Engine.Execute("function " + Method.Name + "() { return " + Name + "." + Method.Name + "(...arguments) }")
                BuiltIns.Add(Method.Name)
            Next
        End If
        BuiltIns.Add(Name)
    End Sub

    Public Sub AddCode(ByVal Code As String)
        Engine.Execute(Code)
    End Sub

    Public Sub ExecuteStatement(ByVal Statement As String)
        Engine.Execute(Statement)
    End Sub

    Public Function Eval(ByVal Expression As String) As Object
        Return Engine.Evaluate(Expression).ToObject()
    End Function

    ''' <summary>
    ''' The functions that script code defined, with the number of arguments each declares.
    ''' </summary>
    Public ReadOnly Property Procedures As List(Of (Name As String, NumArgs As Integer))
        Get
            Procedures = New List(Of (Name As String, NumArgs As Integer))
            For Each Name In GlobalNames()
                Dim Value = Engine.GetValue(Name)
                If Not BuiltIns.Contains(Name) AndAlso TypeOf Value Is Jint.Native.Function.Function Then
                    Procedures.Add((Name, CInt(Value.Get("length").ToObject())))
                End If
            Next
        End Get
    End Property

    Private Function GlobalNames() As IEnumerable(Of String)
        Return Engine.Global.GetOwnPropertyKeys(Jint.Runtime.Types.String).Select(Function(Key) Key.ToString())
    End Function
End Class
