''' <summary>
''' Reads setup values from an accounting database and writes records into it over OleDb, opening a
''' short-lived connection on each call and sending each command as a T-SQL batch string. Lookup
''' functions map external identifiers, tax amounts, payment descriptions, stock codes and GL
''' account strings to the database's own numbers, and return markers such as -1, -99 or 0 when
''' nothing matches. Creation functions call stored procedures and return the sequence number the
''' procedure writes out. An invoice header must therefore exist before its lines, and payment and
''' invoice sequence numbers feed AllocateDrPayment. The GL resolver subs share one pattern: split
''' the account string, check the sub-account and the branch, and fall back to gl_control defaults,
''' with several reading Form1.EXOSQLConnectionString and Form1.EXOBranchNo.
''' </summary>
Module Module_EXO

    ''' <summary>
    ''' Returns the UserName from General_Info. If several rows exist, the last one read wins; with
    ''' no rows the result stays an empty string.
    ''' </summary>
    Public Function GetEXOCompanyName(ByVal SQLConnectionString As String) As String
        Dim m_CompanyName As String = ""
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strMessage As String
        Try
            cn.Open()
            oCmd = New OleDb.OleDbCommand("Select UserName from General_Info", cn)
            oDR = oCmd.ExecuteReader()
            ' Each Read overwrites the previous value, so only the final row survives the loop.
            While (oDR.Read())
                m_CompanyName = Convert.ToString(oDR("UserName"))
            End While
        Catch ex As Exception
            ' Any failure from Open through Read lands here. The user sees a message box, and the
            ' function still returns whatever was read before the error.
            strMessage = "Error retrieving EXO Database Name" & vbCrLf & vbCrLf & "Make sure that the EXO connection details are correct"
            MessageBox.Show(strMessage, "syreDex Access Error")
        End Try
        ' Close sits outside the Try, so it also runs after a caught error. In ADO.NET, closing a
        ' connection that never opened does nothing.
        cn.Close()
        Return m_CompanyName
    End Function

    ''' <summary>
    ''' Follows the GetEXOCompanyName pattern but converts Software_Version with Convert.ToInt32. A
    ''' result of 0, the Integer default, means either no row was read or an error was caught and
    ''' shown.
    ''' </summary>
    Public Function GetEXOVersion(ByVal SQLConnectionString As String) As Integer
        Dim m_EXOVersion As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strMessage As String

        Try
            cn.Open()
            oCmd = New OleDb.OleDbCommand("Select Software_Version from General_Info", cn)
            oDR = oCmd.ExecuteReader()
            While (oDR.Read())
                m_EXOVersion = Convert.ToInt32(oDR("Software_Version"))
            End While
        Catch ex As Exception
            strMessage = "Error retrieving EXO Database Version" & vbCrLf & vbCrLf & "Make sure that the EXO connection details are correct."
            MessageBox.Show(strMessage, "syreDex Access Error")
        End Try
        cn.Close()
        Return m_EXOVersion
    End Function

    ''' <summary>
    ''' Gets the debtor tax rate number for an account. It runs the sales-tax procedure with two
    ''' OUTPUT variables, then selects them back as a one-row result so a data reader can read them.
    ''' TaxRate is selected but not used. The connection opens outside any Try, so connection and
    ''' query errors reach the caller.
    ''' </summary>
    Public Function GetDrTaxRateNo(ByVal SQLConnectionString As String, ByVal AccNo As Integer) As Integer
        Dim m_DrTaxRateNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim StrSQL As String = ""
        StrSQL += "Declare @taxRateNo as int " & vbCrLf
        StrSQL += "Declare @taxRate as float " & vbCrLf
        ' AccNo is an Integer, so its text is inlined directly as the procedure's second argument.
        StrSQL += "exec RALNONO_GetSalesTaxNo '', " & AccNo.ToString & ",@taxRateNo output, @taxRate output " & vbCrLf
        StrSQL += "select @taxRateNo as TaxRateNo, @taxRate as TaxRate"
        oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read())
            ' The Object value is converted implicitly to Integer. The closing SELECT always
            ' produces one row, so the loop runs once.
            m_DrTaxRateNo = (oDR("TaxRateNo"))
        End While
        oDR.Close()
        cn.Close()
        Return m_DrTaxRateNo
    End Function
    ''' <summary>
    ''' Reads BSBRANCH from the first GL_CONTROL row. Every GL resolver in this module falls back to
    ''' this branch when Validate_GLBranch rejects a branch. The result is 0 if the table has no
    ''' rows.
    ''' </summary>
    Public Function GetBalanceSheetBranchNo(ByVal SQLConnectionString As String) As Integer
        Dim m_BSBRANCH As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim StrSQL As String = "select top 1 BSBRANCH from GL_CONTROL"
        oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read())
            m_BSBRANCH = (oDR("BSBRANCH"))
        End While
        oDR.Close()
        cn.Close()
        Return m_BSBRANCH
    End Function
    ''' <summary>
    ''' Creditor mirror of GetDrTaxRateNo. It calls the purchase-tax procedure but uses the same
    ''' output-variable-to-SELECT pattern and the same error behaviour.
    ''' </summary>
    Public Function GetCrTaxRateNo(ByVal SQLConnectionString As String, ByVal AccNo As Integer) As Integer
        Dim m_CrTaxRateNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim StrSQL As String = ""
        StrSQL += "Declare @taxRateNo as int " & vbCrLf
        StrSQL += "Declare @taxRate as float " & vbCrLf
        StrSQL += "exec RALNONO_GetPurchaseTaxNo '', " & AccNo.ToString & ",@taxRateNo output, @taxRate output " & vbCrLf
        StrSQL += "select @taxRateNo as TaxRateNo, @taxRate as TaxRate"
        oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read())
            m_CrTaxRateNo = (oDR("TaxRateNo"))
        End While
        oDR.Close()
        cn.Close()
        Return m_CrTaxRateNo
    End Function
    ''' <summary>
    ''' Sends every debtor field to the merge procedure in one batch. Each value is first assigned
    ''' to a declared T-SQL variable, and the procedure receives the variables by position, so the
    ''' exec line must list them in the procedure's parameter order. Exec_Query is handed the
    ''' connection unopened. No return type is declared, and True is returned once Exec_Query
    ''' returns.
    ''' </summary>
    Public Function Merge_Debtor(ByVal SQLConnectionString As String, _
                            ByVal ID As String, _
                            ByVal Name As String, _
                            ByVal Address1 As String, _
                            ByVal Address2 As String, _
                            ByVal Address3 As String, _
                            ByVal Address4 As String, _
                            ByVal Address5 As String, _
                            ByVal Postcode As String, _
                            ByVal DelAddr1 As String, _
                            ByVal DelAddr2 As String, _
                            ByVal DelAddr3 As String, _
                            ByVal DelAddr4 As String, _
                            ByVal DelAddr5 As String, _
                            ByVal DelAddr6 As String, _
                            ByVal Phone As String, _
                            ByVal Fax As String, _
                            ByVal Email As String, _
                            ByVal Notes As String, _
                            ByVal TaxReg As String, _
                            ByVal WEBSITE As String)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strValues As String = Nothing

        strValues = ""
        ' Each SET assigns to a sized varchar variable, and SQL Server silently truncates longer
        ' text. For example, a 60-character name keeps its first 50 characters, while Email allows
        ' 100 and Notes 4096.
        strValues += "Declare @ID varchar(50) set @ID= " & Clean(ID) & vbCrLf
        strValues += "Declare @Name varchar(50) set @Name= " & Clean(Name) & vbCrLf
        strValues += "Declare @Address1 varchar(50) set @Address1= " & Clean(Address1) & vbCrLf
        strValues += "Declare @Address2 varchar(50) set @Address2= " & Clean(Address2) & vbCrLf
        strValues += "Declare @Address3 varchar(50) set @Address3= " & Clean(Address3) & vbCrLf
        strValues += "Declare @Address4 varchar(50) set @Address4= " & Clean(Address4) & vbCrLf
        strValues += "Declare @Address5 varchar(50) set @Address5= " & Clean(Address5) & vbCrLf
        strValues += "Declare @Postcode varchar(50) set @Postcode= " & Clean(Postcode) & vbCrLf
        strValues += "Declare @DelAddr1 varchar(50) set @DelAddr1= " & Clean(DelAddr1) & vbCrLf
        strValues += "Declare @DelAddr2 varchar(50) set @DelAddr2= " & Clean(DelAddr2) & vbCrLf
        strValues += "Declare @DelAddr3 varchar(50) set @DelAddr3= " & Clean(DelAddr3) & vbCrLf
        strValues += "Declare @DelAddr4 varchar(50) set @DelAddr4= " & Clean(DelAddr4) & vbCrLf
        strValues += "Declare @DelAddr5 varchar(50) set @DelAddr5= " & Clean(DelAddr5) & vbCrLf
        strValues += "Declare @DelAddr6 varchar(50) set @DelAddr6= " & Clean(DelAddr6) & vbCrLf
        strValues += "Declare @Phone varchar(50) set @Phone= " & Clean(Phone) & vbCrLf
        strValues += "Declare @Fax varchar(50) set @Fax= " & Clean(Fax) & vbCrLf
        strValues += "Declare @Email varchar(100) set @Email= " & Clean(Email) & vbCrLf
        strValues += "Declare @Notes varchar(4096) set @Notes= " & Clean(Notes) & vbCrLf
        strValues += "Declare @TaxReg varchar(50) set @TaxReg= " & Clean(TaxReg) & vbCrLf
        strValues += "Declare @WEBSITE varchar(50) set @WEBSITE= " & Clean(WEBSITE) & vbCrLf
        ' Adding a field needs both a new Declare line above and a matching slot here, in the
        ' position the procedure expects.
        strValues += " exec RALNONO_Merge_Debtor @ID,@Name,@Address1,@Address2,@Address3,@Address4,@Address5,@Postcode,@DelAddr1,@DelAddr2,@DelAddr3,@DelAddr4,@DelAddr5,@DelAddr6,@Phone,@Fax,@Email,@Notes,@TaxReg,@WEBSITE"
        Exec_Query(strValues, cn)
        Return True
    End Function
    ''' <summary>
    ''' Creditor counterpart of Merge_Debtor with account group and bank fields added. ACCGROUP is
    ''' an Integer and is inlined as a literal rather than declared as a variable. True is returned
    ''' once Exec_Query returns.
    ''' </summary>
    Public Function Merge_Creditor(ByVal SQLConnectionString As String, _
                          ByVal ID As String, _
                           ByVal Name As String, _
                           ByVal Address1 As String, _
                           ByVal Address2 As String, _
                           ByVal Address3 As String, _
                           ByVal Address4 As String, _
                           ByVal Address5 As String, _
                           ByVal Postcode As String, _
                           ByVal DelAddr1 As String, _
                           ByVal DelAddr2 As String, _
                           ByVal DelAddr3 As String, _
                           ByVal DelAddr4 As String, _
                           ByVal DelAddr5 As String, _
                           ByVal DelAddr6 As String, _
                           ByVal Phone As String, _
                           ByVal Fax As String, _
                           ByVal Email As String, _
                           ByVal Notes As String, _
                           ByVal TaxReg As String, _
                           ByVal WEBSITE As String, _
                           ByVal ACCGROUP As Integer, _
                           ByVal BSBNO As String, _
                           ByVal BANK_ACCOUNT As String, _
                           ByVal AccountName As String)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strValues As String = Nothing

        strValues = ""
        strValues += "Declare @ID varchar(50) set @ID= " & Clean(ID) & vbCrLf
        strValues += "Declare @Name varchar(50) set @Name= " & Clean(Name) & vbCrLf
        strValues += "Declare @Address1 varchar(50) set @Address1= " & Clean(Address1) & vbCrLf
        strValues += "Declare @Address2 varchar(50) set @Address2= " & Clean(Address2) & vbCrLf
        strValues += "Declare @Address3 varchar(50) set @Address3= " & Clean(Address3) & vbCrLf
        strValues += "Declare @Address4 varchar(50) set @Address4= " & Clean(Address4) & vbCrLf
        strValues += "Declare @Address5 varchar(50) set @Address5= " & Clean(Address5) & vbCrLf
        strValues += "Declare @Postcode varchar(50) set @Postcode= " & Clean(Postcode) & vbCrLf
        strValues += "Declare @DelAddr1 varchar(50) set @DelAddr1= " & Clean(DelAddr1) & vbCrLf
        strValues += "Declare @DelAddr2 varchar(50) set @DelAddr2= " & Clean(DelAddr2) & vbCrLf
        strValues += "Declare @DelAddr3 varchar(50) set @DelAddr3= " & Clean(DelAddr3) & vbCrLf
        strValues += "Declare @DelAddr4 varchar(50) set @DelAddr4= " & Clean(DelAddr4) & vbCrLf
        strValues += "Declare @DelAddr5 varchar(50) set @DelAddr5= " & Clean(DelAddr5) & vbCrLf
        strValues += "Declare @DelAddr6 varchar(50) set @DelAddr6= " & Clean(DelAddr6) & vbCrLf
        strValues += "Declare @Phone varchar(50) set @Phone= " & Clean(Phone) & vbCrLf
        strValues += "Declare @Fax varchar(50) set @Fax= " & Clean(Fax) & vbCrLf
        strValues += "Declare @Email varchar(100) set @Email= " & Clean(Email) & vbCrLf
        strValues += "Declare @Notes varchar(4096) set @Notes= " & Clean(Notes) & vbCrLf
        strValues += "Declare @TaxReg varchar(50) set @TaxReg= " & Clean(TaxReg) & vbCrLf
        strValues += "Declare @WEBSITE varchar(50) set @WEBSITE= " & Clean(WEBSITE) & vbCrLf
        ' Bank details go through the same declare-and-set route, so like the address fields they
        ' are cut to 50 characters.
        strValues += "Declare @BSBNO varchar(50) set @BSBNO= " & Clean(BSBNO) & vbCrLf
        strValues += "Declare @BANK_ACCOUNT varchar(50) set @BANK_ACCOUNT= " & Clean(BANK_ACCOUNT) & vbCrLf
        strValues += "Declare @AccountName varchar(50) set @AccountName= " & Clean(AccountName) & vbCrLf
        ' The argument order is positional: the twenty string variables, then the numeric account
        ' group between @WEBSITE and @BSBNO, then the three bank variables.
        strValues += "exec RALNONO_Merge_Creditor @ID ,@Name,@Address1,@Address2,@Address3,@Address4,@Address5,@Postcode,@DelAddr1,@DelAddr2,@DelAddr3,@DelAddr4,@DelAddr5,@DelAddr6,@Phone,@Fax,@Email,@Notes,@TaxReg,@WEBSITE," & ACCGROUP.ToString & ",@BSBNO,@BANK_ACCOUNT,@AccountName"
        Exec_Query(strValues, cn)
        Return True
    End Function

    ''' <summary>
    ''' Maps a transaction date to a period sequence number for one ledger letter, using the scalar
    ''' function RALNONO_GetDatePeriodSeqno. The result is -1 when the function yields NULL and -99
    ''' when executing or reading throws. The connection opens before the Try, so a failure to
    ''' connect still reaches the caller. The result is the seqno that GetEXOPeriodAge and
    ''' GetEXOPeriodStatus take.
    ''' </summary>
    Public Function GetEXOPeriodSeqno(ByVal SQLConnectionString As String, ByVal TransDate As Date, ByVal Ledger As Char) As Integer
        Dim m_PeriodSeqno As Integer
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        ' The yyyyMMdd format is read the same way by SQL Server under every language and
        ' date-format setting. Ledger is a single Char placed inside quotes.
        Dim strSql As String = "Select dbo.RALNONO_GetDatePeriodSeqno('" & TransDate.ToString("yyyyMMdd") & "','" & Ledger & "') as PeriodSeqno"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        Try
            oDr = oCmd.ExecuteReader()
            While (oDr.Read())
                ' A scalar SELECT returns exactly one row, so the NULL branch is the only way the
                ' function reports that no period covers the date.
                If IsDBNull(oDr("PeriodSeqno")) Then
                    m_PeriodSeqno = -1
                Else
                    m_PeriodSeqno = CType(oDr("PeriodSeqno"), Integer)
                End If
            End While
            oDr.Close()
            cn.Close()
        Catch ex As Exception
            ' The value -99 marks an execution failure and keeps it distinct from the -1 returned
            ' for a NULL result.
            m_PeriodSeqno = -99
        End Try
        Return m_PeriodSeqno
    End Function

    ''' <summary>
    ''' Reads the Age of one period from PERIOD_STATUS by ledger and sequence number. The result is
    ''' -1 when Age is NULL and 0 when no row matches, so 0 covers both a missing period and an age
    ''' of zero.
    ''' </summary>
    Public Function GetEXOPeriodAge(ByVal SQLConnectionString As String, ByVal EXOPeriodSeqno As Integer, ByVal Ledger As Char) As Integer
        Dim m_PeriodAge As Integer
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim strSql As String = "select Age from PERIOD_STATUS where LEDGER='" & Ledger & "' and Seqno = " & EXOPeriodSeqno.ToString
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            If IsDBNull(oDr("Age")) Then
                m_PeriodAge = -1
            Else
                m_PeriodAge = CType(oDr("Age"), Integer)
            End If
        End While
        oDr.Close()
        cn.Close()
        Return m_PeriodAge
    End Function

    ''' <summary>
    ''' Reads the Locked flag for the same ledger and seqno key. A NULL flag comes back as "Y". With
    ''' no matching row the result is the default Char, Chr(0), which equals neither "Y" nor "N".
    ''' </summary>
    Public Function GetEXOPeriodStatus(ByVal SQLConnectionString As String, ByVal EXOPeriodSeqno As Integer, ByVal Ledger As Char) As Char
        Dim m_PeriodStatus As Char
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim strSql As String = "select Locked from PERIOD_STATUS where LEDGER='" & Ledger & "' and Seqno = " & EXOPeriodSeqno.ToString
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            If IsDBNull(oDr("Locked")) Then
                ' An unset flag reads the same as a stored "Y" to any caller comparing against
                ' "Y".
                m_PeriodStatus = "Y"
            Else
                m_PeriodStatus = CType(oDr("Locked"), Char)
            End If
        End While
        oDr.Close()
        cn.Close()
        Return m_PeriodStatus
    End Function


    ''' <summary>
    ''' Finds the debtor account whose X_SIMPRO_ID equals the id, or -1 when none does. When several
    ''' accounts share the id, TOP 1 with ORDER BY accno picks the lowest account number.
    ''' </summary>
    Public Function GetEXODrAccNo(ByVal SQLConnectionString As String, ByVal ID As String) As Integer
        Dim m_DrAccNo As Integer = -1
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        ' Single quotes are doubled so the id stays inside its string literal; for example, AB'C
        ' is sent as 'AB''C'.
        Dim strSql As String = "Select Top 1 AccNo from Dr_Accs where X_SIMPRO_ID= '" & Replace(ID, "'", "''") & "' order by accno"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            m_DrAccNo = (oDr("AccNo"))
        End While
        oDr.Close()
        cn.Close()
        Return m_DrAccNo
    End Function

    ''' <summary>
    ''' Creditor version of GetEXODrAccNo against Cr_Accs, with the same -1 default and the same
    ''' lowest-AccNo choice when ids are duplicated.
    ''' </summary>
    Public Function GetEXOCrAccNo(ByVal SQLConnectionString As String, ByVal ID As String) As Integer
        Dim m_CrAccNo As Integer = -1
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        'If the supplier is inactive in Exo, simpro will delete their code and create a new supplier for future purchase orders.
        Dim strSql As String = "Select Top 1 AccNo from Cr_Accs where X_SIMPRO_ID= '" & Replace(ID, "'", "''") & "' order by accno"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            m_CrAccNo = (oDr("AccNo"))
        End While
        oDr.Close()
        cn.Close()
        Return m_CrAccNo
    End Function

    ''' <summary>
    ''' Returns the Dr_Trans Seqno carrying the id, or -1. ORDER BY seqno DESC with TOP 1 picks the
    ''' highest Seqno, so when one id appears on several transactions the latest one wins.
    ''' </summary>
    Public Function GetDrInvoiceSeqno(ByVal SQLConnectionString As String, ByVal simPROInvoiceNo As String) As Integer
        Dim m_InvoiceSeqno As Integer = -1
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim strSql As String = "Select Top 1 Seqno from Dr_Trans where X_SIMPRO_ID= '" & Replace(simPROInvoiceNo, "'", "''") & "' order by seqno desc"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            m_InvoiceSeqno = (oDr("Seqno"))
        End While
        oDr.Close()
        cn.Close()
        Return m_InvoiceSeqno
    End Function

    ''' <summary>
    ''' Creates a debtor invoice header through RALNONO_Create_DrInv_Hdr_Record and returns the
    ''' sequence number from its OUTPUT parameter. That number is the HDR_SEQNO that
    ''' CreateDebtorInvoiceStockLine needs. Text fields travel as declared variables, while numbers,
    ''' dates and the id are inlined as literals. The result is 0 if no row is read.
    ''' </summary>
    Public Function CreateDebtorInvoiceHeader(ByVal SQLConnectionString As String, ByVal AccNo As Integer, ByVal Transdate As Date, ByVal InvNo As String, ByVal Ref1 As String, ByVal Ref2 As String, _
                                              ByVal SubTotal As Double, ByVal TaxTotal As Double, ByVal DueDate As Date, ByVal X_SIMPRO_ID As String, ByVal GLBranch As Integer, ByVal CompanyNo As Integer) As Integer
        Dim InvoiceSeqno As Integer

        Dim StaffNo As Integer
        ' GetStaffNo opens and closes its own connection, so it runs before this function opens
        ' cn.
        StaffNo = GetStaffNo(SQLConnectionString)

        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        ' @SeqNo receives the new header number, and the final SELECT turns it into a row the
        ' reader can pick up.
        Dim strSQL As String = "Declare @SeqNo int " & vbCrLf
        strSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(InvNo) & vbCrLf
        strSQL += "Declare @Ref1 varchar(50) set @Ref1= " & Clean(Ref1) & vbCrLf
        strSQL += "Declare @Ref2 varchar(50) set @Ref2= " & Clean(Ref2) & vbCrLf
        ' The empty string arguments fill positional slots between DueDate and X_SIMPRO_ID.
        ' Amounts are written in the invariant culture, so a decimal comma never splits one.
        strSQL += "exec RALNONO_Create_DrInv_Hdr_Record " & AccNo.ToString & ",'" & Transdate.ToString("yyyyMMdd") & "',@InvNo,@Ref1,@Ref2," & SubTotal.ToString(Globalization.CultureInfo.InvariantCulture) & "," & TaxTotal.ToString(Globalization.CultureInfo.InvariantCulture) & "," & StaffNo.ToString & ",'" & DueDate.ToString("yyyyMMdd") & "','','','','','','','" & Replace(X_SIMPRO_ID, "'", "''") & "'," & CompanyNo.ToString & "," & GLBranch.ToString & ",@SeqNo  OUTPUT" & vbCrLf

        strSQL += "Select @Seqno as SeqNo"
        Dim oCmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            InvoiceSeqno = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()

        cn.Close()
        Return InvoiceSeqno
    End Function

    ''' <summary>
    ''' Adds one stock line to an existing debtor invoice, identified by both the invoice number and
    ''' the HDR_SEQNO from CreateDebtorInvoiceHeader. Analysis, GLBranch and GLSubcode are Integers
    ''' joined with the &amp; operator, which turns them into their digit text. The result is the
    ''' new line's sequence number, or 0 if no row is read.
    ''' </summary>
    Public Function CreateDebtorInvoiceStockLine(ByVal SQLConnectionString As String, _
                                                 ByVal AccNo As Integer, _
                                                 ByVal INVNO As String, _
                                                 ByVal HDR_SEQNO As Integer, _
                                                 ByVal STOCKCODE As String, _
                                                 ByVal DESCRIPTION As String, _
                                                 ByVal QUANTITY As Double, _
                                                 ByVal UNITPRICE As Double, _
                                                 ByVal UNITCOST As Double, _
                                                 ByVal TAXRATE_NO As Integer, _
                                                 ByVal TransDate As Date, _
                                                 ByVal Analysis As Integer, _
                                                 ByVal GLBranch As Integer, _
                                                 ByVal GLSubcode As Integer) As Integer
        Dim LineSeqNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        Dim StrSQL As String = "Declare @SeqNo int " & vbCrLf
        StrSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(INVNO) & vbCrLf
        StrSQL += "Declare @STOCKCODE varchar(50) set @STOCKCODE= " & Clean(STOCKCODE) & vbCrLf
        StrSQL += "Declare @DESCRIPTION varchar(50) set @DESCRIPTION= " & Clean(DESCRIPTION) & vbCrLf
        ' The procedure fixes this order: account, invoice, header, stock code, description,
        ' quantity, price, cost, tax rate, date, analysis, branch, subcode, then the output.
        StrSQL += "exec RALNONO_Create_DrInv_StockLine_Record " & AccNo.ToString & ",@InvNo," & HDR_SEQNO.ToString & ",@STOCKCODE,@DESCRIPTION," & QUANTITY.ToString(Globalization.CultureInfo.InvariantCulture) & "," & UNITPRICE.ToString(Globalization.CultureInfo.InvariantCulture) & "," & UNITCOST.ToString(Globalization.CultureInfo.InvariantCulture) & "," & TAXRATE_NO.ToString & ",'" & TransDate.ToString("yyyyMMdd") & "'," & Analysis & "," & GLBranch & "," & GLSubcode & ",@SeqNo  OUTPUT" & vbCrLf
        StrSQL += "Select @Seqno as SeqNo"
        Dim oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            LineSeqNo = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return LineSeqNo
    End Function

    ''' <summary>
    ''' Records a debtor payment through RALNONO_Create_Dr_Payment and returns the new payment
    ''' sequence number, which AllocateDrPayment takes as its first argument. SO_Seqno,
    ''' DepositStatus, GLCode and GLSubCode are passed through unchanged. The result is 0 if no row
    ''' is read.
    ''' </summary>
    Public Function CreateDebtorPayment(ByVal SQLConnectionString As String, ByVal AccNo As Integer, ByVal Transdate As Date, ByVal PayType As Integer, ByVal InvNo As String, ByVal Ref2 As String, _
                                           ByVal Amount As Double, ByVal Branchno As Integer, ByVal Currencyno As Integer, ByVal ExchangeRate As Double, _
                                           ByVal X_SIMPRO_ID As String, ByVal SO_Seqno As Integer, ByVal DepositStatus As Integer, ByVal GLCode As Integer, ByVal GLSubCode As Integer, ByVal CompanyNo As Integer) As Integer
        Dim PmtSeqno As Integer
        Dim StaffNo As Integer

        StaffNo = 0
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim strSQL As String = "Declare @SeqNo int " & vbCrLf
        strSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(InvNo) & vbCrLf
        strSQL += "Declare @Ref2 varchar(50) set @Ref2= " & Clean(Ref2) & vbCrLf
        ' The exec text ends with "output " and has no line break, so that trailing space is the
        ' only thing separating it from the following Select. The empty string literal after the
        ' exchange rate fills a positional slot.
        strSQL += "exec RALNONO_Create_Dr_Payment " & AccNo.ToString & ",'" & Transdate.ToString("yyyyMMdd") & "'," & PayType.ToString & ",@InvNo,@Ref2," & Amount.ToString(Globalization.CultureInfo.InvariantCulture) & "," & _
                "" & Branchno.ToString & "," & Currencyno.ToString & "," & ExchangeRate.ToString(Globalization.CultureInfo.InvariantCulture) & ",''," & SO_Seqno.ToString & "," & DepositStatus.ToString & ",'" & Replace(X_SIMPRO_ID, "'", "''") & "'," & GLCode.ToString & "," & GLSubCode.ToString & "," & CompanyNo.ToString & ",@Seqno output "
        strSQL += "Select @Seqno as SeqNo" & vbCrLf
        Dim oCmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            PmtSeqno = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return PmtSeqno
    End Function

    ''' <summary>
    ''' Links a payment to an invoice by their two sequence numbers through
    ''' RALNONO_Create_Dr_Allocation and returns the allocation number from the OUTPUT variable. No
    ''' return type is declared, so the Integer is returned as an Object. Here the date comes before
    ''' the amount in the argument list.
    ''' </summary>
    Public Function AllocateDrPayment(ByVal SQLConnectionString As String, ByVal DrPaymentSeqno As Integer, ByVal DrInvoiceSeqno As Integer, ByVal Amount As Double, ByVal AllocationDate As Date)
        Dim AllocNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim strSql As String = "Declare @AllocNo int " & vbCrLf
        strSql += "exec RALNONO_Create_Dr_Allocation " & DrPaymentSeqno.ToString & "," & DrInvoiceSeqno.ToString & ",'" & AllocationDate.ToString("yyyyMMdd") & "'," & Amount.ToString(Globalization.CultureInfo.InvariantCulture) & ", @AllocNo OUTPUT" & vbCrLf
        strSql += "Select @AllocNo as AllocNo"
        Dim oCmd = New OleDb.OleDbCommand(strSql, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            AllocNo = CType(oDr("AllocNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return AllocNo
    End Function


    ''' <summary>
    ''' Builds a creditor invoice header like CreateDebtorInvoiceHeader, but passes ManualRounding
    ''' after TaxTotal and has no run of blank arguments, so the id follows DueDate directly. Its
    ''' result is the HDR_SEQNO for the creditor stock and GL line functions.
    ''' </summary>
    Public Function CreateCreditorInvoiceHeader(ByVal SQLConnectionString As String, ByVal AccNo As Integer, ByVal Transdate As Date, ByVal InvNo As String, ByVal Ref1 As String, ByVal Ref2 As String, _
                                              ByVal SubTotal As Double, ByVal TaxTotal As Double, ByVal ManualRounding As Double, ByVal DueDate As Date, ByVal X_SIMPRO_ID As String, ByVal GLBranch As Integer, ByVal CompanyNo As Integer) As Integer
        Dim InvoiceSeqno As Integer

        Dim StaffNo As Integer
        ' The staff number is fetched on its own connection before cn is opened.
        StaffNo = GetStaffNo(SQLConnectionString)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        Dim strSQL As String = "Declare @SeqNo int " & vbCrLf
        strSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(InvNo) & vbCrLf
        strSQL += "Declare @Ref1 varchar(50) set @Ref1= " & Clean(Ref1) & vbCrLf
        strSQL += "Declare @Ref2 varchar(50) set @Ref2= " & Clean(Ref2) & vbCrLf

        strSQL += "exec RALNONO_Create_CrInv_Hdr_Record " & AccNo.ToString & ",'" & Transdate.ToString("yyyyMMdd") & "',@InvNo,@Ref1,@Ref2," & SubTotal.ToString(Globalization.CultureInfo.InvariantCulture) & "," & TaxTotal.ToString(Globalization.CultureInfo.InvariantCulture) & "," & ManualRounding.ToString(Globalization.CultureInfo.InvariantCulture) & "," & StaffNo.ToString & ",'" & DueDate.ToString("yyyyMMdd") & "','" & Replace(X_SIMPRO_ID, "'", "''") & "'," & CompanyNo.ToString & "," & GLBranch.ToString & ",@SeqNo  OUTPUT" & vbCrLf
        strSQL += "Select @Seqno as SeqNo"
        Dim oCmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            InvoiceSeqno = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return InvoiceSeqno
    End Function

    ''' <summary>
    ''' Adds a stock line to a creditor invoice. Compared with the debtor version it takes no unit
    ''' cost, analysis or subcode, so after the date only GLBranch comes before the output.
    ''' </summary>
    Public Function CreateCreditorInvoiceStockLine(ByVal SQLConnectionString As String, _
                                                 ByVal AccNo As Integer, _
                                                 ByVal INVNO As String, _
                                                 ByVal HDR_SEQNO As Integer, _
                                                 ByVal STOCKCODE As String, _
                                                 ByVal DESCRIPTION As String, _
                                                 ByVal QUANTITY As Double, _
                                                 ByVal UNITPRICE As Double, _
                                                 ByVal TAXRATE_NO As Integer, _
                                                 ByVal TransDate As Date, _
                                                 ByVal GLBranch As Integer) As Integer
        Dim LineSeqNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        Dim StrSQL As String = "Declare @SeqNo int " & vbCrLf
        StrSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(INVNO) & vbCrLf
        StrSQL += "Declare @STOCKCODE varchar(50) set @STOCKCODE= " & Clean(STOCKCODE) & vbCrLf
        StrSQL += "Declare @DESCRIPTION varchar(50) set @DESCRIPTION= " & Clean(DESCRIPTION) & vbCrLf
        StrSQL += "exec RALNONO_Create_CrInv_StockLine_Record " & AccNo.ToString & ",@InvNo," & HDR_SEQNO.ToString & ",@STOCKCODE,@DESCRIPTION," & QUANTITY.ToString(Globalization.CultureInfo.InvariantCulture) & "," & UNITPRICE.ToString(Globalization.CultureInfo.InvariantCulture) & "," & TAXRATE_NO.ToString & ",'" & TransDate.ToString("yyyyMMdd") & "'," & GLBranch & ",@SeqNo  OUTPUT" & vbCrLf
        StrSQL += "Select @Seqno as SeqNo"
        Dim oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            LineSeqNo = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return LineSeqNo
    End Function

    ''' <summary>
    ''' Adds a general-ledger line to a creditor invoice; unlike the stock line function, it takes
    ''' no STOCKCODE. The three ByRef results of GetGLExpenseAccount or GetStockItemExpenseGLCodes
    ''' match the GLBranch, GLCode and GLSubCode parameters. The result is the new line sequence
    ''' number, or 0.
    ''' </summary>
    Public Function CreateCreditorInvoiceGLLine(ByVal SQLConnectionString As String, _
                                            ByVal AccNo As Integer, _
                                            ByVal INVNO As String, _
                                            ByVal HDR_SEQNO As Integer, _
                                             ByVal GLBranch As Integer, _
                                            ByVal GLCode As Integer, _
                                            ByVal GLSubCode As Integer, _
                                            ByVal DESCRIPTION As String, _
                                            ByVal QUANTITY As Double, _
                                            ByVal UNITPRICE As Double, _
                                            ByVal TAXRATE_NO As Integer, _
                                            ByVal TransDate As Date, ByVal Linked_StockCode As String) As Integer
        Dim LineSeqNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        Dim StrSQL As String = "Declare @SeqNo int " & vbCrLf
        StrSQL += "Declare @InvNo varchar(50) set @InvNo= " & Clean(INVNO) & vbCrLf
        StrSQL += "Declare @DESCRIPTION varchar(50) set @DESCRIPTION= " & Clean(DESCRIPTION) & vbCrLf
        ' Linked_StockCode is inlined with its single quotes doubled rather than declared as a
        ' variable. The branch, code and subcode come before the description in this procedure's
        ' order.
        StrSQL += "exec RALNONO_Create_CrInv_GLLine_Record " & AccNo.ToString & ",@InvNo," & HDR_SEQNO.ToString & "," & GLBranch.ToString & "," & GLCode.ToString & "," & GLSubCode.ToString & ",@DESCRIPTION," & QUANTITY.ToString(Globalization.CultureInfo.InvariantCulture) & "," & UNITPRICE.ToString(Globalization.CultureInfo.InvariantCulture) & "," & TAXRATE_NO.ToString & ",'" & TransDate.ToString("yyyyMMdd") & "','" & Replace(Linked_StockCode, "'", "''") & "',@SeqNo  OUTPUT" & vbCrLf
        StrSQL += "Select @Seqno as SeqNo"
        Dim oCmd = New OleDb.OleDbCommand(StrSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            LineSeqNo = CType(oDr("SeqNo"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return LineSeqNo
    End Function

    ''' <summary>
    ''' Reads one named profile setting through GET_PROFILE_VALUE into a varchar(30) output
    ''' variable. The name has its single quotes doubled before it is inlined. The result is an
    ''' empty string if no row is read.
    ''' </summary>
    Public Function EXO_GetProfileValue(ByVal SQLConnectionString As String, ByVal ProfileFieldName As String) As String
        Dim ProfileFieldValue As String = ""
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim strSQL As String = "Declare @ProfileFieldValue varchar(30) " & vbCrLf
        strSQL += "exec GET_PROFILE_VALUE '" & Replace(ProfileFieldName, "'", "''") & "',@ProfileFieldValue  OUTPUT" & vbCrLf
        strSQL += "Select @ProfileFieldValue as ProfileFieldValue"
        Dim oCmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            ProfileFieldValue = CType(oDr("ProfileFieldValue"), String)
        End While
        oDr.Close()
        cn.Close()
        Return ProfileFieldValue
    End Function

    ''' <summary>
    ''' Returns the name of a GL account, or Nothing when the number matches no row.
    ''' </summary>
    Public Function GetGLAccName(ByVal SQLConnectionString As String, ByVal GLAccNo As Integer) As String
        Dim GLAccName As String = Nothing
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strSQL As String
        cn.Open()
        strSQL = "Select Top 1 Name from GLAccs where AccNo = " & GLAccNo.ToString & " order by AccNo desc"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            GLAccName = CType(oDR("Name"), String)
        End While
        oDR.Close()
        cn.Close()
        Return GLAccName
    End Function

    ''' <summary>
    ''' Returns the name of a GL sub-account for a code and subcode pair, or Nothing when the pair
    ''' does not exist. The resolvers below use this only as an existence check: Len(Nothing) is 0
    ''' in VB, so a missing pair makes them load a default account.
    ''' </summary>
    Public Function GetGLSubAccName(ByVal SQLConnectionString As String, ByVal GLAccNo As Integer, ByVal GLSubAccNo As Integer) As String
        Dim GLSubAccName As String = Nothing
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strSQL As String
        cn.Open()
        strSQL = "Select Top 1 Name from GLSUBACCS where AccNo = " & GLAccNo.ToString & " and SUBACCNO = " & GLSubAccNo.ToString & " order by AccNo desc"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            GLSubAccName = CType(oDR("Name"), String)
        End While
        oDR.Close()
        cn.Close()
        Return GLSubAccName
    End Function

    ''' <summary>
    ''' Fills both ByRef arguments with the default purchase account pair from gl_control. If the
    ''' table has no rows the caller's values stay as they were; with several rows, the last one
    ''' read wins.
    ''' </summary>
    Public Sub GetDefaultPurchaseAccount(ByVal SQLConnectionString As String, ByRef DEF_PURCH As Integer, ByRef SUB_DEF_PURCH As Integer)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strSQL As String
        cn.Open()
        strSQL = "select DEF_PURCH,SUB_DEF_PURCH from gl_control"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read)
            DEF_PURCH = CType(oDR("DEF_PURCH"), Integer)
            SUB_DEF_PURCH = CType(oDR("SUB_DEF_PURCH"), Integer)
        End While
        oDR.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Uses the same pattern to fill both ByRef arguments with the BANK01 pair from gl_control.
    ''' </summary>
    Public Sub GetDefaultBankAccount(ByVal SQLConnectionString As String, ByRef BANK01 As Integer, ByRef SUB_BANK01 As Integer)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strSQL As String
        cn.Open()
        strSQL = "select BANK01,SUB_BANK01 from gl_control"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read)
            BANK01 = CType(oDR("BANK01"), Integer)
            SUB_BANK01 = CType(oDR("SUB_BANK01"), Integer)
        End While
        oDR.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Uses the same pattern to fill both ByRef arguments with the default sales pair from
    ''' gl_control.
    ''' </summary>
    Public Sub GetDefaultSalesAccount(ByVal SQLConnectionString As String, ByRef DEF_SALES As Integer, ByRef SUB_DEF_SALES As Integer)
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strSQL As String
        cn.Open()
        strSQL = "select DEF_SALES,SUB_DEF_SALES from gl_control"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader()
        While (oDR.Read)
            DEF_SALES = CType(oDR("DEF_SALES"), Integer)
            SUB_DEF_SALES = CType(oDR("SUB_DEF_SALES"), Integer)
        End While
        oDR.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Resolves an expense account string into branch, code and subcode in fixed order. First it
    ''' zeroes all three and splits the string. Next it replaces the branch with Form1.EXOBranchNo
    ''' unless the string's branch is to be used. It then swaps in the default purchase pair when
    ''' the code and subcode have no sub-account row. Last, it replaces a branch missing from
    ''' Branches with the balance-sheet branch. Example: "4000-99" without the flag, where 4000/99
    ''' does not exist, ends as the default purchase pair on Form1.EXOBranchNo.
    ''' </summary>
    Public Sub GetGLExpenseAccount(ByVal SQLConnectionString As String, ByVal GLAccountString As String, ByVal IgnoreHyphens As Boolean, ByVal UseBranchFromSimPRO As Boolean, ByRef GLBranch As Integer, ByRef GLCode As Integer, ByRef GLSubCode As Integer)
        Dim GLSubAccName As String
        ' The reset matters because SplitGLAccountIntoSegments writes only the parts it finds
        ' numeric, so skipped parts stay 0 instead of keeping the caller's values.
        GLBranch = 0
        GLCode = 0
        GLSubCode = 0
        SplitGLAccountIntoSegments(GLAccountString, IgnoreHyphens, UseBranchFromSimPRO, GLBranch, GLCode, GLSubCode)
        'Use the EXO Setup data for Branch if flagged to do so, otherwise use the data in the incoming file
        If UseBranchFromSimPRO = False Then
            GLBranch = Form1.EXOBranchNo
        End If

        GLSubAccName = GetGLSubAccName(SQLConnectionString, GLCode, GLSubCode)
        If Len(GLSubAccName) = 0 Then
            ' Both code and subcode are overwritten, because the default is read from gl_control
            ' as a pair.
            GetDefaultPurchaseAccount(SQLConnectionString, GLCode, GLSubCode)
        End If
        If (Not Validate_GLBranch(SQLConnectionString, GLBranch)) Then
            ' The fallback branch is read through Form1.EXOSQLConnectionString rather than the
            ' SQLConnectionString argument, so both need to point at the same database.
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If
    End Sub

    ''' <summary>
    ''' Sales counterpart of GetGLExpenseAccount. The steps are identical, except that a code and
    ''' subcode with no sub-account row fall back to the default sales pair.
    ''' </summary>
    Public Sub GetGLSalesAccount(ByVal SQLConnectionString As String, ByVal GLAccountString As String, ByVal IgnoreHyphens As Boolean, ByVal UseBranchFromSimPRO As Boolean, ByRef GLBranch As Integer, ByRef GLCode As Integer, ByRef GLSubCode As Integer)
        Dim GLSubAccName As String
        GLBranch = 0
        GLCode = 0
        GLSubCode = 0
        SplitGLAccountIntoSegments(GLAccountString, IgnoreHyphens, UseBranchFromSimPRO, GLBranch, GLCode, GLSubCode)
        'Use the EXO Setup data for Branch if flagged to do so, otherwise use the data in the incoming file
        If UseBranchFromSimPRO = False Then
            GLBranch = Form1.EXOBranchNo
        End If

        GLSubAccName = GetGLSubAccName(SQLConnectionString, GLCode, GLSubCode)
        If Len(GLSubAccName) = 0 Then
            GetDefaultSalesAccount(SQLConnectionString, GLCode, GLSubCode)
        End If
        If (Not Validate_GLBranch(SQLConnectionString, GLBranch)) Then
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If
    End Sub

    ''' <summary>
    ''' Bank counterpart. When the string's branch is not used, the branch comes from
    ''' GetBalanceSheetBranchNo rather than Form1.EXOBranchNo, and a pair with no sub-account row
    ''' falls back to the BANK01 pair.
    ''' </summary>
    Public Sub GetGLBankAccount(ByVal SQLConnectionString As String, ByVal GLAccountString As String, ByVal IgnoreHyphens As Boolean, ByVal UseBranchFromSimPRO As Boolean, ByRef GLBranch As Integer, ByRef GLCode As Integer, ByRef GLSubCode As Integer)
        Dim GLSubAccName As String
        GLBranch = 0
        GLCode = 0
        GLSubCode = 0
        SplitGLAccountIntoSegments(GLAccountString, IgnoreHyphens, UseBranchFromSimPRO, GLBranch, GLCode, GLSubCode)
        'Use the Balance Sheet Branch unless flagged to use the data in the incoming file
        If UseBranchFromSimPRO = False Then
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If

        GLSubAccName = GetGLSubAccName(SQLConnectionString, GLCode, GLSubCode)
        If Len(GLSubAccName) = 0 Then
            GetDefaultBankAccount(SQLConnectionString, GLCode, GLSubCode)
        End If
        If (Not Validate_GLBranch(SQLConnectionString, GLBranch)) Then
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If
    End Sub

    ''' <summary>
    ''' Splits a hyphen-separated account string into up to three numbers, and UseBranchFromSimPRO
    ''' decides how they are read. With the flag set, "2-4000-10" gives branch 2, code 4000 and
    ''' subcode 10, but "4000-10" gives branch 4000 and code 10. Without it, "4000-10" gives code
    ''' 4000 and subcode 10. Four or more parts match no case and change nothing.
    ''' </summary>
    Public Sub SplitGLAccountIntoSegments(ByVal GLAccountString As String, _
                                           ByVal IgnoreHyphens As Boolean, _
                                           ByVal UseBranchFromSimPRO As Boolean, _
                                           ByRef GLBranch As Integer, _
                                           ByRef GLCode As Integer, _
                                           ByRef GLSubCode As Integer)
        ' With IgnoreHyphens every hyphen is removed first, so "4000-10" becomes "400010" and is
        ' read as a single GL code.
        If IgnoreHyphens Then GLAccountString = GLAccountString.Replace("-", "")
        Dim arrSegments() As String = Split(GLAccountString, "-")
        If UseBranchFromSimPRO Then
            ' Length - 1 is the number of hyphens, so the case labels count separators, not
            ' segments.
            Select Case arrSegments.Length - 1
                Case 0 'GL Code only
                    ' A part that fails IsNumeric is skipped, so the ByRef argument keeps whatever
                    ' value it came in with.
                    If IsNumeric(arrSegments(0)) Then GLCode = CInt(arrSegments(0))
                Case 1 'Branch and GL Code
                    If IsNumeric(arrSegments(0)) Then GLBranch = CInt(arrSegments(0))
                    If IsNumeric(arrSegments(1)) Then GLCode = CInt(arrSegments(1))
                Case 2 'Branch, GL Code, Subcode 
                    If IsNumeric(arrSegments(0)) Then GLBranch = CInt(arrSegments(0))
                    If IsNumeric(arrSegments(1)) Then GLCode = CInt(arrSegments(1))
                    If IsNumeric(arrSegments(2)) Then GLSubCode = CInt(arrSegments(2))
            End Select
        Else
            Select Case arrSegments.Length - 1
                Case 0 'GL Code only
                    If IsNumeric(arrSegments(0)) Then GLCode = CInt(arrSegments(0))
                Case 1 'GL Code and SubCode
                    If IsNumeric(arrSegments(0)) Then GLCode = CInt(arrSegments(0))
                    If IsNumeric(arrSegments(1)) Then GLSubCode = CInt(arrSegments(1))
                Case 2 'Branch, GL Code, Subcode but we are using the hardcoded / default GLBranch
                    ' Index 0, the branch part, is not read in this branch, so GLBranch keeps its
                    ' incoming value.
                    If IsNumeric(arrSegments(1)) Then GLCode = CInt(arrSegments(1))
                    If IsNumeric(arrSegments(2)) Then GLSubCode = CInt(arrSegments(2))
            End Select

        End If
    End Sub

    Public Function GetStaffNo(ByVal SQLConnectionString As String) As Integer
        'Takes the first active staff member, preferring one whose name contains simpro
        Dim StaffNo As Integer
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()

        Dim strSQL As String = "select min(staffno) as StaffNo from staff where isactive = 'Y'"
        Dim oCmd = New OleDb.OleDbCommand(strSQL, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            ' MIN always returns exactly one row. If no staff member is active that row holds
            ' NULL, and this cast has no NULL check, unlike the one in the second loop.
            StaffNo = CType(oDr("StaffNo"), Integer)
        End While
        oDr.Close()

        strSQL = "select min(staffno) as StaffNo from staff where name like '%simpro%' and isactive = 'Y'"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            ' The NULL check leaves the first result in place when no active name matches. For
            ' example, active staff 3, 5 and 8 with only 8 matching returns 8; with no match the
            ' result is 3.
            If Not (IsDBNull(oDr("StaffNo"))) Then : StaffNo = CType(oDr("StaffNo"), Integer) : End If
        End While

        oDr.Close()
        cn.Close()
        Return StaffNo
    End Function

    ''' <summary>
    ''' Runs the same query as GetDrInvoiceSeqno and returns the highest Dr_Trans Seqno carrying the
    ''' id, or -1.
    ''' </summary>
    Public Function GetDrTransactionSeqno(ByVal SQLConnectionString As String, ByVal simPROID As String) As Integer
        Dim m_DrTransSeqno As Integer = -1
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim strSql As String = "Select Top 1 Seqno from Dr_Trans where X_SIMPRO_ID= '" & Replace(simPROID, "'", "''") & "' order by seqno desc"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            m_DrTransSeqno = (oDr("Seqno"))
        End While
        oDr.Close()
        cn.Close()
        Return m_DrTransSeqno
    End Function

    ''' <summary>
    ''' Creditor version against Cr_Trans, returning the highest Seqno carrying the id, or -1.
    ''' </summary>
    Public Function GetCrTransactionSeqno(ByVal SQLConnectionString As String, ByVal simPROID As String) As Integer
        Dim m_CrTransSeqno As Integer = -1
        Dim oDr As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim oCmd As OleDb.OleDbCommand
        Dim strSql As String = "Select Top 1 Seqno from Cr_Trans where X_SIMPRO_ID= '" & Replace(simPROID, "'", "''") & "' order by seqno desc"
        oCmd = New OleDb.OleDbCommand(strSql, cn)
        oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            m_CrTransSeqno = (oDr("Seqno"))
        End While
        oDr.Close()
        cn.Close()
        Return m_CrTransSeqno
    End Function

    ''' <summary>
    ''' Maps a tax percentage to a tax_rates sequence number for ledger "C" or "D". Among rows with
    ''' exactly that RATE and one of the listed KEY_POINT values, it picks the highest SEQNO. The
    ''' result is -99 when nothing matches, since that is the initial value, and also for any other
    ''' ledger letter, whose query just selects -99. No return type is declared, so callers convert
    ''' the Object result with CInt.
    ''' </summary>
    Public Function GetTaxRateCodeFromPercentage(ByVal SQLConnectionString As String, ByVal TaxPercentage As Double, ByVal Ledger As String)
        Dim TaxRateCode As Integer = -99
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        cn.Open()
        Dim strSql As String
        Select Case Ledger
            Case "C" 'Creditor Tax Accounts
                ' RATE is compared for equality, so the percentage has to equal a stored rate
                ' exactly; the amount-based callers only pass whole multiples of 5.
                strSql = "select top 1 seqno from tax_rates where RATE = " & TaxPercentage.ToString(Globalization.CultureInfo.InvariantCulture) & " and KEY_POINT in ('G11','G11w') order by SEQNO desc"
            Case "D" 'Debtor Tax Accounts
                strSql = "select top 1 seqno from tax_rates where RATE = " & TaxPercentage.ToString(Globalization.CultureInfo.InvariantCulture) & " and KEY_POINT in ('G1','G3') order by SEQNO desc"
            Case Else
                strSql = "Select -99 as seqno"
        End Select
        Dim oCmd = New OleDb.OleDbCommand(strSql, cn)
        Dim oDr = oCmd.ExecuteReader()
        While (oDr.Read())
            TaxRateCode = CType(oDr("seqno"), Integer)
        End While
        oDr.Close()
        cn.Close()
        Return TaxRateCode
    End Function

    ''' <summary>
    ''' Works out the creditor tax rate sequence number from an ex-tax and inc-tax amount pair, and
    ''' reports problems through ValidationMessage. The implied percentage is rounded, snapped to
    ''' the nearest multiple of TaxStep, and accepted only if that rate reproduces the actual tax
    ''' within one currency unit. Example: 100.00 and 110.00 imply 10%, snap to 10 with error 0, and
    ''' the creditor 10% rate is looked up. When either amount is at most 0.01 in size, no lookup
    ''' runs and the result is 0.
    ''' </summary>
    Public Function GetCreditorTaxRateFromAmounts(ByVal SQLConnectionString As String, ByVal AmountExTax As Double, ByVal AmountIncTax As Double, ByRef ValidationMessage As String)
        'Example return the Tax Rate Seqno for the EXO Tax Code of 10% given the Amount Ex Tax and the Amount Inc Tax
        Dim SteppedTaxPercentage As Double
        Dim TaxAmountError As Double
        Dim TaxPercentage As Double
        Dim TaxRateSeqNo As Integer
        Dim TaxStep As Integer = 5 'Tax is charged at whole percentage steps (ie 10% or 15%). This figure enables us to define the step size.

        ValidationMessage = "" 'Reset any previously raised Validation Messages
        'Assume 10% Tax Rate if both Amounts are zero
        If Val(AmountExTax) = 0 And Val(AmountIncTax) = 0 Then TaxPercentage = 10

        'Raise Validation message (passed by reference) if only one of the Amounts is zero and the other is over 5 cents.
        If (Val(AmountExTax) = 0 And (Math.Abs(Val(AmountIncTax)) > 0.05)) Or _
            (Math.Abs(Val(AmountExTax)) > 0.05 And Val(AmountIncTax) = 0) Then
            ' When AmountExTax is zero, this Double division gives infinity instead of throwing.
            ' The value is not used afterwards, because the block below needs both amounts above
            ' 0.01, so the call returns 0 with this message.
            TaxPercentage = Math.Round(((AmountIncTax - AmountExTax) / AmountExTax) * 100, 0)
            ValidationMessage = "Creditor Transaction has an Invalid Tax amount: GST Ex:$" & AmountExTax.ToString & " GST Inc:$" & AmountIncTax.ToString
        End If

        'otherwise apply the tax to the Amount Ex Tax to see which of the tax rates allow a match
        If (Math.Abs(Val(AmountExTax)) > 0.01 And Math.Abs(Val(AmountIncTax)) > 0.01) Then
            ' Math.Round uses banker's rounding by default, so an implied 12.5% becomes 12 and
            ' 7.5% becomes 8.
            TaxPercentage = Math.Round(((AmountIncTax - AmountExTax) / AmountExTax) * 100, 0)
            ' An implied 12% gives 12/5 = 2.4, which rounds to 2 and becomes 10. An implied 13%
            ' gives 2.6, which rounds to 3 and becomes 15.
            SteppedTaxPercentage = Math.Round(Math.Round(TaxPercentage / TaxStep, 0) * TaxStep, 0)
            ' Example: 100.00 ex and 112.00 inc snap to 10%, which expects 10.00 of tax. The
            ' actual tax is 12.00, so the error is 2.00 and the else branch returns -99.
            TaxAmountError = Math.Abs(AmountIncTax - AmountExTax - (AmountExTax * SteppedTaxPercentage / 100))
            ' The tolerance is a fixed amount, not a share of the total: on 1000.00 ex, an error
            ' under 1 means under 0.1% of the amount.
            If TaxAmountError < 1 Then
                TaxPercentage = SteppedTaxPercentage
                ' The lookup runs on Form1.EXOSQLConnectionString; the SQLConnectionString
                ' argument is not used anywhere in this function.
                TaxRateSeqNo = CInt(GetTaxRateCodeFromPercentage(Form1.EXOSQLConnectionString, TaxPercentage, "C"))
                If TaxRateSeqNo = -99 Then 'Invalid Credit Tax Amount
                    ValidationMessage = "Creditor Transaction has an Invalid Tax Rate: " & TaxPercentage.ToString & "%."
                End If
            Else
                TaxRateSeqNo = -99
                ' Format "C" shows the error in the current culture's currency format.
                ValidationMessage = "Creditor Transaction has an Invalid Tax Rate. Tax Amount Error:" & TaxAmountError.ToString("C") & "."
            End If
        End If

        Return TaxRateSeqNo
    End Function

    ''' <summary>
    ''' Debtor counterpart of GetCreditorTaxRateFromAmounts with the same arithmetic and thresholds.
    ''' It looks up ledger "D" and words its messages for debtors, and it returns 0 in the same zero
    ''' and near-zero cases.
    ''' </summary>
    Public Function GetDebtorTaxRateFromAmounts(ByVal SQLConnectionString As String, ByVal AmountExTax As Double, ByVal AmountIncTax As Double, ByRef ValidationMessage As String)
        'Example return the Tax Rate Seqno for the EXO Tax Code of 10% given the Amount Ex Tax and the Amount Inc Tax
        Dim SteppedTaxPercentage As Double
        Dim TaxAmountError As Double
        Dim TaxPercentage As Double
        Dim TaxRateSeqNo As Integer
        Dim TaxStep As Integer = 5 'Tax is charged at whole percentage steps (ie 10% or 15%). This figure enables us to define the step size.

        ValidationMessage = "" 'Reset any previously raised Validation Messages
        'Assume 10% Tax Rate if both Amounts are zero
        If Val(AmountExTax) = 0 And Val(AmountIncTax) = 0 Then TaxPercentage = 10

        'Raise Validation message (passed by reference) if only one of the Amounts is zero and the other is over 5 cents.
        If (Val(AmountExTax) = 0 And (Math.Abs(Val(AmountIncTax)) > 0.05)) Or _
            (Math.Abs(Val(AmountExTax)) > 0.05 And Val(AmountIncTax) = 0) Then
            TaxPercentage = Math.Round(((AmountIncTax - AmountExTax) / AmountExTax) * 100, 0)
            ValidationMessage = "Debtor Transaction has an Invalid Tax amount: GST Ex:$" & AmountExTax.ToString & " GST Inc:$" & AmountIncTax.ToString
        End If

        'otherwise apply the tax to the Amount Ex Tax to see which of the tax rates allow a match
        If (Math.Abs(Val(AmountExTax)) > 0.01 And Math.Abs(Val(AmountIncTax)) > 0.01) Then
            ' With the same rounding, 200.00 ex and 230.00 inc imply 15%, snap to 15 with error 0,
            ' and the debtor 15% rate is looked up.
            TaxPercentage = Math.Round(((AmountIncTax - AmountExTax) / AmountExTax) * 100, 0)
            SteppedTaxPercentage = Math.Round(Math.Round(TaxPercentage / TaxStep, 0) * TaxStep, 0)
            TaxAmountError = Math.Abs((AmountIncTax - AmountExTax) - (AmountExTax * SteppedTaxPercentage / 100))
            If TaxAmountError < 1 Then
                TaxPercentage = SteppedTaxPercentage
                ' Passing "D" limits the lookup to the debtor KEY_POINT values in
                ' GetTaxRateCodeFromPercentage.
                TaxRateSeqNo = CInt(GetTaxRateCodeFromPercentage(Form1.EXOSQLConnectionString, TaxPercentage, "D"))
                If TaxRateSeqNo = -99 Then 'Invalid Debtor Tax Amount
                    ValidationMessage = "Debtor Transaction has an Invalid Tax Rate: " & TaxPercentage.ToString & "%."
                End If
            Else
                TaxRateSeqNo = -99
                ValidationMessage = "Debtor Transaction has an Invalid Tax Rate. Tax Amount Error:" & TaxAmountError.ToString("C") & "."
            End If
        End If

        Return TaxRateSeqNo
    End Function

    'Try finding the PT description in Payment_Types table, return Pt No if found, otherwise 0
    Public Function Validate_Payment_Type(ByVal SQLConnectionString As String, ByVal PaymentMethod As String) As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strSQL As String
        Dim m_PtNo As Integer = 0
        cn.Open()
        ' The match is on the exact description text. When descriptions repeat, the lowest PtNo is
        ' returned, and 0 stays as the not-found result.
        strSQL = "Select Top 1 PtNo from Payment_Types where PtDesc= '" & Replace(PaymentMethod, "'", "''") & "' order by PtNo"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            m_PtNo = CType(oDR("PtNo"), Integer)
        End While
        oDR.Close()
        cn.Close()
        Return m_PtNo
    End Function

    'A check of StockCode in EXO
    Public Function ValidateStockItem(ByVal SQLConnectionString As String, ByVal StockCode As String) As Boolean
        Dim m_StockItemFound As Boolean = False
        Dim EXOStockCode As String = ""
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strSQL As String
        cn.Open()
        ' The incoming code is not trimmed here, unlike in the stock GL lookups further down.
        strSQL = "Select Top 1 StockCode from Stock_Items where StockCode= '" & Replace(StockCode, "'", "''") & "' order by StockCode"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            EXOStockCode = CType(oDR("StockCode"), String)
        End While
        oDR.Close()
        cn.Close()
        ' The final comparison ignores case on the client, so a row counts as found only if its
        ' code equals the input apart from case. With no row, the input is compared against an
        ' empty string.
        m_StockItemFound = (StockCode.ToUpper = EXOStockCode.ToUpper)
        Return m_StockItemFound
    End Function


    'Try finding the GL Branch BranchNo on EXO.
    Public Function Validate_GLBranch(ByVal SQLConnectionString As String, ByVal GLBranchNo As Integer) As Boolean
        ' The value -99 only marks that no row was read; it is never sent to the database.
        Dim m_BranchNo As Integer = -99
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strSQL As String
        cn.Open()
        strSQL = "Select Top 1 BranchNo from Branches where BranchNo= " & GLBranchNo.ToString & " order by BranchNo"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            m_BranchNo = CType(oDR("BranchNo"), Integer)
        End While
        oDR.Close()
        cn.Close()
        ' Any returned row counts as found, so the result is True exactly when Branches holds this
        ' number.
        If m_BranchNo = -99 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks up a stock item's sales GL branch, code and subcode, then applies the same fallbacks
    ''' as the GL resolvers: the default sales pair when no sub-account row exists, and the
    ''' balance-sheet branch when the branch is not in Branches. Unlike GetGLSalesAccount, the ByRef
    ''' values are not reset first, so when the stock code is not found the checks below work on
    ''' whatever the caller passed in.
    ''' </summary>
    Public Sub GetStockItemSalesGLCodes(ByVal SQLConnectionString As String, ByVal StockCode As String, ByRef GLBranch As Integer, ByRef GLCode As Integer, ByRef GLSubCode As Integer)
        Dim GLSubAccName As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strStockCode As String = ""
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strSQL As String
        cn.Open()

        ' Trim strips the spaces around the incoming code before it is doubled and inlined for an
        ' exact match on StockCode.
        StockCode = Trim(StockCode)
        'Stock_Codes in EXO can have leading and trailing spaces, in simpro they are truncated.
        strSQL = "Select Top 1 StockCode, Sales_GL_Code, Sales_GLSubcode, Branchno from Stock_Items where StockCode = '" & Replace(StockCode, "'", "''") & "' order by StockCode desc"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader

        While (oDR.Read)
            strStockCode = CType(oDR("StockCode"), String)
            GLBranch = CType(oDR("Branchno"), Integer)
            ' A NULL code or subcode becomes 0. The sub-account check then pulls in the sales
            ' default unless a row exists for that pair.
            If IsDBNull(oDR("Sales_GL_Code")) Then : GLCode = 0 : Else : GLCode = CType(oDR("Sales_GL_Code"), Integer) : End If
            If IsDBNull(oDR("Sales_GLSubcode")) Then : GLSubCode = 0 : Else : GLSubCode = CType(oDR("Sales_GLSubcode"), Integer) : End If
        End While
        oDR.Close()
        cn.Close()

        'If we have an invalid Sub Account Number then use the Sales Default
        GLSubAccName = GetGLSubAccName(SQLConnectionString, GLCode, GLSubCode)
        ' The lookup runs after cn is closed, because GetGLSubAccName opens a connection of its
        ' own.
        If Len(GLSubAccName) = 0 Then
            GetDefaultSalesAccount(SQLConnectionString, GLCode, GLSubCode)
        End If

        'If we have an invalid GLBranch - use the Balance Sheet Branch
        If (Not Validate_GLBranch(SQLConnectionString, GLBranch)) Then
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If

    End Sub

    ''' <summary>
    ''' Purchase counterpart of GetStockItemSalesGLCodes. It reads the Purch_ columns and falls back
    ''' to the default purchase pair, and it likewise leaves the caller's values in place when the
    ''' stock code is missing.
    ''' </summary>
    Public Sub GetStockItemExpenseGLCodes(ByVal SQLConnectionString As String, ByVal StockCode As String, ByRef GLBranch As Integer, ByRef GLCode As Integer, ByRef GLSubCode As Integer)
        Dim GLSubAccName As String
        Dim oCmd As OleDb.OleDbCommand
        Dim oDR As OleDb.OleDbDataReader
        Dim strStockCode As String = ""
        Dim cn As New OleDb.OleDbConnection(SQLConnectionString)
        Dim strSQL As String
        cn.Open()

        StockCode = Trim(StockCode)
        'Stock_Codes in EXO can have leading and trailing spaces, in simpro they are truncated.
        strSQL = "Select Top 1 StockCode, Purch_GL_Code, Purch_GLSubcode, Branchno from Stock_Items where StockCode= '" & Replace(StockCode, "'", "''") & "' order by StockCode desc"
        oCmd = New OleDb.OleDbCommand(strSQL, cn)
        oDR = oCmd.ExecuteReader
        While (oDR.Read)
            strStockCode = CType(oDR("StockCode"), String)
            GLBranch = CType(oDR("Branchno"), Integer)
            ' A NULL purchase code or subcode becomes 0, which sends the pair to the purchase
            ' default unless a sub-account row exists for it.
            If IsDBNull(oDR("Purch_GL_Code")) Then : GLCode = 0 : Else : GLCode = CType(oDR("Purch_GL_Code"), Integer) : End If
            If IsDBNull(oDR("Purch_GLSubcode")) Then : GLSubCode = 0 : Else : GLSubCode = CType(oDR("Purch_GLSubcode"), Integer) : End If
        End While
        oDR.Close()
        cn.Close()

        'If we have an invalid Sub Account Number then use the Purchase Default
        GLSubAccName = GetGLSubAccName(SQLConnectionString, GLCode, GLSubCode)
        If Len(GLSubAccName) = 0 Then
            GetDefaultPurchaseAccount(SQLConnectionString, GLCode, GLSubCode)
        End If

        'If we have an invalid GLBranch - use the Balance Sheet Branch
        If (Not Validate_GLBranch(SQLConnectionString, GLBranch)) Then
            ' The balance-sheet branch is read through Form1.EXOSQLConnectionString, as in the
            ' other resolvers, not the SQLConnectionString argument.
            GLBranch = GetBalanceSheetBranchNo(Form1.EXOSQLConnectionString)
        End If

    End Sub


End Module
