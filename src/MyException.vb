' Exception subclass with no members of its own; both constructors pass straight through to
' Exception.
Imports System.Windows.Forms

Public Class MyException
    Inherits Exception

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)

    End Sub
End Class
