Imports syreDex

Public Class PostingRulesTests
    <Fact>
    Public Sub TransactionValidationReportsTheLastCheckThatFails()
        FreshStandIns()
        Dim Form = StartProgram()
        Dim Current As Integer = EXOValue("select SEQNO from PERIOD_STATUS where LEDGER = 'D' and AGE = 0")
        Dim LastMonth As Integer = EXOValue("select SEQNO from PERIOD_STATUS where LEDGER = 'D' and AGE = 1")
        Dim Locked As Integer = EXOValue("select SEQNO from PERIOD_STATUS where LEDGER = 'D' and AGE = 40")
        ' The insert and last_insert_id() run as one batch, so the new SEQNO comes back for the
        ' duplicate check.
        Dim Posted As Integer = EXOValue("insert into DR_TRANS (ACCNO, X_SIMPRO_ID) values (1, 'INV-9'); select last_insert_id()")
        Assert.Equal("", TransactionValidationDescription("D", Current, 1, "INV-1"))
        Assert.Equal("", TransactionValidationDescription("D", LastMonth, 1, "INV-1"))
        Assert.Equal("Debtor not found in EXO.", TransactionValidationDescription("D", Current, -1, "INV-1"))
        Assert.Equal("Creditor not found in EXO.", TransactionValidationDescription("C", EXOValue("select SEQNO from PERIOD_STATUS where LEDGER = 'C' and AGE = 0"), -1, "INV-1"))
        ' A period SEQNO of -1 stands for a future date and -99 for an invalid one.
        Assert.Equal("Transaction is future dated relative to EXO.", TransactionValidationDescription("D", -1, 1, "INV-1"))
        Assert.Equal("Transaction date is not a valid date.", TransactionValidationDescription("D", -99, 1, "INV-1"))
        ' With a locked period and an unknown debtor (-1), the locked message wins. A later check
        ' overwrites an earlier one.
        Assert.Equal("Transaction period is locked in EXO.", TransactionValidationDescription("D", Locked, -1, "INV-1"))
        ' A locked period with a transaction already in EXO reports the duplicate, so that check
        ' comes last.
        Assert.Equal("Debtor Transaction is already present in MYOB EXO with SeqNo: " & Posted, TransactionValidationDescription("D", Locked, 1, "INV-9"))
        Form.CurrentPeriodOnly = True
        ' With CurrentPeriodOnly set, last month's period is refused while the current one still
        ' passes.
        Assert.Equal("Transaction period is not current, and 'Current Period Only' is required.", TransactionValidationDescription("D", LastMonth, 1, "INV-1"))
        Assert.Equal("", TransactionValidationDescription("D", Current, 1, "INV-1"))
    End Sub

    <Fact>
    Public Sub TheTaxRateIsFoundFromTheAmounts()
        FreshStandIns()
        StartProgram()
        Dim Message As String = Nothing
        ' With 100 ex and 110.4 inc, the 10.4 tax is accepted as rate 1, so the 0.4 gap is
        ' tolerated and Message stays "".
        Assert.Equal(1, GetDebtorTaxRateFromAmounts("", 100, 110.4, Message))
        Assert.Equal("", Message)
        Assert.Equal(2, GetDebtorTaxRateFromAmounts("", 100, 100, Message))
        Assert.Equal(3, GetCreditorTaxRateFromAmounts("", -40, -44, Message))
        Assert.Equal(4, GetCreditorTaxRateFromAmounts("", 100, 100, Message))
        ' At 112, the tax of 12 against the expected 10 leaves a 2 error, shown in currency
        ' format, and -99 is returned.
        Assert.Equal(-99, GetCreditorTaxRateFromAmounts("", 100, 112, Message))
        Assert.Equal("Creditor Transaction has an Invalid Tax Rate. Tax Amount Error:" & 2.ToString("C") & ".", Message)
        ' A debtor's 25 tax on 100 is reported as a 25% rate, not as an amount error.
        Assert.Equal(-99, GetDebtorTaxRateFromAmounts("", 100, 125, Message))
        Assert.Equal("Debtor Transaction has an Invalid Tax Rate: 25%.", Message)
        ' When the ex amount is zero but the inc amount is not, 0 is returned with a tax amount
        ' message.
        Assert.Equal(0, GetCreditorTaxRateFromAmounts("", 0, 5.5, Message))
        Assert.Equal("Creditor Transaction has an Invalid Tax amount: GST Ex:$0 GST Inc:$5.5", Message)
        Assert.Equal(0, GetDebtorTaxRateFromAmounts("", 0, 0, Message))
        ' The message is cleared again after a failure.
        Assert.Equal("", Message)
    End Sub

    Private Function Split(ByVal Account As String, ByVal IgnoreHyphens As Boolean, ByVal UseBranch As Boolean) As Integer()
        ' Each output starts at -5, so any segment that is not set stays visible as -5.
        Dim Branch As Integer = -5, Code As Integer = -5, SubCode As Integer = -5
        SplitGLAccountIntoSegments(Account, IgnoreHyphens, UseBranch, Branch, Code, SubCode)
        Return {Branch, Code, SubCode}
    End Function

    <Fact>
    Public Sub GLAccountsSplitWithAndWithoutBranchAndHyphens()
        ' Three parts with the branch in use give branch, code and sub. "02" becomes 2.
        Assert.Equal({2, 4000, 10}, Split("02-4000-10", False, True))
        ' With the branch in use, the first of two parts is taken as the branch.
        Assert.Equal({4000, 10, -5}, Split("4000-10", False, True))
        Assert.Equal({-5, 4000, -5}, Split("4000", False, True))
        Assert.Equal({-5, 4000, 10}, Split("4000-10", False, False))
        Assert.Equal({-5, 4000, 10}, Split("02-4000-10", False, False))
        ' Ignoring hyphens joins the parts into a single code, 400010.
        Assert.Equal({-5, 400010, -5}, Split("4000-10", True, False))
        ' Four parts match no pattern, so nothing is set.
        Assert.Equal({-5, -5, -5}, Split("1-2-3-4", False, True))
        ' The non-numeric part "GST" leaves the code at -5 while branch and sub are still set.
        Assert.Equal({1, -5, 10}, Split("1-GST-10", False, True))
    End Sub

    Private Function Address(ByVal Street As String, ByVal Lines As Integer, ByVal AddPostcode As Boolean) As String()
        ' The six slots take the address lines A(0) to A(5).
        Dim A(5) As String
        Convert_simPRO_Address_to_EXO(Street, "Pyrmont", "NSW", "2009", A(0), A(1), A(2), A(3), A(4), A(5), Lines, AddPostcode)
        Return A
    End Function

    <Fact>
    Public Sub AddressesSpreadOverEXOLinesWithTheSuburbAfterTheStreet()
        ' Street lines come first, then suburb and state joined by two spaces, and unused slots
        ' stay Nothing.
        Assert.Equal({"Level 2", "15 Bay St", "Pyrmont  NSW", Nothing, Nothing, Nothing}, Address("Level 2" & vbCrLf & "15 Bay St", 4, False))
        ' With an empty street, the first line is "" and the postcode follows the state after two
        ' spaces.
        Assert.Equal({"", "Pyrmont  NSW  2009", Nothing, Nothing, Nothing, Nothing}, Address("", 6, True))
        Assert.Equal({"1", "2", "3", "Pyrmont  NSW", "5", Nothing}, Address(String.Join(vbCrLf, {"1", "2", "3", "4", "5"}), 4, False))
        ' A bare vbLf does not split the street; lines break only on vbCrLf.
        Assert.Equal({"1" & vbLf & "2", "Pyrmont  NSW", Nothing, Nothing, Nothing, Nothing}, Address("1" & vbLf & "2", 5, False))
    End Sub

    <Fact>
    Public Sub CostCentreStockCodesDropSeparatorsAndCarryTheCompany()
        ' Spaces, hyphens and slashes are removed and the base is shortened, more so when the
        ' "_12" company suffix is added. A company of 0 adds no suffix.
        Assert.Equal("PlumbingResidential_12", GetStockcodeFromDepartment("Plumbing - Residential/Commercial", 12))
        Assert.Equal("PlumbingResidentialComm", GetStockcodeFromDepartment("Plumbing - Residential/Commercial", 0))
        ' A backslash is removed as well.
        Assert.Equal("AirCon", GetStockcodeFromDepartment("Air\Con", 0))
    End Sub
End Class
