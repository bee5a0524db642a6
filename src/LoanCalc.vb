''' <summary>
''' Everything a .wlc file holds: one LoanData per loan tab, in tab order.
''' </summary>
<Serializable()> _
Public Class LoanCalc
    Private d_LoanList As New List(Of LoanData)

    Public Property LoanList() As List(Of LoanData)
        Get
            Return d_LoanList
        End Get
        Set(ByVal value As List(Of LoanData))
            d_LoanList = value
        End Set
    End Property

End Class
