''' <summary>
''' Exception that carries a message plus the source text that caused it, readable through
''' SourceData.
''' </summary>
Public Class CalcException
    Inherits Exception
    Private mSourceData As String
    Sub New(ByVal Message As String, ByVal SourceData As String)
        MyBase.New(Message)
        mSourceData = SourceData
    End Sub
    ReadOnly Property SourceData() As String
        Get
            ' Assigning to the property's own name sets the value Get returns.
            SourceData = mSourceData
        End Get
    End Property
End Class
