''' <summary>
''' Checks that a Catch of MyException receives a thrown MyException with its message, and lets
''' other exception types pass through.
''' </summary>
Public Class MyExceptionTests

    Private Shared Function CaughtMessage(thrown As Exception) As String
        Try
            Throw thrown
        Catch ex As MyException
            Return ex.Message
        End Try
    End Function

    <Fact>
    Public Sub CatchTakesMyExceptionWithItsMessageAndNoOther()
        Assert.Equal("Нет данных", CaughtMessage(New MyException("Нет данных")))
        ' The InvalidOperationException is not caught by CaughtMessage, so the lambda throws it.
        Assert.Throws(Of InvalidOperationException)(Function() CaughtMessage(New InvalidOperationException("x")))
    End Sub

End Class
