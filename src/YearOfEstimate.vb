' Holds one row of values: an integer month, a payment date and seven Decimal amounts, exposed as
' plain read/write properties. Nothing is calculated, checked or kept consistent between fields,
' so the caller that fills a row owns its figures. Three of the four constructors fill different
' subsets of fields, and any field not passed keeps its default: 0 for numbers, DateTime.MinValue
' for the date.
Imports System
''' <summary>
''' Runtime serialization stores the private d_ fields by name, so renaming or retyping them changes
''' the serialized form.
''' </summary>
<Serializable()> _
Public Class YearOfEstimate
    ''' <summary>
    ''' Backs the Month property despite the plural name.
    ''' </summary>
    Private d_Months As Integer
    Private d_PaymentDate As DateTime
    Private d_Amount As Decimal
    Private d_InterestRate As Decimal
    Private d_InterestAmount As Decimal
    Private d_Principle As Decimal
    Private d_PaymentIP As Decimal
    Private d_AdditionalPrinciple As Decimal
    Private d_CurrentUnpaidPrinciple As Decimal

    ''' <summary>
    ''' Leaves every field at its default, so values must be set afterwards through the properties.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Amount, InterestAmount, PaymentIP and AdditionalPrinciple are not assigned here and stay at
    ''' the Decimal default of 0.
    ''' </summary>
    Public Sub New(ByVal Month As Integer, ByVal Paymentdate As DateTime, ByVal InterestRate As Decimal, ByVal Principle As Decimal, ByVal balance As Decimal)
        ' The balance argument lands in CurrentUnpaidPrinciple. InterestRate here comes third,
        ' before Principle, while the other overloads put Amount third, so positional calls must
        ' match this order.
        Me.d_Months = Month
        Me.d_PaymentDate = Paymentdate
        Me.d_InterestRate = InterestRate
        Me.d_Principle = Principle
        Me.d_CurrentUnpaidPrinciple = balance
    End Sub


    'Month , Payment date, amount, interestrate, interest amount, principle
    Public Sub New(ByVal Month As Integer, ByVal PaymentDate As DateTime, ByVal Amount As Decimal, ByVal InterestRate As Decimal, ByVal InterestAmount As Decimal, ByVal Principle As Decimal)
        ' PaymentIP, AdditionalPrinciple and CurrentUnpaidPrinciple stay at 0 with this overload.
        Me.d_Months = Month
        Me.d_PaymentDate = PaymentDate
        Me.d_Amount = Amount
        Me.d_InterestRate = InterestRate
        Me.d_InterestAmount = InterestAmount
        Me.d_Principle = Principle
    End Sub
    'Month , Payment date, amount, interestrate, interest amount, principle, additional principal
    Public Sub New(ByVal Month As Integer, ByVal PaymentDate As DateTime, ByVal Amount As Decimal, ByVal InterestRate As Decimal, ByVal InterestAmount As Decimal, ByVal Principle As Decimal, ByVal PaymentIP As Decimal, ByVal AdditionalPrinciple As Decimal, ByVal CurrentUnpaidPrinciple As Decimal)
        ' Every field is copied as given; InterestAmount is not derived from InterestRate, nor the
        ' balance from Principle.
        Me.d_Months = Month
        Me.d_PaymentDate = PaymentDate
        Me.d_Amount = Amount
        Me.d_InterestRate = InterestRate
        Me.d_InterestAmount = InterestAmount
        Me.d_Principle = Principle
        Me.d_PaymentIP = PaymentIP
        Me.d_AdditionalPrinciple = AdditionalPrinciple
        Me.d_CurrentUnpaidPrinciple = CurrentUnpaidPrinciple
    End Sub

    Public Property Month() As Integer
        Get
            Return d_Months
        End Get
        Set(ByVal value As Integer)
            d_Months = value
        End Set
    End Property

    Public Property PaymentDate() As DateTime
        Get
            Return d_PaymentDate
        End Get
        Set(ByVal value As DateTime)
            d_PaymentDate = value
        End Set
    End Property

    ''' <summary>
    ''' Like every setter here, zero or negative values are stored without checks.
    ''' </summary>
    Public Property Amount() As Decimal
        Get
            Return d_Amount
        End Get
        Set(ByVal value As Decimal)
            d_Amount = value
        End Set
    End Property

    Public Property InterestRate() As Decimal
        Get
            Return d_InterestRate
        End Get
        Set(ByVal value As Decimal)
            d_InterestRate = value
        End Set
    End Property

    Public Property InterestAmount() As Decimal
        Get
            Return d_InterestAmount
        End Get
        Set(ByVal value As Decimal)
            d_InterestAmount = value
        End Set
    End Property

    Public Property Principle() As Decimal
        Get
            Return d_Principle
        End Get
        Set(ByVal value As Decimal)
            d_Principle = value
        End Set
    End Property

    Public Property PaymentIP() As Decimal
        Get
            Return d_PaymentIP
        End Get
        Set(ByVal value As Decimal)
            d_PaymentIP = value
        End Set
    End Property

    Public Property AdditionalPrinciple() As Decimal
        Get
            Return d_AdditionalPrinciple
        End Get
        Set(ByVal value As Decimal)
            d_AdditionalPrinciple = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the five- and nine-argument constructors or this setter; otherwise it reads 0.
    ''' </summary>
    Public Property CurrentUnpaidPrinciple() As Decimal
        Get
            Return d_CurrentUnpaidPrinciple
        End Get
        Set(ByVal value As Decimal)
            d_CurrentUnpaidPrinciple = value
        End Set
    End Property




End Class
