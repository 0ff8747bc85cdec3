Imports System.Windows.Forms
Imports GenricClass

Partial Public Class ClsDLTransaction
    ''' <summary>
    ''' Builds one parameterized DeducteeTransactions2013 insert and one ChallanTranSerial insert
    ''' for each non-deleted row of the first table, then passes both arrays to a single
    ''' executeTransaction call. Before that it adjusts each row's amounts by section, financial
    ''' year and form. It returns True only when that call succeeds. Any exception inside the Try,
    ''' such as a missing column or an unmatched challan serial, is logged and gives False before
    ''' anything is saved. The row table is changed in place (amounts folded, flags recoded, option1
    ''' filled), so callers see those changes even when the call fails.
    ''' </summary>
    Public Shared Function saveTransDataToDB2026(ByVal currentuser As String, ByVal currentOrg As String, ByVal DTDeductee As Data.DataSet, ByVal sFinyear As String, ByRef pbr As ProgressBar, Optional ByVal formcode1 As String = "", Optional ByVal quarter As String = "") As Boolean
        Dim isSucess As Boolean = False
        ' Reset here and cleared again on every failure path, so after the call it lists ids only
        ' when the save succeeded.
        ImportedTransactionIds = ""
        Dim i As Integer
        Dim OrgId As String = ""
        Dim DeducteeId As String = ""
        Dim TransactionId As String = ""
        Dim SectionCode As String

        ' Both arrays have Rows.Count + 1 slots because a VB array bound is the upper index. Only
        ' the first sqlcount slots are filled, and deleted rows leave more trailing slots as
        ' Nothing. sql holds command objects from NewCommand, while sql1 holds plain statement
        ' text.
        Dim sql(DTDeductee.Tables(0).Rows.Count) As Object
        Dim sql1(DTDeductee.Tables(0).Rows.Count) As String
        Dim sqlcount As Integer = 0

        ' These carry the surcharge and cess values that go into the insert. They are declared
        ' outside the loop, but every section and year branch below assigns them before they are
        ' used.
        Dim SurchargeAmtUser As Double
        Dim ECAmtUser As Double
        Dim SHECAmtUser As Double
        Dim AmtPaidExeedOneCrore As Double
        Dim AmtPaidExeedTwentyLakh As Double
        Dim FormCode As String
        Dim TotalValueofPurchase As Double
        Dim SurchargeChek As Integer
        Dim IsNotFiledThreePreceeding As String = ""

        Dim option1Value As String
        OrgId = currentOrg

        ' Set once the 2009 notice has been shown, so the message box appears at most once per
        ' call instead of once per row.
        Dim blnNot2 As Boolean = False
        ' Not reset for each row. It is stored in FlagType for every form except 27Q, but only
        ' 27EQ rows set it. A 27EQ row whose IsResident and F17 columns both fail to read keeps
        ' the previous value, or 0 before any 27EQ row.
        Dim IsResident As Integer
        Dim IsTDSliable27EQ As Boolean = False
        Dim taxcollectible206C As Integer = 0
        Dim taxDeductible206C As Integer = 0

        Try
            ' The bar runs over row indexes 0 to Count - 1 and is advanced at the end of every
            ' iteration, deleted rows included.
            pbr.Minimum = 0
            pbr.Maximum = DTDeductee.Tables(0).Rows.Count - 1

            Dim monthstring As String = ""
            ' The quarter selects the challan months used to find this quarter's challans, e.g.
            ' quarter "3" gives "(7,8,9)". Any other quarter value leaves the list empty.
            If quarter = "1" Then
                monthstring = "(1,2,3)"
            ElseIf quarter = "2" Then
                monthstring = "(4,5,6)"
            ElseIf quarter = "3" Then
                monthstring = "(7,8,9)"
            ElseIf quarter = "4" Then
                monthstring = "(10,11,12)"
            End If

            ' Maps each challan serial number to its challan id for this organisation, year, form
            ' and quarter. Every row's challan is resolved from this table instead of by a query
            ' per row.
            Dim str1 = "Select HET.challanid,cs.Serialnumber from headentrytaxdeposit2013 HET inner join ChallanSerial CS on HET.challanid = CS.ChallnID where  HET.Orgid = '" & OrgId & "' and HET.FinYear = " & sFinyear & " and HET.FormCode = '" & formcode1 & "' and HET.challanmonth in " & monthstring & ""
            Dim dtChallanId As New DataTable
            dtChallanId = ClsDLDataManager.getTable(str1, True, False)

            ' Starting point for the Reliefreturn numbers. Each saved row gets the next integer
            ' after the stored maximum, so a maximum of 40 and three rows give 41, 42 and 43.
            Dim Transseril As Integer = Val(ClsDLDataManager.GetScalarValue("select max(Reliefreturn) from DeducteeTransactions2013"))

            ' This timestamp and the one after the loop bracket the row-building phase in the log.
            clsloggerDAL.Clslogger.LogInfo("starting point  " & Now())

            Dim sectionid As New Section


            For i = 0 To DTDeductee.Tables(0).Rows.Count - 1
                ' Deleted rows produce no insert and advance neither sqlcount nor the Reliefreturn
                ' counter.
                If Not DTDeductee.Tables(0).Rows(i).RowState = DataRowState.Deleted Then

                    FormCode = DTDeductee.Tables(0).Rows(i)("FormCode").ToString
                    ' The purchase value is stored only for 27EQ. Val of Convert.ToString reads
                    ' DBNull as 0 instead of throwing.
                    If FormCode <> "27EQ" Then
                        TotalValueofPurchase = 0
                    Else
                        TotalValueofPurchase = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("TotalValueofPurchase")))
                    End If

                    SectionCode = DTDeductee.Tables(0).Rows(i)("sectionCode").ToString


                    ' Sections in the first case keep their amounts as entered. CDbl throws on
                    ' DBNull here, which ends the import through the outer Catch.
                    Select Case SectionCode
                        Case "92A", "92B", "92C", "1001", "1002", "1003"
                            SurchargeAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                            ECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                            SHECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                        ' For these two sections a null amount becomes 0, and the TDS value is
                        ' written back into the row as a number.
                        Case "195", "1057"
                            DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(IIf(IsDBNull(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")), 0, DTDeductee.Tables(0).Rows(i)("TDSAmtUser")))
                            SurchargeAmtUser = CDbl(IIf(IsDBNull(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")), 0, DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")))
                            ECAmtUser = CDbl(IIf(IsDBNull(DTDeductee.Tables(0).Rows(i)("ECAmtUser")), 0, DTDeductee.Tables(0).Rows(i)("ECAmtUser")))
                            SHECAmtUser = CDbl(IIf(IsDBNull(DTDeductee.Tables(0).Rows(i)("SHECAmtUser")), 0, DTDeductee.Tables(0).Rows(i)("SHECAmtUser")))
                        Case Else
                            ' Every integer year falls into one of the three cases, so the
                            ' surcharge and cess variables are always set on this path.
                            Select Case CInt(sFinyear)
                                Case Is >= 2019
                                    ' From 2019 nothing is folded into TDS, and each row keeps its own surcharge and cess.
                                    SurchargeAmtUser = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")))
                                    ECAmtUser = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ECAmtUser")))
                                    SHECAmtUser = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("SHECAmtUser")))
                                    If (FormCode = "27Q" Or FormCode = "26Q") And (SectionCode = "94N" Or SectionCode = "4NC" Or SectionCode = "4NF" Or SectionCode = "9FT") Then
                                        ' These assignments convert the two amounts to Double in
                                        ' the row. A DBNull in either one makes CDbl throw, and
                                        ' the import returns False.
                                        DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore") = CDbl(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore"))
                                        DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh") = CDbl(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh"))
                                        DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding") = DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding")
                                    End If
                                Case Is >= 2009
                                    ' The notice is shown only when the year is 2009, and only for
                                    ' the first such row. Later years in this range reach the
                                    ' folding below without it.
                                    If Not blnNot2 Then
                                        If sFinyear = "2009" Then
                                            ShowMessage("The total Amount of EC + SHEC + Surcharge will be shifted to TDS", System.Windows.Forms.MessageBoxButtons.OK, Sprodname, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                                            blnNot2 = True
                                        End If
                                    End If

                                    ' For example, TDS 1000 with surcharge 100, EC 30 and SHEC 15
                                    ' becomes TDS 1145 with the other three at 0, so their rates
                                    ' below also come out as 0.
                                    If FormCode <> "27Q" And FormCode <> "27EQ" Then
                                        ' The amounts folded into TDS are cleared in the row too, so saving the rows again adds them only once.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                                        DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("ECAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("SHECAmtUser") = 0
                                        SurchargeAmtUser = 0
                                        ECAmtUser = 0
                                        SHECAmtUser = 0
                                    ElseIf FormCode = "27Q" Or FormCode = "27EQ" Then
                                        ' 27Q and 27EQ keep surcharge and cess separate. CDbl
                                        ' rejects a DBNull in any of these columns.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                                        SurchargeAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                                        ECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                                        SHECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                                    End If
                                ' Covers every year up to 2008: the amounts are taken as entered,
                                ' with no folding.
                                Case Is <= 2008
                                    SurchargeAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                                    ECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                                    SHECAmtUser = CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                            End Select
                            ' From 2026, 27Q and 27EQ rows have both flags rewritten as the
                            ' strings "1" or "0": "True" gives "1" and anything else gives "0". A
                            ' failure, such as a missing column, is ignored and leaves the row's
                            ' value as it was. Rows of sections handled in the first two cases
                            ' never reach this rewrite.
                            If FormCode = "27Q" Or FormCode = "27EQ" Then
                                If CInt(sFinyear) >= 2026 Then
                                    Try
                                        DTDeductee.Tables(0).Rows(i)("IsNewRegime") = IIf(Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNewRegime")) = "True", "1", "0")
                                    Catch ex As Exception

                                    End Try


                                    Try
                                        DTDeductee.Tables(0).Rows(i)("IsGrossedUp") = IIf(Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsGrossedUp")) = "True", "1", "0")
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                    End Select

                    ' Each row gets a fresh GUID as its transaction id. The same id is used in the
                    ' insert, the link row and the returned id list.
                    DeducteeId = DTDeductee.Tables(0).Rows(i)("DeducteeID").ToString
                    TransactionId = Guid.NewGuid().ToString

                    ' SurchargeCheck is 1 exactly when the surcharge held for this row is
                    ' positive, so rows whose surcharge was folded into TDS store 0.
                    If SurchargeAmtUser > 0 Then
                        option1Value = "1"
                        SurchargeChek = 1
                    Else
                        SurchargeChek = 0
                        option1Value = "1"
                    End If

                    ' From 2013, option1 comes from the row only for the listed sections and is
                    ' empty for all others. From 2026 an empty value becomes "1". Before 2013 it
                    ' is always empty.
                    If CInt(sFinyear) >= 2013 Then
                        If SectionCode = "94I" Or SectionCode = "94J" Or SectionCode = "1008" Or SectionCode = "1009" Or SectionCode = "1011" Or SectionCode = "1012" Or SectionCode = "1026" Or SectionCode = "1027" Or SectionCode = "1028" Then
                            option1Value = DTDeductee.Tables(0).Rows(i)("option1").ToString
                        Else
                            option1Value = ""
                        End If
                        If CInt(sFinyear) >= 2026 And option1Value = "" Then
                            option1Value = "1"
                        End If
                    Else
                        option1Value = ""
                    End If

                    ' Rows of other sections store no 2019 amounts and no non-filing flag.
                    AmtPaidExeedOneCrore = 0
                    AmtPaidExeedTwentyLakh = 0
                    IsNotFiledThreePreceeding = ""
                    If (FormCode = "27Q" Or FormCode = "26Q") And (SectionCode = "94N" Or SectionCode = "4NC" Or SectionCode = "4NF" Or SectionCode = "9FT") And CInt(sFinyear) >= 2019 Then
                        AmtPaidExeedOneCrore = Convert.ToDouble(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore"))
                    End If

                    If (FormCode = "27Q" Or FormCode = "26Q") And (SectionCode = "94N" Or SectionCode = "4NC" Or SectionCode = "4NF" Or SectionCode = "9FT") And CInt(sFinyear) >= 2020 Then
                        AmtPaidExeedTwentyLakh = Convert.ToDouble(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh"))
                        ' A missing flag column is tolerated and leaves the flag empty.
                        Try
                            IsNotFiledThreePreceeding = DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding").ToString
                        Catch ex As Exception

                        End Try

                    End If

                    ' From 2021, a 27EQ row with section "R" sets both 206C flags to 1. Every
                    ' other row stores 0 for both.
                    taxDeductible206C = 0
                    taxcollectible206C = 0
                    If CInt(sFinyear) >= 2021 Then
                        If FormCode = "27EQ" And SectionCode = "R" Then
                            taxDeductible206C = 1
                            taxcollectible206C = 1
                        End If
                    End If
                    Dim TDSRateuserNew As Double
                    Dim surchargerateusernew As Double
                    Dim ECRateUserNew As Double
                    Dim SHECRateUserNew As Double


                    ' A payment that is zero or not numeric gives zero rates, which also avoids
                    ' dividing by zero.
                    If Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) = 0 Then
                        TDSRateuserNew = 0
                        surchargerateusernew = 0
                        ECRateUserNew = 0
                        SHECRateUserNew = 0
                    Else
                        ' Each rate is the amount as a percentage of the payment, rounded to four
                        ' places by Format and converted back to Double. For example, TDS 1145 on
                        ' a payment of 10000 gives 11.4500. The listed sections store zero rates.
                        If SectionCode <> "1003" And SectionCode <> "1002" And SectionCode <> "1001" And SectionCode <> "92A" And SectionCode <> "92B" And SectionCode <> "92C" And SectionCode <> "94P" Then
                            TDSRateuserNew = Format(Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")

                            surchargerateusernew = Format(Val(SurchargeAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")

                            ECRateUserNew = Format(Val(ECAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")

                            SHECRateUserNew = Format(Val(SHECAmtUser) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")
                        Else
                            TDSRateuserNew = 0
                            surchargerateusernew = 0
                            ECRateUserNew = 0
                            SHECRateUserNew = 0
                        End If
                    End If


                    ' For a 26Q 94J row with no option1, the computed TDS rate decides the value,
                    ' which is also written back into the row. A rate of 2.0000 gives 3 and 2.0001
                    ' gives 4. This replaces the "1" a 2026 row received above.
                    If DTDeductee.Tables(0).Columns.Contains("option1") Then
                        If FormCode = "26Q" And SectionCode = "94J" And DTDeductee.Tables(0).Rows(i)("option1").ToString = "" Then
                            If TDSRateuserNew > 2 Then
                                DTDeductee.Tables(0).Rows(i)("option1") = 4
                                option1Value = "4"
                            ElseIf TDSRateuserNew <= 2 Then
                                DTDeductee.Tables(0).Rows(i)("option1") = 3
                                option1Value = "3"
                            End If
                        End If
                    End If
                    ' Applies only while option1Value is still empty. Since 4LC is not in the list
                    ' above, that means years before 2026. A rate of 5.0000 gives "1" and anything
                    ' above 5 gives "3".
                    If FormCode = "27Q" And SectionCode = "4LC" And option1Value = "" Then
                        If TDSRateuserNew > 5 Then
                            option1Value = "3"
                        ElseIf TDSRateuserNew <= 5 Then
                            option1Value = "1"
                        End If
                    End If
                    ' The row's first column holds its challan serial. If no challan matches,
                    ' Select returns no rows and indexing (0) throws, so the whole import returns
                    ' False before anything is saved.
                    Dim ChallanidNew As String = dtChallanId.Select("Serialnumber='" & Val(DTDeductee.Tables(0).Rows(i)(0)) & "'")(0).ItemArray(0).ToString

                    ' The counter is advanced before the insert is built, so the first row gets
                    ' the stored maximum plus one.
                    Transseril = Transseril + 1
                    ' For every year, the 27Q insert carries the remittance details and both 2026
                    ' flags. Numbers are inlined in the text, and the arguments after it follow
                    ' the order @p0 to @p19. @p10 appears twice, so the current user fills both
                    ' CreatedBy and LastUpdatedBy. FormCode gets formcode1 rather than the row's
                    ' own form. TotalTaxdeposited repeats TotalTaxDeductedorCollected. DDQtr gets
                    ' CInt(quarter), which throws on an empty quarter.
                    If FormCode = "27Q" Then
                        sql(sqlcount) = "Insert into DeducteeTransactions2013 (OrgID, challanid, Transactionid, DeducteeId, " & _
                     "SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,CertificateNo,TDSDTAARate,Natureofremittance,UNIACKNO,CountryMade,DDQtr,AmtPaidExeedOneCrore,AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding,IsTotalAmountDeposited, IsNewRegime, IsGrossedUp) values "
                        sql(sqlcount) = ClsDLDataManager.NewCommand(sql(sqlcount) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeChek & "," & TDSRateuserNew & "," & surchargerateusernew & "," & ECRateUserNew & "," & SHECRateUserNew & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmtUser & "," & ECAmtUser & "," & SHECAmtUser & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & TotalValueofPurchase & " ,@p9,@p10, @p10, " & Transseril & ",@p11,@p12,@p13,@p14,@p15," & CInt(quarter) & "," & AmtPaidExeedOneCrore & "," & AmtPaidExeedTwentyLakh & ",@p16, @p17, @p18, @p19 )", OrgId, ChallanidNew, TransactionId, DeducteeId, SectionCode, Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy"), Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy"), formcode1, Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("TDSDTAARate")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("Natureofremittance")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("UNIACKNO")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("CountryMade")), IsNotFiledThreePreceeding, Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsTotalAmountDeposited")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNewRegime")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsGrossedUp")))
                    Else


                        ' IsResident and IsTDSliable27EQ are read only for 27EQ rows. "Yes" gives
                        ' 1 or True, and anything else gives 0 or False. When the IsResident
                        ' column cannot be read, the F17 column is tried instead.
                        If FormCode = "27EQ" Then
                            Try
                                IsResident = Convert.ToInt16(IIf(DTDeductee.Tables(0).Rows(i)("IsResident").ToString = "Yes", 1, 0))
                            Catch ex As Exception
                                If DTDeductee.Tables(0).Columns.Contains("F17") Then
                                    IsResident = Convert.ToInt16(IIf(DTDeductee.Tables(0).Rows(i)("F17").ToString = "Yes", 1, 0))
                                End If
                            End Try

                            Try
                                IsTDSliable27EQ = Convert.ToBoolean(IIf(DTDeductee.Tables(0).Rows(i)("IsTDSliable27EQ").ToString = "Yes", True, False))
                            Catch ex As Exception

                            End Try


                        End If
                        ' From 2026, 27EQ rows use the longer column list, with IsNewRegime and
                        ' IsGrossedUp as @p14 and @p15. Otherwise the list ends at
                        ' IsTotalAmountDeposited. On both paths IsResident goes into FlagType and
                        ' IsTDSliable27EQ is stored as 1 or 0.
                        If CInt(sFinyear) >= 2026 And (FormCode = "27EQ" Or FormCode = "27Q") Then
                            sql(sqlcount) = "Insert into DeducteeTransactions2013 (OrgID, challanid, Transactionid, DeducteeId, " & _
                         "SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,CertificateNo,DDQtr,FlagType,AmtPaidExeedOneCrore, AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding,IsTDSliable27EQ,TaxCollectible206C, TaxDeductible206C,IsTotalAmountDeposited, IsNewRegime, IsGrossedUp) values "
                            sql(sqlcount) = ClsDLDataManager.NewCommand(sql(sqlcount) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeChek & "," & TDSRateuserNew & "," & surchargerateusernew & "," & ECRateUserNew & "," & SHECRateUserNew & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmtUser & "," & ECAmtUser & "," & SHECAmtUser & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & TotalValueofPurchase & " ,@p9,@p10, @p10, " & Transseril & ",@p11 ," & CInt(quarter) & "," & IsResident & "," & AmtPaidExeedOneCrore & "," & AmtPaidExeedTwentyLakh & ",@p12, " & Convert.ToInt32(IsTDSliable27EQ) & ", " & taxDeductible206C & ", " & taxcollectible206C & ", @p13, @p14, @p15 )", OrgId, ChallanidNew, TransactionId, DeducteeId, SectionCode, Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy"), Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy"), formcode1, Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), IsNotFiledThreePreceeding, Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsTotalAmountDeposited")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNewRegime")), Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsGrossedUp")))

                        Else

                            sql(sqlcount) = "Insert into DeducteeTransactions2013 (OrgID, challanid, Transactionid, DeducteeId, " & _
                            "SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,CertificateNo,DDQtr,FlagType,AmtPaidExeedOneCrore, AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding,IsTDSliable27EQ,TaxCollectible206C, TaxDeductible206C,IsTotalAmountDeposited) values "
                            sql(sqlcount) = ClsDLDataManager.NewCommand(sql(sqlcount) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeChek & "," & TDSRateuserNew & "," & surchargerateusernew & "," & ECRateUserNew & "," & SHECRateUserNew & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmtUser & "," & ECAmtUser & "," & SHECAmtUser & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & TotalValueofPurchase & " ,@p9,@p10, @p10, " & Transseril & ",@p11 ," & CInt(quarter) & "," & IsResident & "," & AmtPaidExeedOneCrore & "," & AmtPaidExeedTwentyLakh & ",@p12, " & Convert.ToInt32(IsTDSliable27EQ) & ", " & taxDeductible206C & ", " & taxcollectible206C & ", @p13 )", OrgId, ChallanidNew, TransactionId, DeducteeId, SectionCode, Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy"), Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy"), formcode1, Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), IsNotFiledThreePreceeding, Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsTotalAmountDeposited")))

                        End If
                    End If

                    ' The link row pairs the challan id with the numeric serial and the new
                    ' transaction id. It shares the sqlcount index with the transaction insert, so
                    ' both arrays stay aligned.
                    sql1(sqlcount) = "Insert into ChallanTranSerial (ChallanID,ChallanSerial,TransactionID) values"
                    sql1(sqlcount) += "('" & ChallanidNew & "'," & CInt(Val(DTDeductee.Tables(0).Rows(i)(0))) & ",'" & TransactionId & "')"
                    sqlcount = sqlcount + 1
                    ' Ids accumulate as quoted, comma-terminated items, e.g. 'id1','id2', with a
                    ' trailing comma.
                    ImportedTransactionIds = ImportedTransactionIds & "'" & TransactionId & "',"
                End If

                pbr.Value = i

            Next

            clsloggerDAL.Clslogger.LogInfo("End point  " & Now())
            clsloggerDAL.Clslogger.LogInfo("Saving Strart point  " & Now())


            ' The rows and their ChallanTranSerial links are saved in one transaction.
            If ClsDLDataManager.executeTransaction(sql, sql1) Then
                clsloggerDAL.Clslogger.LogInfo("Saving End point  " & Now())
                isSucess = True
            Else
                ' A failed save clears the id list, so callers never receive ids of rows that were
                ' not stored.
                ImportedTransactionIds = ""
            End If


        Catch ex As Exception
            ' The exception is logged and reported only as a False result; it is not rethrown.
            clsloggerDAL.getErrorMsg(ex)
            ImportedTransactionIds = ""
            isSucess = False
        End Try
        Return isSucess
    End Function
End Class
