' Turns imported deductee rows for one quarter into insert statements for DeducteeTransactions2013
' and ChallanTranSerial, then runs both sets together through executeTransaction.
' saveTransDataToDB2013 first loads the quarter's challans as a serial-to-challanid map, then
' walks the rows: it adjusts surcharge and cess by section and finance year, derives percentage
' rates and option codes, looks up the challan, and builds two statements per row that share one
' new GUID. The shared ImportedTransactionIds field collects the quoted GUIDs and is cleared on
' any failure. SqlLiteralText doubles quotes in every text value spliced into the SQL.
Imports System.Data.SqlClient
Imports GenricClass
Imports System.Windows.Forms
Imports DataAccessLayer.ClsDLDataManager

Partial Public Class ClsDLTransaction
    ''' <summary>
    ''' Saves the rows of DTDeductee.Tables(0) for one quarter. Column 0 of each row must hold the
    ''' challan serial number. Returns True only when the rows and their challan links are saved,
    ''' together in one transaction. On any failure ImportedTransactionIds is cleared.
    ''' </summary>
    Public Shared Function saveTransDataToDB2013(ByVal currentuser As String, ByVal currentOrg As String, ByVal DTDeductee As DataSet, ByVal sFinyear As String, ByRef pbr As ProgressBar, Optional ByVal formcode1 As String = "", Optional ByVal quarter As String = "") As Boolean
        ' The result stays False unless executeTransaction reports success, and
        ' ImportedTransactionIds starts empty so it only ever lists this call's rows.
        saveTransDataToDB2013 = False
        ImportedTransactionIds = ""
        Dim i As Integer
        Dim orgId As String = ""
        Dim sTranID As String = ""
        Dim sDeducteeID As String = ""
        ' A VB array bound is its upper index, so each array has Rows.Count + 1 slots; only slots
        ' 0 to iCounter - 1 are filled, and rows marked deleted leave trailing slots unset.
        Dim sAddStr(DTDeductee.Tables(0).Rows.Count) As String
        Dim sAddStrChallan(DTDeductee.Tables(0).Rows.Count) As String
        Dim iCounter As Integer = 0
        Dim sFormCode As String
        Dim sSecCode As String
        Dim option1Value As String
        Dim surchargeCheck As Integer
        Dim sTDSRate, sSurChrg, sECRate, sSHECRate, dSurAmt, dECAmt, dSHECAmt As Double
        Dim isResident As Integer
        Dim sTCS As Double
        Dim AmtPaidExeedOneCrore As Double   ' tds rate changes 2019 amount
        Dim AmtPaidExeedTwentyLakh As Double   ' tds rate changes 2019 percentage
        Dim IsNotFiledThreePreceeding As String = ""   ' tds rate changes 2019 non filing percentage

        ' isResident and IsTDS_Liable below are declared outside the row loop and never reset per
        ' row, so a row whose read fails keeps the previous row's value.
        orgId = currentOrg
        Dim IsAddMessageNS As Boolean = False
        Dim IsAddMessage As Boolean = False
        Dim IsTDS_Liable As Boolean = False
        Dim taxDeductible206C As Integer = 0               ' 01/04/2021 remove challan
        Dim taxCollectible206C As Integer = 0           'challan section 206 ---27eq --- 2021

        Try
            pbr.Minimum = 0
            ' Maximum is the last row index, so pbr.Value = i stays in range on the final row.
            pbr.Maximum = DTDeductee.Tables(0).Rows.Count - 1

            Dim strQtr As String = ""
            ' Only quarters "1" to "4" produce a month list; quarter "3", for example, limits
            ' challans to months 7, 8 and 9. CInt(quarter) is also used later for DDQtr, so
            ' quarter must be numeric.
            If quarter = "1" Then
                strQtr = "(1,2,3)"
            ElseIf quarter = "2" Then
                strQtr = "(4,5,6)"
            ElseIf quarter = "3" Then
                strQtr = "(7,8,9)"
            ElseIf quarter = "4" Then
                strQtr = "(10,11,12)"
            End If
            ' Builds the lookup of challanid by serial number for this org, finance year and
            ' quarter. It filters on the formcode1 argument, not on each row's FormCode, and
            ' formcode1 is also the FormCode value written into every insert.
            Dim sChln As String = "Select HET.challanid,cs.Serialnumber from headentrytaxdeposit2013 HET inner join ChallanSerial CS on HET.challanid = CS.ChallnID " & _
                                            "where  HET.Orgid = '" & SqlLiteralText(orgId) & "' and HET.FinYear = " & CInt(sFinyear) & " and HET.FormCode = '" & SqlLiteralText(formcode1) & "' " & _
                                            "and HET.challanmonth in " & strQtr & ""
            Dim tbl As New DataTable
            Dim challanId As String
            tbl = getTable(sChln, True, False)
            ' Reliefreturn continues from the current table maximum: with a maximum of 40, the
            ' saved rows get 41, 42 and so on in loop order. Val turns an empty result into 0.
            Dim intreliefvalue As Integer = Val(GetScalarValue("select max(Reliefreturn) from DeducteeTransactions2013"))
            Clslogger.LogInfo("starting point  " & Now())
            Dim objSection As New Section

            For i = 0 To DTDeductee.Tables(0).Rows.Count - 1
                ' Deleted rows get no statements and do not advance iCounter, but the progress bar
                ' still moves for them.
                If DTDeductee.Tables(0).Rows(i).RowState <> DataRowState.Deleted Then

                    sFormCode = DTDeductee.Tables(0).Rows(i)("FormCode").ToString
                    Select Case sFormCode
                        Case "27EQ"
                            ' Only 27EQ rows carry a purchase value into TotalValueofPurchase;
                            ' Convert.ToString turns DBNull into "", which Val reads as 0.
                            sTCS = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("TotalValueofPurchase")))
                        Case Else
                            sTCS = 0
                    End Select
                    sSecCode = DTDeductee.Tables(0).Rows(i)("sectionCode").ToString()
                    Select Case sSecCode
                        ' For these sections the user's surcharge and cess amounts are used as
                        ' given, and later their rates are all forced to 0.
                        Case "92A", "92B", "92C", "1001", "1002", "1003"

                            'during Import minus logic written in Validate Button code 
                            dSurAmt = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                            dECAmt = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                            dSHECAmt = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                        Case "195", "1057"
                            'during Import minus logic written in Validate Button code 

                            DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(IIf(IsDBNull((DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))), 0, DTDeductee.Tables(0).Rows(i)("TDSAmtUser")))
                            dSurAmt = IIf(IsDBNull((DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))), 0, DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                            dECAmt = IIf(IsDBNull((DTDeductee.Tables(0).Rows(i)("ECAmtUser"))), 0, DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                            dSHECAmt = IIf(IsDBNull((DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))), 0, DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                        Case Else
                            ' The finance year picks how surcharge and cess are handled: 2019 on
                            ' keeps them separate, 2009 to 2018 folds them into TDS except for 27Q
                            ' and 27EQ, and 2008 or earlier keeps them as given.
                            Select Case CInt(sFinyear)
                                Case Is >= 2019
                                    ' From 2019 nothing is folded into TDS, and each row keeps its own surcharge and cess.
                                    dSurAmt = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")))
                                    dECAmt = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ECAmtUser")))
                                    dSHECAmt = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i)("SHECAmtUser")))
                                    If (sFormCode = "27Q" Or sFormCode = "26Q") And (sSecCode = "94N" Or sSecCode = "4NC" Or sSecCode = "4NF" Or sSecCode = "9FT") Then

                                        ' Converting these two amounts to Double in place makes a
                                        ' null or non-numeric value throw here, which ends the
                                        ' whole import through the outer Catch with False.
                                        DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore") = CDbl(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore"))
                                        DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh") = CDbl(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh"))
                                        DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding") = DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding")
                                    End If

                                Case Is >= 2009
                                    ' IsAddMessage limits the notice to one showing per call, and
                                    ' only when the finance year text is exactly "2009".
                                    If IsAddMessage = False Then
                                        If sFinyear = "2009" Then
                                            ShowMessage("The total Amount of EC + SHEC + Surcharge will be shifted to TDS", MessageBoxButtons.OK, General.Sprodname, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                            IsAddMessage = True
                                        End If
                                    End If
                                    If sFormCode <> "27Q" And sFormCode <> "27EQ" Then   'challan section 206 ---24Q --- 2021

                                        ' For 2009 to 2018, forms other than 27Q and 27EQ fold
                                        ' surcharge and cess into TDS. TDS 1000, surcharge 100, EC
                                        ' 30 and SHEC 15 become TDS 1145 with the three others 0,
                                        ' in the row too, so saving the rows again adds them once.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                                        DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("ECAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("SHECAmtUser") = 0
                                        ' Setting a Double to Nothing gives 0, so folded rows
                                        ' write 0 for surcharge and cess and get 0 rates for them.
                                        dSurAmt = Nothing
                                        dECAmt = Nothing
                                        dSHECAmt = Nothing
                                    ElseIf sFormCode = "27Q" Or sFormCode = "27EQ" Then    'challan section 206 ---27q --- 2021

                                        ' 27Q and 27EQ rows keep surcharge and cess apart from TDS
                                        ' in every year from 2009.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                                        dSurAmt = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                        dECAmt = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                        dSHECAmt = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                                    End If
                                Case Is <= 2008
                                    dSurAmt = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                    dECAmt = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                    dSHECAmt = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                            End Select
                    End Select
                    sDeducteeID = DTDeductee.Tables(0).Rows(i)("DeducteeID").ToString()
                    ' One GUID per row ties the transaction insert to its ChallanTranSerial insert
                    ' and to ImportedTransactionIds.
                    sTranID = System.Guid.NewGuid().ToString

                    ' SurchargeCheck is 1 only for a positive surcharge; option1Value is set to
                    ' "1" either way and is replaced by the year test that follows.
                    If dSurAmt > 0 Then
                        option1Value = "1"
                        surchargeCheck = 1
                    Else
                        surchargeCheck = 0
                        option1Value = "1"
                    End If
                    ' From 2013 only the listed sections take Option1 from the row; the rest get
                    ' "". From 2026 an empty value becomes "1", which also means the 4LC rule
                    ' further down never applies from 2026.
                    If CInt(sFinyear) >= 2013 Then
                        If sSecCode = "94I" Or sSecCode = "94J" Or sSecCode = "1008" Or sSecCode = "1009" Or sSecCode = "1011" Or sSecCode = "1012" Or sSecCode = "1026" Or sSecCode = "1027" Or sSecCode = "1028" Then
                            'Challan  3% rate, section 194-i, 194-i (a), 1008 (b),1009 ,1011, 1012, 1026, 1027, 1028 – TDS, Surcharge and all cess at 3%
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
                    'tds rate changes 2019 start
                    ' Rows of other sections store no 2019 amounts and no non-filing flag.
                    AmtPaidExeedOneCrore = 0
                    AmtPaidExeedTwentyLakh = 0
                    IsNotFiledThreePreceeding = ""
                    ' The one crore amount is stored from 2019, while the twenty lakh amount and
                    ' the non-filing flag are stored only from 2020; 2019 rows of these sections
                    ' write 0 and "" for the last two.
                    If (sFormCode = "27Q" Or sFormCode = "26Q") And (sSecCode = "94N" Or sSecCode = "4NC" Or sSecCode = "4NF" Or sSecCode = "9FT") And CInt(sFinyear) >= 2019 Then
                        AmtPaidExeedOneCrore = Convert.ToDouble(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore"))
                    End If
                    If (sFormCode = "27Q" Or sFormCode = "26Q") And (sSecCode = "94N" Or sSecCode = "4NC" Or sSecCode = "4NF" Or sSecCode = "9FT") And CInt(sFinyear) >= 2020 Then
                        AmtPaidExeedTwentyLakh = Convert.ToDouble(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh"))

                        Try
                            ' A failed read of the flag is ignored and leaves it as "".
                            IsNotFiledThreePreceeding = DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding").ToString()
                        Catch ex As Exception

                        End Try
                    End If
                    'tds rate changes 2019 end
                    ' 27eq changes
                    taxCollectible206C = 0
                    taxDeductible206C = 0
                    If CInt(sFinyear) >= 2021 Then

                        If sFormCode = "27EQ" And sSecCode = "R" Then
                            taxCollectible206C = 1
                            taxDeductible206C = 1
                        End If
                    End If
                    ' 27eq changes

                    If Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) = 0 Then
                        sTDSRate = 0
                        sSurChrg = 0
                        sECRate = 0
                        sSHECRate = 0
                    Else
                        ' Rates are each amount as a percentage of the payment, rounded to four
                        ' places: payment 20000 with TDS 400 gives 2.0000. The listed sections,
                        ' including 94P, always store 0 rates.
                        If sSecCode <> "1003" And sSecCode <> "1002" And sSecCode <> "1001" And sSecCode <> "92A" And sSecCode <> "92B" And sSecCode <> "92C" And sSecCode <> "94P" Then
                            sTDSRate = Format(Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")
                            sSurChrg = Format(Val(dSurAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")
                            sECRate = Format(Val(dECAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")
                            sSHECRate = Format(Val(dSHECAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) * 100, "#0.0000")
                        Else
                            sTDSRate = 0
                            sSurChrg = 0
                            sECRate = 0
                            sSHECRate = 0
                        End If
                    End If
                    ' A 26Q 94J row with no Option1 gets one from its TDS rate and has it written
                    ' back to the row: above 2 gives 4, and 2 or less gives 3, so the 2.0000
                    ' example gets 3.
                    If DTDeductee.Tables(0).Columns.Contains("option1") Then
                        If sFormCode = "26Q" And sSecCode = "94J" And DTDeductee.Tables(0).Rows(i)("option1").ToString() = "" Then
                            If sTDSRate > 2 Then
                                DTDeductee.Tables(0).Rows(i)("option1") = 4
                                option1Value = "4"
                            ElseIf sTDSRate <= 2 Then
                                DTDeductee.Tables(0).Rows(i)("option1") = 3
                                option1Value = "3"
                            End If
                        End If
                    End If


                    ' A 27Q 4LC row still without an option gets "3" above a 5 percent TDS rate
                    ' and "1" at or below it; a 7.5 rate, for example, gives "3".
                    If (sFormCode = "27Q") And (sSecCode = "4LC") And option1Value = "" Then
                        If sTDSRate > 5 Then
                            option1Value = "3"
                        ElseIf sTDSRate <= 5 Then
                            option1Value = "1"
                        End If
                    End If


                    ' Column 0 holds the challan serial; Val turns it into a number for the match.
                    ' With no matching challan the (0) index throws and the outer Catch returns
                    ' False, and with duplicate serials the first match is used.
                    challanId = tbl.Select("Serialnumber='" & Val(DTDeductee.Tables(0).Rows(i)(0)) & "'")(0).ItemArray(0).ToString
                    ' Incremented before use, so the first row gets the old maximum plus one.
                    intreliefvalue = intreliefvalue + 1

                    '**************challan serial no information saving logic***********************
                    If sFormCode = "27Q" Then
                        ' 27Q rows also store the treaty, remittance, acknowledgement and country
                        ' columns. Both TotalTaxDeductedorCollected and TotalTaxdeposited get the
                        ' row's TotalTaxDeductedorCollected, and the last three columns are
                        ' inserted as NULL.
                        sAddStr(iCounter) = "Insert into DeducteeTransactions2013 (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount," & _
                                            "DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser," & _
                                            "ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited," & _
                                            "ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn," & _
                                            "CertificateNo,TDSDTAARate,Natureofremittance,UNIACKNO,CountryMade,DDQtr,AmtPaidExeedOneCrore,AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding,IsTotalAmountDeposited, IsNewRegime, IsGrossedUp) values "
                        ' Dates are written as dd-MMM-yyyy text, and a null or unparsable date
                        ' throws here, failing the whole import.
                        sAddStr(iCounter) += " ('" & SqlLiteralText(orgId) & "','" & SqlLiteralText(challanId) & "','" & sTranID & "','" & SqlLiteralText(sDeducteeID) & "','" & SqlLiteralText(sSecCode) & "'," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy") & _
                            "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy") & "'," & surchargeCheck & "," & sTDSRate & "," & sSurChrg & "," & sECRate & "," & sSHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & dSurAmt & "," & _
                            dECAmt & "," & dSHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",'" & SqlLiteralText(formcode1) & "'," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,'" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction"))) & "' ," &
                            sTCS & " ,'" & SqlLiteralText(option1Value) & "','" & SqlLiteralText(currentuser) & "', '" & SqlLiteralText(currentuser) & "', " & intreliefvalue & ",'" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo"))) & "','" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("TDSDTAARate"))) & "','" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("Natureofremittance"))) & "','" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("UNIACKNO"))) & "','" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("CountryMade"))) & "'," & CInt(quarter) & "," & AmtPaidExeedOneCrore & "," & AmtPaidExeedTwentyLakh & ",'" & SqlLiteralText(IsNotFiledThreePreceeding) & "', NULL, NULL, NULL)"

                    Else
                        ' The resident flag comes from IsResident, or from F17 when reading
                        ' IsResident throws and that column exists; "Yes" gives 1 and anything
                        ' else gives 0.
                        If (sFormCode = "27EQ") Then
                            Try
                                isResident = Convert.ToInt16(IIf(DTDeductee.Tables(0).Rows(i)("IsResident").ToString = "Yes", 1, 0))
                            Catch ex As Exception
                                If (DTDeductee.Tables(0).Columns.Contains("F17") = True) Then

                                    isResident = Convert.ToInt16(IIf(DTDeductee.Tables(0).Rows(i)("F17").ToString = "Yes", 1, 0))
                                End If
                            End Try
                            Try
                                ' A failed read of the liable flag is ignored, leaving the
                                ' previous value in place.
                                IsTDS_Liable = Convert.ToBoolean(IIf(DTDeductee.Tables(0).Rows(i)("IsTDSliable27EQ").ToString = "Yes", True, False))
                            Catch ex As Exception

                            End Try

                        End If

                        '**************challan serial no information saving logic***********************
                        sAddStr(iCounter) = "Insert into DeducteeTransactions2013 (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount," & _
                                           "DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser," & _
                                           "ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited," & _
                                           "ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn," & _
                                           "CertificateNo,DDQtr,FlagType,AmtPaidExeedOneCrore, AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding,IsTDSliable27EQ,TaxCollectible206C, TaxDeductible206C, IsTotalAmountDeposited, IsNewRegime, IsGrossedUp) values "
                        ' The resident flag goes to FlagType.
                        sAddStr(iCounter) += " ('" & SqlLiteralText(orgId) & "','" & SqlLiteralText(challanId) & "','" & sTranID & "','" & SqlLiteralText(sDeducteeID) & "','" & SqlLiteralText(sSecCode) & "'," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted")), "dd-MMM-yyyy") & _
                            "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i)("DateAmountPaid")), "dd-MMM-yyyy") & "'," & surchargeCheck & "," & sTDSRate & "," & sSurChrg & "," & sECRate & "," & sSHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & dSurAmt & "," &
                            dECAmt & "," & dSHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",'" & SqlLiteralText(formcode1) & "'," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,'" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction"))) & "' ," &
                            sTCS & " ,'" & SqlLiteralText(option1Value) & "','" & SqlLiteralText(currentuser) & "', '" & SqlLiteralText(currentuser) & "', " & intreliefvalue & ",'" & SqlLiteralText(Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo"))) & "' ," & CInt(quarter) & "," & isResident & "," & AmtPaidExeedOneCrore & "," & AmtPaidExeedTwentyLakh & ",'" & SqlLiteralText(IsNotFiledThreePreceeding) & "', " & If(IsTDS_Liable, 1, 0) & ", " & taxCollectible206C & ", " & taxDeductible206C & ", NULL, NULL, NULL)"

                    End If
                    ' The link row stores the challan serial as an integer together with the same
                    ' challanid and GUID as the transaction insert.
                    sAddStrChallan(iCounter) = "Insert into ChallanTranSerial (ChallanID,ChallanSerial,TransactionID) values"
                    sAddStrChallan(iCounter) += "('" & SqlLiteralText(challanId) & "'," & CInt(Val(DTDeductee.Tables(0).Rows(i)(0))) & ",'" & sTranID & "')"
                    ' iCounter keeps both arrays in step, so slot k of each array belongs to the
                    ' same row.
                    iCounter = iCounter + 1
                    ' Each ID is quoted and followed by a comma, so two rows give 'a','b', with a
                    ' trailing comma.
                    ImportedTransactionIds += "'" & sTranID & "',"
                End If
                pbr.Value = i
            Next
            Clslogger.LogInfo("End point  " & Now())
            Clslogger.LogInfo("Saving Strart point  " & Now())
            ' The transaction rows and their challan links are saved in one transaction.
            If executeTransaction(sAddStr, sAddStrChallan) Then
                Clslogger.LogInfo("Saving End point  " & Now())

                saveTransDataToDB2013 = True

            Else
                ' When the batch fails, none of the collected IDs are kept.
                ImportedTransactionIds = ""
            End If

        Catch ex As Exception
            getErrorMsg(ex)
            ' Any exception in the loop or in saving, such as a bad cast, date or challan lookup,
            ' also clears the IDs.
            ImportedTransactionIds = ""
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a SQL string literal, so O'Neil becomes
    ''' O''Neil; Nothing becomes "".
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function


End Class
