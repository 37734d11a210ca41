''' <summary>
''' Defines three exception types that each derive from ApplicationException and pass their message
''' straight to the base constructor, adding no state or behavior.
''' </summary>
Public Class NodeNotExistException
    Inherits ApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

Public Class NodeReadException
    Inherits ApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

Public Class xmlWriteException
    Inherits ApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
