''' <summary>
''' One loan tab as saved in a .wlc file: the inputs, the text of the input boxes, the frequency,
''' the tab's title and the schedule with its additional payments. Serialization writes fields
''' under their private names, so renaming or retyping a d_ field stops saved files from loading.
''' </summary>
<Serializable()> _
Public Class LoanData
    ''' <summary>
    ''' The four Decimal fields hold parsed numbers. The three txt fields keep the boxes' own text,
    ''' which is why a reopened tab shows "100000" exactly as it was typed, as the file tests
    ''' expect.
    ''' </summary>
    Private d_LoanAmount As Decimal
    Private d_Year As Decimal
    Private d_Rate As Decimal
    Private d_Term As Decimal
    Private d_Date1 As String
    Private d_Title As String
    ''' <summary>
    ''' The constructor stores the caller's list itself, not a copy, so later changes the caller
    ''' makes to it also appear in this object.
    ''' </summary>
    Private d_YearList As List(Of YearOfEstimate)
    Private d_Cal As String
    Private d_txtLoanAmount As String
    Private d_txtRate As String
    Private d_txtYear As String

    ''' <summary>
    ''' Leaves every field at its default: zero for the numbers and Nothing for the strings and
    ''' YearList. Callers then set what they need through the properties.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes eight values, but txtLoanAmount, txtRate and txtYear are not among them. They stay
    ''' Nothing until their properties are set.
    ''' </summary>
    Public Sub New(ByVal LoanAmount As Decimal, ByVal Year As Decimal, ByVal Rate As Decimal, ByVal Term As Decimal, ByVal Date1 As String, ByVal Title As String, ByVal YearList As List(Of YearOfEstimate), ByVal Cal As String)
        Me.d_LoanAmount = LoanAmount
        Me.d_Year = Year
        Me.d_Rate = Rate
        Me.d_Term = Term
        Me.d_Date1 = Date1
        Me.d_Title = Title
        Me.d_YearList = YearList
        Me.d_Cal = Cal
    End Sub

    Public Property LoanAmount() As Decimal
        Get
            Return d_LoanAmount
        End Get
        Set(ByVal value As Decimal)
            d_LoanAmount = value
        End Set
    End Property

    Public Property Year() As Decimal
        Get
            Return d_Year
        End Get
        Set(ByVal value As Decimal)
            d_Year = value
        End Set
    End Property

    Public Property Rate() As Decimal
        Get
            Return d_Rate
        End Get
        Set(ByVal value As Decimal)
            d_Rate = value
        End Set
    End Property

    Public Property Term() As Decimal
        Get
            Return d_Term
        End Get
        Set(ByVal value As Decimal)
            d_Term = value
        End Set
    End Property

    Public Property Date1() As String
        Get
            Return d_Date1
        End Get
        Set(ByVal value As String)
            d_Date1 = value
        End Set
    End Property

    ''' <summary>
    ''' Tab titles carry a trailing space, as in "Car ". Keeping it here lets a reopened tab show
    ''' the same title.
    ''' </summary>
    Public Property Title() As String
        Get
            Return d_Title
        End Get
        Set(ByVal value As String)
            d_Title = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list, so edits through it change the saved schedule.
    ''' </summary>
    Public Property YearList() As List(Of YearOfEstimate)
        Get
            Return d_YearList
        End Get
        Set(ByVal value As List(Of YearOfEstimate))
            d_YearList = value
        End Set
    End Property

    Public Property Cal() As String
        Get
            Return d_Cal
        End Get
        Set(ByVal value As String)
            d_Cal = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the box text itself, separate from the parsed LoanAmount.
    ''' </summary>
    Public Property txtLoanAmount() As String
        Get
            Return d_txtLoanAmount
        End Get
        Set(ByVal value As String)
            d_txtLoanAmount = value
        End Set
    End Property

    Public Property txtRate() As String
        Get
            Return d_txtRate
        End Get
        Set(ByVal value As String)
            d_txtRate = value
        End Set
    End Property

    Public Property txtYear() As String
        Get
            Return d_txtYear
        End Get
        Set(ByVal value As String)
            d_txtYear = value
        End Set
    End Property

End Class
