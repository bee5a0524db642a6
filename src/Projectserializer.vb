''' <summary>
''' Writes a LoanCalc with its whole object graph to a .wlc file and reads it back.
''' </summary>
Public Class Projectserializer

    Public Shared Sub Serialize(ByVal path As String, ByVal loanCalc As LoanCalc)
        Using stream As New IO.FileStream(path, IO.FileMode.Create)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            formatter.Serialize(stream, loanCalc)
        End Using
    End Sub

    Public Shared Function Deserialize(ByVal path As String) As LoanCalc
        Using stream As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Return CType(formatter.Deserialize(stream), LoanCalc)
        End Using
    End Function

End Class
