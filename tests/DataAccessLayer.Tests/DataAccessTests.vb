Imports DataAccessLayer
Imports Npgsql
Imports Xunit

' Needs the PostgreSQL that database/start-postgres.sh starts. Every test seeds its own rows
' under a new organisation id, so tests do not see each other's data.
Public Class DataAccessTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own organisation id and
    ''' challan id.
    ''' </summary>
    Private ReadOnly Org As String = Guid.NewGuid().ToString()
    Private ReadOnly Chl As String = Guid.NewGuid().ToString()

    Private Shared Sub Exec(sql As String, ParamArray values() As Object)
        Using con As New NpgsqlConnection(ClsDLDataManager.ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand(sql, con)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function Count(table As String, Optional extra As String = "") As Integer
        ' The SQL is built by concatenation; extra is appended after the org filter, so it must
        ' start with " and".
        Return CInt(ClsDLDataManager.GetScalarValue("select count(*) from " & table & " where orgid='" & Org & "'" & extra))
    End Function

    ' One challan of month 5 (quarter 2) with serial 7 for this organisation.
    Private Sub SeedChallan(head As String, serial As String, finyear As Integer, form As String)
        ' Month 5 is fixed here, and the serial row's 7 matches the grid's default SerialNo of
        ' "7".
        Exec("insert into " & head & " (challanid,Orgid,FinYear,FormCode,challanmonth) values (@p0,@p1,@p2,@p3,5)", Chl, Org, finyear, form)
        Exec("insert into " & serial & " (ChallnID,Serialnumber) values (@p0,7)", Chl)
    End Sub

    ' An import grid of one row; column 0 holds the challan serial.
    Private Function Grid(form As String, section As String, ParamArray pairs() As String) As DataSet
        ' Every column is a String, as in an imported grid; the names must match the ones the
        ' importers read.
        Dim t As New DataTable("DeducteeTransactionsRevised")
        For Each c In ("SerialNo,FormCode,sectionCode,DeducteeID,PaymentAmount,DateTaxDeducted,DateAmountPaid,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser," &
                       "TotalAmtUser,TotalTaxDeductedorCollected,ReasonforNonDeduction,TotalValueofPurchase,option1,AmtPaidExeedOneCrore,AmtPaidExeedTwentyLakh," &
                       "IsNotFiledThreePreceeding,CertificateNo,TDSDTAARate,Natureofremittance,UNIACKNO,CountryMade,IsResident,IsTDSliable27EQ,IsTotalAmountDeposited," &
                       "IsNewRegime,IsGrossedUp,RecordFlag,DDTypeT,DDNameT,PanNoRv,ChallanSerial,SurCheck4,SurCheck5,Transactionid").Split(","c)
            t.Columns.Add(c, GetType(String))
        Next
        Dim r = t.NewRow()
        ' Every cell starts as "0" so no cell is DBNull; the lines below then set the real values,
        ' with TotalAmtUser 517 = 500 + 10 + 5 + 2.
        For Each c As DataColumn In t.Columns : r(c) = "0" : Next
        r("SerialNo") = "7" : r("FormCode") = form : r("sectionCode") = section : r("DeducteeID") = "D1"
        r("PaymentAmount") = "5000" : r("DateTaxDeducted") = "2024-05-10" : r("DateAmountPaid") = "2024-05-09"
        r("TDSAmtUser") = "500" : r("SurchargeAmtUser") = "10" : r("ECAmtUser") = "5" : r("SHECAmtUser") = "2"
        r("TotalAmtUser") = "517" : r("TotalTaxDeductedorCollected") = "517" : r("ReasonforNonDeduction") = "" : r("RecordFlag") = "A"
        ' The apostrophe in DDNameT checks that the importers quote text correctly.
        r("DDNameT") = "O'Neil" : r("ChallanSerial") = "1"
        ' pairs is read as (column, value) pairs, so it needs an even count; for example
        ' "SerialNo","99" sets SerialNo to 99.
        For i = 0 To pairs.Length - 1 Step 2 : r(pairs(i)) = pairs(i + 1) : Next
        t.Rows.Add(r)
        Dim ds As New DataSet
        ds.Tables.Add(t)
        Return ds
    End Function

    ' A further grid row: the first row's cells, with this section and these (column, value) pairs.
    Private Shared Sub AddRow(ds As DataSet, section As String, ParamArray pairs() As String)
        ' Rows.Add with ItemArray copies every cell of the first row, so an added row differs from
        ' it only in its section and the pairs given.
        Dim r = ds.Tables(0).Rows.Add(ds.Tables(0).Rows(0).ItemArray)
        r("sectionCode") = section
        For i = 0 To pairs.Length - 1 Step 2 : r(pairs(i)) = pairs(i + 1) : Next
    End Sub

    Private Function Stored(table As String, column As String) As String
        ' Reads one column of this organisation's row in the table, as a string.
        Return ClsDLDataManager.GetScalarValue("select " & column & " from " & table & " where orgid='" & Org & "'")
    End Function

    <Fact>
    Public Sub D1_LoadsFromTheTableOfTheYear()
        ' The row goes into the 2013 table, and the constructor given False and year 2023 reads it
        ' from there; with year 2012 the same id is not found and Orgid stays "".
        Dim id = Guid.NewGuid().ToString()
        Exec("insert into DeducteeTransactions2013 (Transactionid,Orgid,PaymentAmount,SurchargeCheck,DateAmountPaid,Finyear) values (@p0,@p1,1234.5,1,'05-Jan-2024',2023)", id, Org)
        Dim t As New ClsDLTransaction(id, False, 2023)
        Assert.Equal(Org, t.Orgid)
        Assert.Equal(1234.5, t.PaymentAmount)
        Assert.True(t.SurchargeCheck)
        Assert.Equal(New Date(2024, 1, 5), t.DateAmountPaid)
        Assert.Equal("", New ClsDLTransaction(id, False, 2012).Orgid)
    End Sub

    <Fact>
    Public Sub D1_GettersGiveDefaultsForNullColumnsAndNoRow()
        Dim id = Guid.NewGuid().ToString()
        ' Only the id and organisation are set, so every other column is NULL; both this row and
        ' an id with no row must give 0, 1900-01-01 and False.
        Exec("insert into DeducteeTransactions (Transactionid,Orgid) values (@p0,@p1)", id, Org)
        For Each t In {New ClsDLTransaction(id), New ClsDLTransaction("none")}
            Assert.Equal(0, t.Finyear) : Assert.Equal(0, t.RecordType) : Assert.Equal(0, t.Month)
            Assert.Equal(New Date(1900, 1, 1), t.DatePosted) : Assert.Equal(New Date(1900, 1, 1), t.DateAmountPaid)
            Assert.False(t.SurchargeCheck)
        Next
    End Sub

    <Fact>
    Public Sub D2_D3_NewTransactionIsSavedAndUpdated()
        ' The constructor with organisation and deductee builds a new transaction; saveTransaction
        ' gives it a transactionid, stores RecordFlag "O" and records the user as CreatedBy.
        Dim t As New ClsDLTransaction(Org, "DED1", False, 0)
        t.SectionCode = "194C" : t.PaymentAmount = 1000 : t.SurchargeCheck = True : t.DateTaxDeducted = New Date(2024, 4, 1)
        Assert.True(t.saveTransaction("tester"))
        Dim back As New ClsDLTransaction(t.transactionid)
        Assert.Equal("DED1", back.DeducteeID)
        Assert.Equal("O", back.RecordFlag)
        Assert.Equal("tester", back.CreatedBy)
        Assert.Equal(New Date(2024, 4, 1), back.DateTaxDeducted)
        back.PaymentAmount = 2500
        ' UpdateTransaction saves the changed amount and records its user as LastUpdatedBy,
        ' checked on a fresh read below.
        Assert.True(back.UpdateTransaction("editor"))
        Dim again As New ClsDLTransaction(t.transactionid)
        Assert.Equal(2500.0, again.PaymentAmount)
        Assert.Equal("editor", again.LastUpdatedBy)
    End Sub

    ' The test project's App.config allows 3 pooled connections: each save must give its own back.
    <Fact>
    Public Sub D4_SaveForRevisedMovesRevisedRowsToReplacementChallan()
        ' newC is the replacement challan whose OldChallanID points at oldC; one seeded row on
        ' oldC is flagged revised and one is not.
        Dim oldC = Guid.NewGuid().ToString(), newC = Guid.NewGuid().ToString()
        Exec("insert into headentrytaxdeposit (challanid,Orgid,OldChallanID) values (@p0,@p1,@p2)", newC, Org, oldC)
        Exec("insert into DeducteeTransactions (Transactionid,Orgid,Challanid,FlagRevised) values (@p0,@p1,@p2,1)", Guid.NewGuid().ToString(), Org, oldC)
        Exec("insert into DeducteeTransactions (Transactionid,Orgid,Challanid,FlagRevised) values (@p0,@p1,@p2,0)", Guid.NewGuid().ToString(), Org, oldC)
        ' Five saves are more than the three pooled connections, so a save that kept its
        ' connection would block the later ones.
        For i = 1 To 5
            Dim t As New ClsDLTransaction(Org, "DED1", False, 0)
            t.Challanid = oldC
            Assert.True(t.saveTransactionforRevised("tester"))
        Next
        ' 2 seeded rows + 5 saved rows = 7, and exactly one row ends up on the replacement
        ' challan.
        Assert.Equal(7, Count("DeducteeTransactions"))
        Assert.Equal(1, Count("DeducteeTransactions", " and Challanid='" & newC & "'"))
    End Sub

    ' With every pooled connection taken, the lookup before the transaction fails once the pool's wait (15 s) ends.
    <Fact>
    Public Sub D4_SaveForRevisedGivesFalseWhenNoConnectionIsFree()
        Dim t As New ClsDLTransaction(Org, "DED1", False, 0)
        Dim held As New List(Of NpgsqlConnection)
        Try
            ' Three open connections take the whole pool; the Finally gives them back so later
            ' tests can connect.
            For i = 1 To 3
                held.Add(New NpgsqlConnection(ClsDLDataManager.ConnectionString)) : held(held.Count - 1).Open()
            Next
            Assert.False(t.saveTransactionforRevised("tester"))
        Finally
            held.ForEach(Sub(c) c.Dispose())
        End Try
    End Sub

    <Fact>
    Public Sub D5_SaveDataStoresGridRowsWithRecomputedRates()
        ' "where 1=0" returns no rows but the table's full schema; SurchargeCheck is retyped so it
        ' can hold "Yes", and three name columns are added as the grid has them.
        Dim grid = ClsDLDataManager.getTable("select * from DeducteeTransactions where 1=0")
        grid.Columns("SurchargeCheck").DataType = GetType(String)
        grid.Columns.Add("DeducteeName") : grid.Columns.Add("DeducteePAN") : grid.Columns.Add("DeducteeCode")
        grid.TableName = "DeducteeTransactions"
        Dim r = grid.NewRow()
        r("Transactionid") = Guid.NewGuid().ToString() : r("Orgid") = Org : r("PaymentAmount") = 5000
        r("TDSAmtUser") = 500 : r("SurchargeAmtUser") = 25 : r("ECAmtUser") = 0 : r("SHECAmtUser") = 0 : r("TotalAmtUser") = 525
        r("SurchargeCheck") = "Yes" : r("DeducteeName") = "X"
        grid.Rows.Add(r)
        Assert.True(New ClsDLTransaction("none").SaveData(grid, "tester"))
        ' The rates are recomputed from the amounts: 500 / 5000 × 100 = 10 and 25 / 5000 × 100 =
        ' 0.5, and "Yes" is stored as True.
        Assert.Equal("10", Stored("DeducteeTransactions", "TDSRateUser"))
        Assert.Equal("0.5", Stored("DeducteeTransactions", "SurchargeRateUser"))
        Assert.Equal("True", Stored("DeducteeTransactions", "SurchargeCheck"))
    End Sub

    <Fact>
    Public Sub D6_ImportFoldsSurchargeIntoTdsBefore2013()
        SeedChallan("headentrytaxdeposit", "ChallanSerial", 2012, "26Q")
        ' For year 2012 the surcharge goes into TDS: 500 + 10 + 5 + 2 = 517 with surcharge 0, and
        ' 517 / 5000 × 100 = 10.34.
        Assert.True(ClsDLTransaction.saveTransDataToDB("tester", Org, Grid("26Q", "194C"), "2012", New ProgressBar, "26Q", "2"))
        Assert.Equal("517", Stored("DeducteeTransactions", "TDSAmtUser"))
        Assert.Equal("0", Stored("DeducteeTransactions", "SurchargeAmtUser"))
        Assert.Equal("10.34", Stored("DeducteeTransactions", "TDSRateUser"))
        ' The grid's SerialNo 7 was matched to the seeded challan, and the link row keeps serial
        ' 7.
        Assert.Equal("7", ClsDLDataManager.GetScalarValue("select ChallanSerial from ChallanTranSerial where ChallanID='" & Chl & "'"))
    End Sub

    <Fact>
    Public Sub D6_UnknownChallanSerialGivesFalseAndStoresNothing()
        SeedChallan("headentrytaxdeposit", "ChallanSerial", 2012, "26Q")
        ' No challan has serial 99, so the import returns False and stores no row.
        Assert.False(ClsDLTransaction.saveTransDataToDB("tester", Org, Grid("26Q", "194C", "SerialNo", "99"), "2012", New ProgressBar, "26Q", "2"))
        Assert.Equal(0, Count("DeducteeTransactions"))
    End Sub

    <Fact>
    Public Sub D6_EachRowKeepsItsOwnSurchargeInAYearAfter2012()
        SeedChallan("headentrytaxdeposit", "ChallanSerial", 2013, "26Q")
        Dim ds = Grid("26Q", "195")
        ' Three rows: 195 from the template, 92A with a surcharge of 3, and a plain copy as 194C.
        AddRow(ds, "92A", "SurchargeAmtUser", "3") : AddRow(ds, "194C")
        Assert.True(ClsDLTransaction.saveTransDataToDB("tester", Org, ds, "2013", New ProgressBar, "26Q", "2"))
        Assert.Equal(1, Count("DeducteeTransactions", " and SectionCode='92A' and SurchargeAmtUser=3"))
        ' The 92A row keeps its own 3, while the 194C row is stored with TDS 517 and surcharge 0.
        Assert.Equal(1, Count("DeducteeTransactions", " and SectionCode='194C' and TDSAmtUser=517 and SurchargeAmtUser=0"))
    End Sub

    <Fact>
    Public Sub D6_SavingAgainAfterAFailedImportFoldsSurchargeOnce()
        SeedChallan("headentrytaxdeposit", "ChallanSerial", 2012, "26Q")
        ' The same DataSet is saved twice: first with serial 99, which fails, then again after the
        ' serial is set to 7.
        Dim ds = Grid("26Q", "194C", "SerialNo", "99")
        Assert.False(ClsDLTransaction.saveTransDataToDB("tester", Org, ds, "2012", New ProgressBar, "26Q", "2"))
        ds.Tables(0).Rows(0)("SerialNo") = "7"
        Assert.True(ClsDLTransaction.saveTransDataToDB("tester", Org, ds, "2012", New ProgressBar, "26Q", "2"))
        ' 517, not 527, so the failed first attempt left no folded surcharge in the grid to be
        ' added a second time.
        Assert.Equal("517", Stored("DeducteeTransactions", "TDSAmtUser"))
    End Sub

    <Fact>
    Public Sub D7_Import2013StoresRowsAndLinks()
        ' The 2013 importer uses the 2013 challan table; month 5 gives quarter 2, and the
        ' apostrophe in CertificateNo must survive.
        SeedChallan("headentrytaxdeposit2013", "ChallanSerial", 2015, "26Q")
        Assert.True(ClsDLTransaction.saveTransDataToDB2013("tester", Org, Grid("26Q", "194C", "CertificateNo", "C'1"), "2015", New ProgressBar, "26Q", "2"))
        Assert.Equal(2015, CInt(Stored("DeducteeTransactions2013", "Finyear")))
        Assert.Equal(2, CInt(Stored("DeducteeTransactions2013", "DDQtr")))
        Assert.Equal("C'1", Stored("DeducteeTransactions2013", "CertificateNo"))
        Assert.Equal(1, CInt(ClsDLDataManager.GetScalarValue("select count(*) from ChallanTranSerial where ChallanID='" & Chl & "'")))
    End Sub

    <Fact>
    Public Sub D8_Import2026Normalises27QFlags()
        SeedChallan("headentrytaxdeposit2013", "ChallanSerial", 2026, "27Q")
        ' The 27Q flags are given as the texts "True" and "False"; the surcharge of 10 is kept,
        ' and the row's id is added to the shared ImportedTransactionIds list.
        Assert.True(ClsDLTransaction.saveTransDataToDB2026("tester", Org, Grid("27Q", "195", "IsGrossedUp", "True", "IsNewRegime", "False"), "2026", New ProgressBar, "27Q", "2"))
        Assert.Equal("True", Stored("DeducteeTransactions2013", "IsGrossedUp"))
        Assert.Equal("False", Stored("DeducteeTransactions2013", "IsNewRegime"))
        Assert.Equal("10", Stored("DeducteeTransactions2013", "SurchargeAmtUser"))
        Assert.Contains(Stored("DeducteeTransactions2013", "Transactionid"), ClsDLTransaction.ImportedTransactionIds)
    End Sub

    <Fact>
    Public Sub D8_Import2026StoresTextWithQuotes()
        SeedChallan("headentrytaxdeposit2013", "ChallanSerial", 2026, "26Q")
        Assert.True(ClsDLTransaction.saveTransDataToDB2026("tester", Org, Grid("26Q", "194C", "CertificateNo", "C'1", "ReasonforNonDeduction", "O'Brien"), "2026", New ProgressBar, "26Q", "2"))
        ' In the SQL literal, a doubled quote stands for one apostrophe, so this matches C'1 and
        ' O'Brien.
        Assert.Equal(1, Count("DeducteeTransactions2013", " and CertificateNo='C''1' and ReasonforNonDeduction='O''Brien'"))
    End Sub

    ' A 195 row with surcharge, a 94N row with its amounts, a 27EQ section R row, then a 194C row with a surcharge of 3.
    <Fact>
    Public Sub D7_D8_LaterRowTakesNoValuesOfEarlierRows()
        SeedChallan("headentrytaxdeposit2013", "ChallanSerial", 2026, "26Q")
        ' Both importers run on freshly built grids against the same seeded challan, each adding
        ' one 194C row.
        For Each save In {New Func(Of DataSet, Boolean)(Function(ds) ClsDLTransaction.saveTransDataToDB2013("tester", Org, ds, "2026", New ProgressBar, "26Q", "2")),
                          Function(ds) ClsDLTransaction.saveTransDataToDB2026("tester", Org, ds, "2026", New ProgressBar, "26Q", "2")}
            Dim rows = Grid("26Q", "195")
            AddRow(rows, "94N", "AmtPaidExeedOneCrore", "100", "AmtPaidExeedTwentyLakh", "50", "IsNotFiledThreePreceeding", "Yes")
            ' Each added row copies the template, not the 94N row, so its own amounts are 0; it
            ' must not pick up the 94N amounts or the 27EQ state of the R row.
            AddRow(rows, "R", "FormCode", "27EQ") : AddRow(rows, "194C", "SurchargeAmtUser", "3")
            Assert.True(save(rows))
        Next
        ' 2 = one 194C row from each importer, each carrying only its own values.
        Assert.Equal(2, Count("DeducteeTransactions2013", " and SectionCode='194C' and SurchargeAmtUser=3 and AmtPaidExeedOneCrore=0 and AmtPaidExeedTwentyLakh=0" &
                              " and IsNotFiledThreePreceeding='' and not TaxCollectible206C and not TaxDeductible206C"))
    End Sub

    ''' <summary>
    ''' Seeds a revised challan, deductee D1 in the master table, and an existing revised row with
    ''' sequence number 3.
    ''' </summary>
    Private Sub SeedRevised(Optional finyear As Integer = 2015, Optional form As String = "26Q")
        SeedChallan("headentrytaxdepositRevised", "ChallanSerialRevised", finyear, form)
        Exec("insert into DeducteeMaster (Orgid,DeducteeId,LastName) values (@p0,'D1','Rao')", Org)
        Exec("insert into DeducteeTransactionsRevised (Transactionid,Orgid,Challanid,RecordFlag,DD_FVU_dd_sequenceno) values (@p0,@p1,@p2,'O',3)", Guid.NewGuid().ToString(), Org, Chl)
    End Sub

    <Fact>
    Public Sub D9_RevisedImportCopiesDeducteeAndNumbersSequence()
        SeedRevised()
        Assert.True(ClsDLTransaction.saveImportsTransDataRevisedToDB("tester", Org, Grid("26Q", "194C"), "2015", New ProgressBar, "26Q", "2"))
        ' The imported row gets the next sequence number, 3 + 1 = 4, and RecordFlag "A".
        Assert.Equal(1, Count("DeducteeTransactionsRevised", " and RecordFlag='A' and DD_FVU_dd_sequenceno=4"))
        ' The deductee is copied from DeducteeMaster into DeducteeMasterRevised.
        Assert.Equal("Rao", Stored("DeducteeMasterRevised", "LastName"))
        Assert.Equal(1, CInt(ClsDLDataManager.GetScalarValue("select count(*) from ChallanTranSerialRevised where ChallanID='" & Chl & "'")))
    End Sub

    <Fact>
    Public Sub D10_RevisedImport2013StoresRowMasterAndSequence()
        SeedRevised()
        ' A grid row the user deleted is left out; the good row is stored. The date cells are typed DateTime
        ' and the culture is day-first, so their text is the culture's.
        Dim t = Grid("26Q", "194C", "IsTDSliable27EQ", "Yes").Tables(0)
        ' Clone copies only the schema, so the date columns can be retyped before any row is
        ' added.
        Dim dated = t.Clone()
        dated.Columns("DateTaxDeducted").DataType = GetType(Date) : dated.Columns("DateAmountPaid").DataType = GetType(Date)
        Dim r = dated.Rows.Add(t.Rows(0).ItemArray)
        r("DateTaxDeducted") = New Date(2022, 8, 5) : r("DateAmountPaid") = New Date(2022, 8, 25)
        Dim gone = dated.Rows.Add(r.ItemArray)
        Dim ds As New DataSet : ds.Tables.Add(dated)
        ' AcceptChanges then Delete leaves the row in the table with RowState Deleted; the
        ' importer must skip it, so the count below is 1.
        ds.AcceptChanges() : gone.Delete()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The day-first en-IN culture applies only to the call, and the Finally restores the old
        ' one even if the call throws.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-IN")
        Try
            Assert.True(ClsDLTransaction.saveImportsTransDataRevisedToDB2013("tester", Org, ds, "2015", New ProgressBar, "26Q", "2"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' 5 August and 25 August must be stored as those dates and not with day and month swapped,
        ' and O'Neil must keep its apostrophe.
        Assert.Equal(1, Count("DeducteeTransactionsRevised", " and RecordFlag='A' and DD_FVU_dd_sequenceno=4 and DDNameT='O''Neil'" &
                              " and DateTaxDeducted='2022-08-05' and DateAmountPaid='2022-08-25'"))
        Assert.Equal("Rao", Stored("DeducteeMasterRevised", "LastName"))
    End Sub

    <Fact>
    Public Sub D10_RevisedImport2013Of27QStoresQuotedNameAndEachRowsSurcharge()
        ' A 27Q revised challan for 2021.
        SeedRevised(2021, "27Q")
        Dim ds = Grid("27Q", "195")
        AddRow(ds, "94E", "SurchargeAmtUser", "3")
        Assert.True(ClsDLTransaction.saveImportsTransDataRevisedToDB2013("tester", Org, ds, "2021", New ProgressBar, "27Q", "2"))
        ' The 94E row keeps its own surcharge of 3, has SurchargeCheck set and stores the quoted
        ' name.
        Assert.Equal(1, Count("DeducteeTransactionsRevised", " and SectionCode='94E' and SurchargeAmtUser=3 and SurchargeCheck and DDNameT='O''Neil'"))
    End Sub

    <Fact>
    Public Sub FailingStatementInTransactionStoresNothing()
        ' A Nothing entry sits between the statements, and the last statement names a table that
        ' does not exist.
        Dim ok = ClsDLDataManager.executeTransaction(New String() {
            "insert into ChallanTranSerial (ChallanID,ChallanSerial,TransactionID) values ('" & Chl & "',1,'a')", Nothing,
            "insert into NoSuchTable values (1)"})
        ' The failed statement makes the whole call return False and undoes the first insert, so
        ' the count stays "0".
        Assert.False(ok)
        Assert.Equal("0", ClsDLDataManager.GetScalarValue("select count(*) from ChallanTranSerial where ChallanID='" & Chl & "'"))
    End Sub
End Class
