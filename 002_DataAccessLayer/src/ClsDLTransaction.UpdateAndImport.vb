' Saves deductee tax-deduction transactions through the shared ClsDLDataManager helpers.
' UpdateTransaction rewrites one stored transaction chosen by the object's transactionid. SaveData
' saves each row of a table on its own, after deriving its rate columns and turning the surcharge
' flag into 0 or 1. saveTransDataToDB turns a whole batch of deductee rows into insert statements,
' ties each row to a challan of the chosen quarter, and runs all the statements at the end in one
' call. All three methods log any exception through clsloggerDAL and return False instead of
' throwing it.
Imports System.Windows.Forms
Imports GenricClass
Partial Public Class ClsDLTransaction

    ''' <summary>
    ''' Finds the stored record by matching the transactionid column against this instance's
    ''' transactionid field, and uses gTableTran as the data to write. The result is UpdateObject's
    ''' own Boolean, or False if anything throws.
    ''' </summary>
    Public Function UpdateTransaction(ByVal currentuser As String) As Boolean

        Try
            ' SqlText doubles any apostrophe in the id, so the value cannot close the quoted
            ' literal early.
            Return ClsDLDataManager.UpdateObject(gTableTran, currentuser, " transactionid='" & SqlText(transactionid) & "'", "transactionid", Nothing, 0, "")
        Catch ex As Exception
            clsloggerDAL.getErrorMsg(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Each source row is saved through its own single-row table, so the rate columns can be
    ''' retyped and recomputed without touching DTTransaction.
    ''' </summary>
    Public Function SaveData(ByVal DTTransaction As DataTable, ByVal currentuser As String) As Boolean

        Try
            Dim i As Integer
            ' tran is never assigned, so every SaveObject call below receives Nothing for it.
            Dim tran As Npgsql.NpgsqlTransaction = Nothing
            For i = 0 To DTTransaction.Rows.Count - 1
                Dim DTTrans1 As New DataTable
                ' Clone copies only the schema and no rows, which leaves the new table empty until
                ' ImportRow runs.
                DTTrans1 = DTTransaction.Clone
                ' The four rate columns are switched to Decimal before ImportRow, because a
                ' DataColumn's DataType can no longer be changed once its table holds data.
                DTTrans1.Columns("TDSRateUser").DataType = Type.GetType("System.Decimal")
                DTTrans1.Columns("SurchargeRateUser").DataType = Type.GetType("System.Decimal")
                DTTrans1.Columns("ECRateUser").DataType = Type.GetType("System.Decimal")
                DTTrans1.Columns("SHECRateUser").DataType = Type.GetType("System.Decimal")

                DTTrans1.ImportRow(DTTransaction.Rows(i))

                ' Rows whose TotalAmtUser is below 1 keep the rates they were imported with. Blank
                ' totals count here too, because Val of an empty string is 0.
                If Val(DTTransaction.Rows(i)("TotalAmtUser")) < 1 Then
                Else
                    ' Each rate is amount ÷ PaymentAmount × 100, formatted to two decimals and
                    ' stored as a Decimal. For example, TDSAmtUser 150 on PaymentAmount 1500 gives
                    ' "10.00", which is stored as 10.
                    DTTrans1.Rows(0)("TDSRateUser") = Format((Val(DTTransaction.Rows(i)("TDSAmtUser")) / Val(DTTransaction.Rows(i)("PaymentAmount")) * 100), "#0.00")
                    DTTrans1.Rows(0)("SurchargeRateUser") = Format((Val(DTTransaction.Rows(i)("SurchargeAmtUser")) / Val(DTTransaction.Rows(i)("PaymentAmount")) * 100), "#0.00")
                    DTTrans1.Rows(0)("ECRateUser") = Format((Val(DTTransaction.Rows(i)("ECAmtUser")) / Val(DTTransaction.Rows(i)("PaymentAmount")) * 100), "#0.00")
                    DTTrans1.Rows(0)("SHECRateUser") = Format((Val(DTTransaction.Rows(i)("SHECAmtUser")) / Val(DTTransaction.Rows(i)("PaymentAmount")) * 100), "#0.00")

                End If

                ' Only the exact text "Yes" becomes 1. Any other value, including "yes", an empty
                ' cell or DBNull, becomes 0.
                If DTTrans1.Rows(0)("SurchargeCheck").ToString = "Yes" Then
                    DTTrans1.Rows(0)("SurchargeCheck") = 1
                Else
                    DTTrans1.Rows(0)("SurchargeCheck") = 0
                End If

                ' The three deductee columns are dropped so the table holds only transaction
                ' columns when it is saved. Columns.Remove throws if one of them is missing, and
                ' the method then returns False.
                DTTrans1.Columns.Remove("DeducteeName")
                DTTrans1.Columns.Remove("DeducteePAN")
                DTTrans1.Columns.Remove("DeducteeCode")
                ' AcceptChanges marks the imported and edited row as Unchanged before it is passed
                ' to SaveObject.
                DTTrans1.AcceptChanges()


                ClsDLDataManager.SaveObject(DTTrans1, currentuser, 0, tran, "")
                DTTrans1.Dispose()
            Next

            ' True means only that no row raised an exception. The Boolean returned by SaveObject
            ' is not checked.
            Return True
        Catch ex As Exception
            clsloggerDAL.getErrorMsg(ex)
            Return False
        End Try

    End Function

#Region "Save Transaction"

    ''' <summary>
    ''' 21 October 2008
    ''' </summary>
    ''' <remarks>Function Use for save Multiple Deductee</remarks>
    Public Shared Function saveTransDataToDB(ByVal currentuser As String, ByVal currentOrg As String, ByVal DTDeductee As DataSet, ByVal sFinyear As String, ByRef pbr As ProgressBar, Optional ByVal formcode1 As String = "", Optional ByVal quarter As String = "") As Boolean
        ' These three hold the surcharge, EC and SHEC amounts actually inserted for the current
        ' row. After the section and year rules run, they can differ from the row's input values.
        Dim SurchargeAmtUser As Double
        Dim ECAmtUser As Double
        Dim SHECAmtUser As Double


        Dim res As Boolean = False
        Dim i As Integer
        Dim transactionid As String
        Dim DeducteeID As String
        Dim option1Value As String
        Dim surchargeCheck As Integer
        Dim TDSAmtUserRate As Double
        Dim SurchargeAmtUserRate As Double
        Dim ECAmtUserRate As Double
        Dim SHECAmtUserRate As Double
        Dim challanid As String
        Dim SurchargeMsgShown As Boolean = False
        Dim SHECheck1 As Boolean = False
        ' A VB array bound creates Rows.Count + 1 slots. Only the first Strcnt slots get a
        ' statement, and the rest stay Nothing when both arrays go to executeTransaction.
        Dim str(DTDeductee.Tables(0).Rows.Count) As String
        Dim Str1(DTDeductee.Tables(0).Rows.Count) As String
        Dim Strcnt As Integer = 0
        Dim Org As String
        Dim formcode As String
        Org = currentOrg
        Try
            pbr.Minimum = 0
            ' The maximum matches the last row index, because the loop sets the bar's value to i
            ' for every source row.
            pbr.Maximum = DTDeductee.Tables(0).Rows.Count - 1

            Dim monthstring As String = ""
            ' Quarter "1" to "4" map to three months each, for example "3" gives (7,8,9). Any
            ' other quarter leaves monthstring empty, so the query below has no month list after
            ' "in".
            If quarter = "1" Then
                monthstring = "(1,2,3)"
            ElseIf quarter = "2" Then
                monthstring = "(4,5,6)"
            ElseIf quarter = "3" Then
                monthstring = "(7,8,9)"
            ElseIf quarter = "4" Then
                monthstring = "(10,11,12)"
            End If




            ' Loads the challans for this organisation, year, form and quarter together with their
            ' serial numbers. Each deductee row is later matched to one of them by serial number.
            Dim strqry As String = "Select HET.challanid,cs.Serialnumber from headentrytaxdeposit HET inner join ChallanSerial CS on HET.challanid = CS.ChallnID where  HET.Orgid = '" & SqlText(Org) & "' and HET.FinYear = " & Val(sFinyear) & " and HET.FormCode = '" & SqlText(formcode1) & "' and HET.challanmonth in " & monthstring & ""
            Dim DTChallan As New DataTable
            DTChallan = ClsDLDataManager.getTable(strqry, True, False)
            Dim reli As Integer
            ' The numbering starts from the highest Reliefreturn in the whole table, across all
            ' organisations. Each inserted row then takes the next value: a stored maximum of 40
            ' gives 41, 42 and so on. An empty table gives 0 through Val.
            reli = Val(ClsDLDataManager.GetScalarValue("select max(Reliefreturn) from DeducteeTransactions"))
            clsloggerDAL.Clslogger.LogInfo("starting point  " & Now)

            For i = 0 To DTDeductee.Tables(0).Rows.Count - 1
                ' Deleted rows produce no statements but still move the progress bar.
                If DTDeductee.Tables(0).Rows(i).RowState <> DataRowState.Deleted Then
                    formcode = DTDeductee.Tables(0).Rows(i)("FormCode").ToString
                    Dim TotalValueofPurchase1 As Double
                    ' TotalValueofPurchase is read only for form 27EQ rows. Every other form
                    ' inserts 0.
                    If formcode = "27EQ" Then
                        TotalValueofPurchase1 = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("TotalValueofPurchase")))

                    Else
                        TotalValueofPurchase1 = 0

                    End If

                    Dim objSection As New GenricClass.Section
                    Dim sectioncode As String = DTDeductee.Tables(0).Rows(i)("sectionCode").ToString

                    ' The section code decides whether surcharge, EC and SHEC stay separate or are
                    ' folded into TDS before the rates are computed.
                    Select Case sectioncode
                        Case "92A", "92B"
                            Select Case sFinyear
                                Case "2009", "2010"
                                    If SurchargeMsgShown = False Then
                                        If sFinyear = "2009" Then
                                            ShowMessage("The Surcharge Amount will be shifted to TDS Amount", MessageBoxButtons.OK, Sprodname, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                                            SurchargeMsgShown = True
                                        End If

                                    End If


                                    ' For sections 92A and 92B in 2009 and 2010, surcharge is
                                    ' added into TDS and saved as zero, in the row too, so saving
                                    ' the rows again adds it only once. The notice appears once
                                    ' per call and only for 2009.
                                    DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                                    DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser") = 0
                                    SurchargeAmtUser = 0

                                Case Else
                                    ' Other years keep the surcharge as given.
                                    SurchargeAmtUser = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                            End Select

                            ' For 92A and 92B, EC and SHEC are kept as given in every year. Only
                            ' the surcharge depends on the year.
                            ECAmtUser = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                            SHECAmtUser = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                        Case "195"
                            ' Section 195 keeps all four amounts as given, whatever the year or
                            ' form. This line only writes TDS back as a Double.
                            DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                            SurchargeAmtUser = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                            ECAmtUser = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                            SHECAmtUser = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")

                        Case Else
                            ' The year is compared as a number. Years before 2009, and text Val
                            ' reads as 0, take the Case Else branch and keep the amounts separate.
                            Select Case Val(sFinyear)
                                Case Is >= 2009
                                    ' The notice appears at most once per call and only for the
                                    ' year "2009", even though the folding below applies to every
                                    ' year from 2009 on.
                                    If SHECheck1 = False Then
                                        If sFinyear = "2009" Then
                                            ShowMessage("The total Amount of EC + SHEC + Surcharge will be shifted to TDS", MessageBoxButtons.OK, Sprodname, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                                            SHECheck1 = True
                                        End If

                                    End If

                                    If formcode <> "27Q" And formcode <> "27EQ" Then
                                        ' For forms other than 27Q and 27EQ from 2009,
                                        ' surcharge, EC and SHEC are folded into TDS and saved as
                                        ' zero, in the row too. For example, TDS 1000, surcharge
                                        ' 100, EC 20 and SHEC 10 become TDS 1130 with the other
                                        ' three at 0.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                                        DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("ECAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("SHECAmtUser") = 0
                                        SurchargeAmtUser = 0
                                        ECAmtUser = 0
                                        SHECAmtUser = 0
                                    ElseIf formcode = "27Q" Or formcode = "27EQ" Then

                                        ' Forms 27Q and 27EQ keep TDS, surcharge, EC and SHEC as
                                        ' separate values.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                                        SurchargeAmtUser = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                        ECAmtUser = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                        SHECAmtUser = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")

                                    End If

                                Case Else
                                    SurchargeAmtUser = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                    ECAmtUser = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                    SHECAmtUser = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                            End Select

                    End Select

                    DeducteeID = DTDeductee.Tables(0).Rows(i)("DeducteeID").ToString
                    ' A new GUID per row links the DeducteeTransactions insert to its
                    ' ChallanTranSerial insert.
                    transactionid = System.Guid.NewGuid.ToString()
                    ' surchargeCheck is 1 only when the surcharge left after folding is positive.
                    ' Rows whose surcharge was moved into TDS are therefore stored with 0.
                    If SurchargeAmtUser > 0 Then
                        option1Value = "1"
                        surchargeCheck = 1
                    Else
                        surchargeCheck = 0
                        option1Value = "1"

                    End If

                    option1Value = ""

                    ' A zero or blank payment sets every rate to 0, so no division by zero occurs.
                    If Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) = 0 Then
                        TDSAmtUserRate = 0
                        SurchargeAmtUserRate = 0
                        ECAmtUserRate = 0
                        SHECAmtUserRate = 0
                    Else
                        Select Case sectioncode
                            ' Sections 92A, 92B, 92C and 94P always store zero rates, even when
                            ' the payment is not zero.
                            Case "92A", "92B", "92C", "94P"
                                TDSAmtUserRate = 0
                                SurchargeAmtUserRate = 0
                                ECAmtUserRate = 0
                                SHECAmtUserRate = 0

                            Case Else
                                ' The rate is amount ÷ payment × 100, rounded to two places by
                                ' Format and read back as a Double. TDS comes from the row after
                                ' any folding, so TDS 1130 on payment 11300 gives 10. The other
                                ' three rates use the local amounts, so folded rows get 0 for
                                ' them.
                                TDSAmtUserRate = Format((Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100), "#0.00")
                                SurchargeAmtUserRate = Format((Val(SurchargeAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100), "#0.00")
                                ECAmtUserRate = Format((Val(ECAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100), "#0.00")
                                SHECAmtUserRate = Format((Val(SHECAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100), "#0.00")
                        End Select
                    End If

                    ' The row's first column is read with Val and used as the challan serial
                    ' number. If no challan of the quarter has that serial, indexing the empty
                    ' result throws, the method returns False, and no statement is executed.
                    challanid = DTChallan.Select("Serialnumber='" & Val(DTDeductee.Tables(0).Rows(i)(0)) & "'")(0).ItemArray(0).ToString

                    ' reli is only advanced for rows that produce statements, so the numbers in
                    ' one batch have no gaps.
                    reli = reli + 1

                    ' The 27Q statement also fills AmtTaxDeductedPresRate with PaymentAmount;
                    ' otherwise both statements match. Both take FormCode from formcode1 rather
                    ' than from the row, write TotalTaxDeductedorCollected into two columns, set
                    ' the eight LessPres columns to 0, and fill DDQtr with CInt(quarter), which
                    ' throws on an empty quarter.
                    If formcode = "27Q" Then
                        str(Strcnt) = "Insert into DeducteeTransactions (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,AmtTaxDeductedPresRate,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,TDSAmtuserLessPres,SurAmtuserLessPres,EcessAmtUserLessPres,SHECAmtUserLessPres,TDSRateUserLessPres,SurRateUserLessPres,EcessRateUserLessPres,SHECRateUserLessPres,DDQtr) values "
                        str(Strcnt) += " ('" & SqlText(Org) & "','" & challanid & "','" & transactionid & "','" & SqlText(DeducteeID) & "','" & SqlText(sectioncode) & "'," & Val(sFinyear) & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy") & "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy") & "'," & surchargeCheck & "," & TDSAmtUserRate & "," & SurchargeAmtUserRate & "," & ECAmtUserRate & "," & SHECAmtUserRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmtUser & "," & ECAmtUser & "," & SHECAmtUser & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",'" & SqlText(formcode1) & "'," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,'" & SqlText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction"))) & "' ," & TotalValueofPurchase1 & " ,'" & option1Value & "','" & SqlText(currentuser) & "', '" & SqlText(currentuser) & "', " & reli & ",0,0,0,0,0,0,0,0," & CInt(quarter) & ")"
                    Else
                        str(Strcnt) = "Insert into DeducteeTransactions (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,TDSAmtuserLessPres,SurAmtuserLessPres,EcessAmtUserLessPres,SHECAmtUserLessPres,TDSRateUserLessPres,SurRateUserLessPres,EcessRateUserLessPres,SHECRateUserLessPres,DDQtr) values "
                        str(Strcnt) += " ('" & SqlText(Org) & "','" & challanid & "','" & transactionid & "','" & SqlText(DeducteeID) & "','" & SqlText(sectioncode) & "'," & Val(sFinyear) & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy") & "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy") & "'," & surchargeCheck & "," & TDSAmtUserRate & "," & SurchargeAmtUserRate & "," & ECAmtUserRate & "," & SHECAmtUserRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmtUser & "," & ECAmtUser & "," & SHECAmtUser & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",'" & SqlText(formcode1) & "'," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,'" & SqlText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction"))) & "' ," & TotalValueofPurchase1 & " ,'" & option1Value & "','" & SqlText(currentuser) & "', '" & SqlText(currentuser) & "', " & reli & ",0,0,0,0,0,0,0,0," & CInt(quarter) & ")"
                    End If
                    ' The link row stores the challan id, the serial as an integer and the same
                    ' GUID as the transaction insert above.
                    Str1(Strcnt) = "Insert into ChallanTranSerial (ChallanID,ChallanSerial,TransactionID) values"
                    Str1(Strcnt) += "('" & challanid & "'," & CInt(Val(DTDeductee.Tables(0).Rows(i)(0))) & ",'" & transactionid & "')"
                    ' Strcnt grows only for rows that were kept, so both arrays stay packed from
                    ' index 0 and their entries pair up by index.
                    Strcnt = Strcnt + 1
                End If
                pbr.Value = i
            Next i

            clsloggerDAL.Clslogger.LogInfo("End point  " & Now)

            clsloggerDAL.Clslogger.LogInfo("Saving Strart point  " & Now)


            ' The DeducteeTransactions rows and their ChallanTranSerial links are saved in one
            ' transaction, so both are stored or neither, and res stays False when it fails.
            If (ClsDLDataManager.executeTransaction(str, Str1)) Then

                clsloggerDAL.Clslogger.LogInfo("Saving End point  " & Now)
                res = True
            Else
                res = False
            End If
        Catch ex As Exception
            ' If anything fails, nothing is written, because the statements only run after the
            ' loop ends. Amounts already folded into TDSAmtUser in DTDeductee stay changed,
            ' however.
            clsloggerDAL.getErrorMsg(ex)
            res = False
        End Try

        Return res
    End Function

#End Region

    ''' <summary>
    ''' Doubles every apostrophe so text can sit inside a single-quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
