<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoanUserControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.LoanCalculation = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLoanAmount = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtMonthReducing = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtYearreducing = New System.Windows.Forms.TextBox()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.chkAllMonths = New System.Windows.Forms.CheckBox()
        Me.PayAdditonPrincipelDate = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtInterestSavingAddition = New System.Windows.Forms.TextBox()
        Me.txtTotalInterestAddition = New System.Windows.Forms.TextBox()
        Me.txtPaidoffAddition = New System.Windows.Forms.TextBox()
        Me.txtPayAdditionPrinciple = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.comboboxTerm = New System.Windows.Forms.ComboBox()
        Me.lbPayment = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtYears = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtInterestRate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIneterestOnly = New System.Windows.Forms.TextBox()
        Me.txtPaidOff = New System.Windows.Forms.TextBox()
        Me.txtMonths = New System.Windows.Forms.TextBox()
        Me.txtMonthlyPayment = New System.Windows.Forms.TextBox()
        Me.MonthDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PaymentDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrincipleDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InterestAmountDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PaymentIPDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdditionalPrincipleDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YearOfEstimateBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabControl2.SuspendLayout()
        Me.LoanCalculation.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.YearOfEstimateBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl2.Controls.Add(Me.LoanCalculation)
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(946, 655)
        Me.TabControl2.TabIndex = 0
        '
        'LoanCalculation
        '
        Me.LoanCalculation.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LoanCalculation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LoanCalculation.Controls.Add(Me.GroupBox3)
        Me.LoanCalculation.Controls.Add(Me.DataGridView1)
        Me.LoanCalculation.Controls.Add(Me.GroupBox2)
        Me.LoanCalculation.Controls.Add(Me.GroupBox1)
        Me.LoanCalculation.Location = New System.Drawing.Point(4, 25)
        Me.LoanCalculation.Name = "LoanCalculation"
        Me.LoanCalculation.Padding = New System.Windows.Forms.Padding(3)
        Me.LoanCalculation.Size = New System.Drawing.Size(938, 626)
        Me.LoanCalculation.TabIndex = 0
        Me.LoanCalculation.Text = "Loan Calculator   "
        Me.LoanCalculation.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtDate)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtLoanAmount)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(918, 56)
        Me.GroupBox3.TabIndex = 100
        Me.GroupBox3.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Loan Start Date"
        '
        'txtDate
        '
        Me.txtDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate.Location = New System.Drawing.Point(296, 22)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(116, 20)
        Me.txtDate.TabIndex = 45
        Me.txtDate.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(442, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Loan Amount"
        '
        'txtLoanAmount
        '
        Me.txtLoanAmount.Location = New System.Drawing.Point(749, 22)
        Me.txtLoanAmount.Name = "txtLoanAmount"
        Me.txtLoanAmount.Size = New System.Drawing.Size(116, 20)
        Me.txtLoanAmount.TabIndex = 0
        Me.txtLoanAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MonthDataGridViewTextBoxColumn, Me.PaymentDateDataGridViewTextBoxColumn, Me.PrincipleDataGridViewTextBoxColumn, Me.InterestAmountDataGridViewTextBoxColumn, Me.PaymentIPDataGridViewTextBoxColumn, Me.AdditionalPrincipleDataGridViewTextBoxColumn, Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.YearOfEstimateBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(6, 264)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(918, 354)
        Me.DataGridView1.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txtMonthReducing)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txtYearreducing)
        Me.GroupBox2.Controls.Add(Me.btnEnter)
        Me.GroupBox2.Controls.Add(Me.chkAllMonths)
        Me.GroupBox2.Controls.Add(Me.PayAdditonPrincipelDate)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtInterestSavingAddition)
        Me.GroupBox2.Controls.Add(Me.txtTotalInterestAddition)
        Me.GroupBox2.Controls.Add(Me.txtPaidoffAddition)
        Me.GroupBox2.Controls.Add(Me.txtPayAdditionPrinciple)
        Me.GroupBox2.Location = New System.Drawing.Point(442, 68)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(482, 178)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(434, 122)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 13)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "M"
        '
        'txtMonthReducing
        '
        Me.txtMonthReducing.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtMonthReducing.Location = New System.Drawing.Point(380, 119)
        Me.txtMonthReducing.Name = "txtMonthReducing"
        Me.txtMonthReducing.ReadOnly = True
        Me.txtMonthReducing.Size = New System.Drawing.Size(49, 20)
        Me.txtMonthReducing.TabIndex = 27
        Me.txtMonthReducing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(360, 122)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Y"
        '
        'txtYearreducing
        '
        Me.txtYearreducing.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtYearreducing.Location = New System.Drawing.Point(313, 119)
        Me.txtYearreducing.Name = "txtYearreducing"
        Me.txtYearreducing.ReadOnly = True
        Me.txtYearreducing.Size = New System.Drawing.Size(41, 20)
        Me.txtYearreducing.TabIndex = 25
        Me.txtYearreducing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnEnter
        '
        Me.btnEnter.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEnter.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.btnEnter.Location = New System.Drawing.Point(337, 147)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(75, 23)
        Me.btnEnter.TabIndex = 14
        Me.btnEnter.Text = "Enter"
        Me.btnEnter.UseVisualStyleBackColor = True
        '
        'chkAllMonths
        '
        Me.chkAllMonths.AutoSize = True
        Me.chkAllMonths.Location = New System.Drawing.Point(435, 18)
        Me.chkAllMonths.Name = "chkAllMonths"
        Me.chkAllMonths.Size = New System.Drawing.Size(37, 17)
        Me.chkAllMonths.TabIndex = 13
        Me.chkAllMonths.Text = "All"
        Me.chkAllMonths.UseVisualStyleBackColor = True
        '
        'PayAdditonPrincipelDate
        '
        Me.PayAdditonPrincipelDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.PayAdditonPrincipelDate.Location = New System.Drawing.Point(207, 15)
        Me.PayAdditonPrincipelDate.Name = "PayAdditonPrincipelDate"
        Me.PayAdditonPrincipelDate.Size = New System.Drawing.Size(100, 20)
        Me.PayAdditonPrincipelDate.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(191, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Years Remain After Additional Payment"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(196, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Interest Saving After Additional Payment"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(214, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Total Interest Paid After  Additional Payment"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(218, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total Amount Paid After Addidtional Payment"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Additional Payment"
        '
        'txtInterestSavingAddition
        '
        Me.txtInterestSavingAddition.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtInterestSavingAddition.Location = New System.Drawing.Point(313, 93)
        Me.txtInterestSavingAddition.Name = "txtInterestSavingAddition"
        Me.txtInterestSavingAddition.ReadOnly = True
        Me.txtInterestSavingAddition.Size = New System.Drawing.Size(116, 20)
        Me.txtInterestSavingAddition.TabIndex = 24
        Me.txtInterestSavingAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalInterestAddition
        '
        Me.txtTotalInterestAddition.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtTotalInterestAddition.Location = New System.Drawing.Point(313, 67)
        Me.txtTotalInterestAddition.Name = "txtTotalInterestAddition"
        Me.txtTotalInterestAddition.ReadOnly = True
        Me.txtTotalInterestAddition.Size = New System.Drawing.Size(116, 20)
        Me.txtTotalInterestAddition.TabIndex = 23
        Me.txtTotalInterestAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPaidoffAddition
        '
        Me.txtPaidoffAddition.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtPaidoffAddition.Location = New System.Drawing.Point(313, 41)
        Me.txtPaidoffAddition.Name = "txtPaidoffAddition"
        Me.txtPaidoffAddition.ReadOnly = True
        Me.txtPaidoffAddition.Size = New System.Drawing.Size(116, 20)
        Me.txtPaidoffAddition.TabIndex = 22
        Me.txtPaidoffAddition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPayAdditionPrinciple
        '
        Me.txtPayAdditionPrinciple.Location = New System.Drawing.Point(313, 15)
        Me.txtPayAdditionPrinciple.Name = "txtPayAdditionPrinciple"
        Me.txtPayAdditionPrinciple.Size = New System.Drawing.Size(116, 20)
        Me.txtPayAdditionPrinciple.TabIndex = 4
        Me.txtPayAdditionPrinciple.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.comboboxTerm)
        Me.GroupBox1.Controls.Add(Me.lbPayment)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtYears)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtInterestRate)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtIneterestOnly)
        Me.GroupBox1.Controls.Add(Me.txtPaidOff)
        Me.GroupBox1.Controls.Add(Me.txtMonths)
        Me.GroupBox1.Controls.Add(Me.txtMonthlyPayment)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 178)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'comboboxTerm
        '
        Me.comboboxTerm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxTerm.FormattingEnabled = True
        Me.comboboxTerm.Items.AddRange(New Object() {"Bi-Weekly", "Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.comboboxTerm.Location = New System.Drawing.Point(195, 70)
        Me.comboboxTerm.Name = "comboboxTerm"
        Me.comboboxTerm.Size = New System.Drawing.Size(95, 21)
        Me.comboboxTerm.TabIndex = 31
        '
        'lbPayment
        '
        Me.lbPayment.AutoSize = True
        Me.lbPayment.Location = New System.Drawing.Point(6, 152)
        Me.lbPayment.Name = "lbPayment"
        Me.lbPayment.Size = New System.Drawing.Size(88, 13)
        Me.lbPayment.TabIndex = 12
        Me.lbPayment.Text = "Monthly Payment"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Total Interest Paid"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Total Amount Paid"
        '
        'txtYears
        '
        Me.txtYears.Location = New System.Drawing.Point(296, 45)
        Me.txtYears.Name = "txtYears"
        Me.txtYears.Size = New System.Drawing.Size(116, 20)
        Me.txtYears.TabIndex = 2
        Me.txtYears.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Term in Years"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Annual Interest Rate"
        '
        'txtInterestRate
        '
        Me.txtInterestRate.BackColor = System.Drawing.SystemColors.Window
        Me.txtInterestRate.Location = New System.Drawing.Point(296, 19)
        Me.txtInterestRate.MaxLength = 100
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.Size = New System.Drawing.Size(116, 20)
        Me.txtInterestRate.TabIndex = 1
        Me.txtInterestRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Term"
        '
        'txtIneterestOnly
        '
        Me.txtIneterestOnly.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtIneterestOnly.Location = New System.Drawing.Point(296, 123)
        Me.txtIneterestOnly.Name = "txtIneterestOnly"
        Me.txtIneterestOnly.ReadOnly = True
        Me.txtIneterestOnly.Size = New System.Drawing.Size(116, 20)
        Me.txtIneterestOnly.TabIndex = 21
        Me.txtIneterestOnly.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPaidOff
        '
        Me.txtPaidOff.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.txtPaidOff.Location = New System.Drawing.Point(296, 97)
        Me.txtPaidOff.Name = "txtPaidOff"
        Me.txtPaidOff.ReadOnly = True
        Me.txtPaidOff.Size = New System.Drawing.Size(116, 20)
        Me.txtPaidOff.TabIndex = 20
        Me.txtPaidOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonths
        '
        Me.txtMonths.Location = New System.Drawing.Point(296, 71)
        Me.txtMonths.Name = "txtMonths"
        Me.txtMonths.Size = New System.Drawing.Size(116, 20)
        Me.txtMonths.TabIndex = 3
        Me.txtMonths.Tag = "Term in Months"
        Me.txtMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonthlyPayment
        '
        Me.txtMonthlyPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtMonthlyPayment.Location = New System.Drawing.Point(296, 149)
        Me.txtMonthlyPayment.Name = "txtMonthlyPayment"
        Me.txtMonthlyPayment.ReadOnly = True
        Me.txtMonthlyPayment.Size = New System.Drawing.Size(116, 20)
        Me.txtMonthlyPayment.TabIndex = 25
        Me.txtMonthlyPayment.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MonthDataGridViewTextBoxColumn
        '
        Me.MonthDataGridViewTextBoxColumn.DataPropertyName = "Month"
        Me.MonthDataGridViewTextBoxColumn.HeaderText = "Month"
        Me.MonthDataGridViewTextBoxColumn.Name = "MonthDataGridViewTextBoxColumn"
        Me.MonthDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PaymentDateDataGridViewTextBoxColumn
        '
        Me.PaymentDateDataGridViewTextBoxColumn.DataPropertyName = "PaymentDate"
        Me.PaymentDateDataGridViewTextBoxColumn.HeaderText = "Due Date"
        Me.PaymentDateDataGridViewTextBoxColumn.Name = "PaymentDateDataGridViewTextBoxColumn"
        Me.PaymentDateDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PrincipleDataGridViewTextBoxColumn
        '
        Me.PrincipleDataGridViewTextBoxColumn.DataPropertyName = "Principle"
        DataGridViewCellStyle2.Format = "N2"
        Me.PrincipleDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.PrincipleDataGridViewTextBoxColumn.HeaderText = "Principal"
        Me.PrincipleDataGridViewTextBoxColumn.Name = "PrincipleDataGridViewTextBoxColumn"
        Me.PrincipleDataGridViewTextBoxColumn.ReadOnly = True
        '
        'InterestAmountDataGridViewTextBoxColumn
        '
        Me.InterestAmountDataGridViewTextBoxColumn.DataPropertyName = "InterestAmount"
        DataGridViewCellStyle3.Format = "N2"
        Me.InterestAmountDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.InterestAmountDataGridViewTextBoxColumn.HeaderText = "Interest"
        Me.InterestAmountDataGridViewTextBoxColumn.Name = "InterestAmountDataGridViewTextBoxColumn"
        Me.InterestAmountDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PaymentIPDataGridViewTextBoxColumn
        '
        Me.PaymentIPDataGridViewTextBoxColumn.DataPropertyName = "PaymentIP"
        DataGridViewCellStyle4.Format = "N2"
        Me.PaymentIPDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.PaymentIPDataGridViewTextBoxColumn.HeaderText = "Payment = P&I"
        Me.PaymentIPDataGridViewTextBoxColumn.Name = "PaymentIPDataGridViewTextBoxColumn"
        Me.PaymentIPDataGridViewTextBoxColumn.ReadOnly = True
        '
        'AdditionalPrincipleDataGridViewTextBoxColumn
        '
        Me.AdditionalPrincipleDataGridViewTextBoxColumn.DataPropertyName = "AdditionalPrinciple"
        DataGridViewCellStyle5.Format = "N2"
        Me.AdditionalPrincipleDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle5
        Me.AdditionalPrincipleDataGridViewTextBoxColumn.HeaderText = "Additional Payment"
        Me.AdditionalPrincipleDataGridViewTextBoxColumn.Name = "AdditionalPrincipleDataGridViewTextBoxColumn"
        '
        'CurrentUnpaidPrincipleDataGridViewTextBoxColumn
        '
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn.DataPropertyName = "CurrentUnpaidPrinciple"
        DataGridViewCellStyle6.Format = "N2"
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn.HeaderText = "Balance"
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn.Name = "CurrentUnpaidPrincipleDataGridViewTextBoxColumn"
        Me.CurrentUnpaidPrincipleDataGridViewTextBoxColumn.ReadOnly = True
        '
        'YearOfEstimateBindingSource
        '
        Me.YearOfEstimateBindingSource.DataSource = GetType(LoanCalculator.YearOfEstimate)
        '
        'LoanUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl2)
        Me.Name = "LoanUserControl"
        Me.Size = New System.Drawing.Size(949, 655)
        Me.TabControl2.ResumeLayout(False)
        Me.LoanCalculation.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.YearOfEstimateBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents LoanCalculation As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtMonthReducing As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtYearreducing As System.Windows.Forms.TextBox
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents chkAllMonths As System.Windows.Forms.CheckBox
    Friend WithEvents PayAdditonPrincipelDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtInterestSavingAddition As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalInterestAddition As System.Windows.Forms.TextBox
    Friend WithEvents txtPaidoffAddition As System.Windows.Forms.TextBox
    Friend WithEvents txtPayAdditionPrinciple As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents comboboxTerm As System.Windows.Forms.ComboBox
    Friend WithEvents txtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbPayment As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIneterestOnly As System.Windows.Forms.TextBox
    Friend WithEvents txtPaidOff As System.Windows.Forms.TextBox
    Friend WithEvents txtMonths As System.Windows.Forms.TextBox
    Friend WithEvents txtYears As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestRate As System.Windows.Forms.TextBox
    Friend WithEvents txtLoanAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtMonthlyPayment As System.Windows.Forms.TextBox
    Friend WithEvents YearOfEstimateBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents MonthDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PaymentDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrincipleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InterestAmountDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PaymentIPDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdditionalPrincipleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurrentUnpaidPrincipleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
