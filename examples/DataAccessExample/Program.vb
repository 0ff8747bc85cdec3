Imports DataAccessLayer
Imports Npgsql

' Example host of 002 DataAccessLayer (needs the database of database/start-postgres.sh):
' creates a deductee transaction, saves it, loads it back, and imports a quarter of one row.
Module Program
    Sub Main()
        Dim org As String = Guid.NewGuid().ToString()
        Dim t As New ClsDLTransaction(org, "DED-1", False, 2012)
        t.SectionCode = "194C" : t.PaymentAmount = 10000 : t.TDSAmtUser = 100 : t.DateAmountPaid = New Date(2012, 5, 4)
        Console.WriteLine("saved: " & t.saveTransaction("example"))
        Dim back As New ClsDLTransaction(t.transactionid, False, 2012)
        Console.WriteLine("loaded: " & back.transactionid & " section " & back.SectionCode & " amount " & back.PaymentAmount)

        ' The host's challan (month 5 of quarter 2) with serial 1, as the product's challan screen stores it.
        Dim challan As String = Guid.NewGuid().ToString()
        Using con As New NpgsqlConnection(ClsDLDataManager.ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand("insert into headentrytaxdeposit (challanid,Orgid,FinYear,FormCode,challanmonth) values (@c,@o,2012,'26Q',5); insert into ChallanSerial (ChallnID,Serialnumber) values (@c,1)", con)
                cmd.Parameters.AddWithValue("c", challan) : cmd.Parameters.AddWithValue("o", org)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim grid As New DataTable("Deductees")
        For Each c In "Serial,FormCode,sectionCode,DeducteeID,PaymentAmount,DateTaxDeducted,DateAmountPaid,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,TotalTaxDeductedorCollected,ReasonforNonDeduction,TotalValueofPurchase".Split(","c)
            grid.Columns.Add(c)
        Next
        grid.Rows.Add("1", "26Q", "194C", "DED-1", "20000", "2012-05-10", "2012-05-09", "200", "0", "0", "0", "200", "200", "", "0")
        Dim ds As New DataSet : ds.Tables.Add(grid)
        Console.WriteLine("quarter imported: " & ClsDLTransaction.saveTransDataToDB("example", org, ds, "2012", New ProgressBar, "26Q", "2"))
    End Sub
End Module
