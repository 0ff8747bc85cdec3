Imports System.Text
Imports System.Windows.Forms

Partial Public Class ClsDLTransaction
    ''' <summary>
    ''' Save Transaction Data after Adding New Deductee from Import Challan Form Revised
    ''' </summary>
    ''' <returns>
    ''' Boolean Value
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function saveImportsTransDataRevisedToDB2013(ByVal currentuser As String, ByVal currentOrg As String, ByVal DTDeductee As DataSet, ByVal sFinyear As String, ByRef pbr As System.Windows.Forms.ProgressBar, Optional ByVal formcode1 As String = "", Optional ByVal quarter As String = "") As Boolean
        ' Stays False unless the insert batch and, when there are challans to number, the
        ' sequence-number batch both succeed; any exception also leaves it False through the outer
        ' Catch.
        Dim result As Boolean = False

        Dim orgId As String
        Dim i As Integer
        Dim deducteeId As String
        Dim option1Value As String
        Dim transactionId As String
        ' Both arrays take Rows.Count as their upper bound, so each has one slot more than the
        ' table has rows. cnt fills them from index 0 in step, and the slots for deleted rows plus
        ' the spare one stay Nothing. sqry holds the command objects built by NewCommand and
        ' serialQueries holds plain SQL text; index k in both belongs to the same row.
        Dim sqry(DTDeductee.Tables(0).Rows.Count) As Object
        Dim serialQueries(DTDeductee.Tables(0).Rows.Count) As String
        Dim challanQuery As String
        ' Counts the rows actually queued. It is the shared index into sqry and serialQueries and
        ' falls behind i whenever deleted rows are skipped.
        Dim cnt As Integer = 0

        Dim strUpdate = ""

        Dim TDSRate As Double
        Dim sectionCode As String

        Dim SurchargeAmt As Double = 0 'Surcharge
        Dim ECAmt As Double = 0         'EC
        Dim SHECAmt As Double = 0         'SHEC

        Dim SurchargeCheck As Integer = 0 ' Surcharge check True
        Dim SurchargeRate As Double       ' Surcharge
        Dim ECRate As Double              ' ECRate
        Dim SHECRate As Double            ' SHECRate

        Dim IsTDSliable27EQ As Boolean = False
        Dim formcode_ As String
        Dim ValueofPurchase As Double = 0D

        orgId = currentOrg
        ' Set once the 2009 notice has been shown, so the message box appears at most once per
        ' call, however many rows are folded.
        Dim blnIsShiftedTDSAmtOneOrMoreThanOne As Boolean = False

        Try

            ' The bar runs over row indexes, and each pass of the loop sets Value to the current
            ' index, deleted rows included.
            pbr.Minimum = 0
            pbr.Maximum = DTDeductee.Tables(0).Rows.Count - 1

            ' The quarter picks the three challan months: quarter "1" gives months 1 to 3 and "4"
            ' gives 10 to 12. The quarter is also passed to CInt further down, so it must be one
            ' of "1" to "4".
            Dim innerCon As String = ""
            If quarter = "1" Then
                innerCon = "(1,2,3)"
            ElseIf quarter = "2" Then
                innerCon = "(4,5,6)"
            ElseIf quarter = "3" Then
                innerCon = "(7,8,9)"
            ElseIf quarter = "4" Then
                innerCon = "(10,11,12)"
            End If
            ' Loads each challan head entry of this organisation, year and form whose month falls
            ' in the quarter, paired with its serial number. Rows are later matched to a challan
            ' through this table by the serial number in their first column.
            Dim strsqlgetChallan As String = "Select HET.challanid,cs.Serialnumber from headentrytaxdepositRevised HET inner join ChallanSerialRevised CS on HET.challanid = CS.ChallnID where " & _
                                " HET.Orgid = '" & orgId & "' and HET.FinYear = " & sFinyear & " and HET.FormCode = '" & formcode1 & "' and HET.challanmonth in " & innerCon & ""
            Dim DT_Challan As New DataTable
            DT_Challan = ClsDLDataManager.getTable(strsqlgetChallan, True, False)

            Dim intTranIDMaxCount As Integer
            ' Reliefreturn carries a running number that continues from the highest value across
            ' the whole table, not only this organisation. Each queued row takes the next one, so
            ' with a current maximum of 40, three rows get 41, 42 and 43.
            intTranIDMaxCount = Val(ClsDLDataManager.GetScalarValue("select max(Reliefreturn) from DeducteeTransactionsRevised"))
            ' Timestamps around the row loop and the save let the log show how long each phase
            ' took.
            clsloggerDAL.Clslogger.LogInfo("starting point  " & Now)


            ''''''''For HE returns '''''''''''''''
            Try
                ' The three HE-return columns are added when the incoming table lacks them, so the
                ' defaults and reads in the row loop can address them by name, and a failure here
                ' is ignored. The loop reads Tables(0), so these additions only reach it when that
                ' is the table named here.
                If Not DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Contains("SurCheck4") Then
                    DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Add(New DataColumn("SurCheck4", GetType(System.Boolean)))
                End If
            Catch ex As Exception

            End Try

            Try
                If Not DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Contains("SurCheck5") Then
                    DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Add(New DataColumn("SurCheck5", GetType(System.Boolean)))
                End If
            Catch ex As Exception

            End Try

            Try
                If Not DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Contains("IsNotFiledThreePreceeding") Then
                    DTDeductee.Tables("DeducteeTransactionsRevised").Columns.Add(New DataColumn("IsNotFiledThreePreceeding", GetType(System.String)))
                End If
            Catch ex As Exception

            End Try

            For i = 0 To DTDeductee.Tables(0).Rows.Count - 1
                ' Deleted rows are skipped because reading their fields throws. They add nothing
                ' to sqry, serialQueries or the Reliefreturn count.
                If Not DTDeductee.Tables(0).Rows(i).RowState = DataRowState.Deleted Then
                '' 23 August 2021 work start
                If System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding")) = "" Then
                    ' Convert.ToString turns DBNull into an empty string, so blank and missing
                    ' answers both default to "No" before the value is sent as a text parameter.
                    DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding") = "No"
                End If

                ' An empty flag becomes False, because the insert later runs CInt on SurCheck4 and
                ' SurCheck5 and needs a value rather than DBNull.
                If Convert.ToString(DTDeductee.Tables(0).Rows(i)("SurCheck4")) = "" Then
                    DTDeductee.Tables(0).Rows(i)("SurCheck4") = "False"
                End If


                If Convert.ToString(DTDeductee.Tables(0).Rows(i)("SurCheck5")) = "" Then
                    DTDeductee.Tables(0).Rows(i)("SurCheck5") = "False"
                End If

                    ' The row's own FormCode drives the branches below, while the FormCode stored
                    ' by the insert comes from the formcode1 argument.
                    formcode_ = DTDeductee.Tables(0).Rows(i)("FormCode").ToString

                    ' Only 27EQ rows carry a purchase value. Val turns blank or non-numeric text
                    ' into 0, and every other form stores 0.
                    If formcode_ = "27EQ" Then
                        ValueofPurchase = Val(System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("TotalValueofPurchase")))
                    Else
                        ValueofPurchase = 0D
                    End If

                    Dim GensecClass As New GenricClass.Section
                    ' The section decides how surcharge, EC and SHEC are read and whether any
                    ' rates are computed.
                    sectionCode = DTDeductee.Tables(0).Rows(i)("sectionCode").ToString

                    Select Case sectionCode

                        ' For 92A, 92B and 92C the three amounts are taken as entered, blank
                        ' meaning 0, and TDSAmtUser is left untouched. Their rates are forced to 0
                        ' further down.
                        Case "92A", "92B", "92C"

                            Try
                                ' IIf evaluates both arms before choosing, so the column is read
                                ' either way; the chosen Object is then converted to Double on
                                ' assignment.
                                SurchargeAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                                ECAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("ECAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                                SHECAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("SHECAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                            Catch ex As Exception
                                ' An amount that is no number stores none of the three.
                                SurchargeAmt = 0 : ECAmt = 0 : SHECAmt = 0
                            End Try

                        ' Section 195 reads the amounts the same way as 92A to 92C, but first
                        ' rewrites TDSAmtUser as a Double. A blank TDS amount makes CDbl throw,
                        ' which ends the whole import through the outer Catch.
                        Case "195"
                            DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                            Try
                                SurchargeAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser"))
                                ECAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("ECAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("ECAmtUser"))
                                SHECAmt = IIf(String.IsNullOrEmpty(DTDeductee.Tables(0).Rows(i)("SHECAmtUser").ToString), 0, DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                            Catch ex As Exception
                                ' An amount that is no number stores none of the three.
                                SurchargeAmt = 0 : ECAmt = 0 : SHECAmt = 0
                            End Try

                        ' All other sections, 94P included, are handled by financial year, which
                        ' CInt requires to be numeric. The cases are tried in order: 2019 and
                        ' later take the first arm, 2009 to 2018 the second and 2008 or earlier
                        ' the third. For example, 2012 lands in the folding arm.
                        Case Else
                            Select Case CInt(sFinyear)
                                Case Is >= 2019
                                    ' From 2019 nothing is folded into TDS, and each row keeps its own surcharge and cess.
                                    SurchargeAmt = Val(System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")))
                                    ECAmt = Val(System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ECAmtUser")))
                                    SHECAmt = Val(System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("SHECAmtUser")))

                                    ' For 26Q and 27Q under sections 94N, 4NC and 9FT, the two
                                    ' threshold columns are rewritten as Doubles through
                                    ' getValueInt before they are sent as text parameters.
                                    If (((formcode_ = "27Q") Or (formcode_ = "26Q"))) Then

                                        If (((sectionCode = "94N") Or (sectionCode = "4NC") Or (sectionCode = "9FT"))) Then
                                            DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore") = CDbl(getValueInt(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore")))
                                            DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh") = CDbl(getValueInt(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh")))
                                        End If
                                    End If

                                Case Is >= 2009

                                    ' The notice is raised only for year "2009"; years 2010 to
                                    ' 2018 fold the amounts without a message.
                                    If blnIsShiftedTDSAmtOneOrMoreThanOne = False Then
                                        If sFinyear = "2009" Then
                                            ModCommon.ShowMessage("The total Amount of EC + SHEC + Surcharge will be shifted to TDS", MessageBoxButtons.OK, General.Sprodname, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                            blnIsShiftedTDSAmtOneOrMoreThanOne = True
                                        End If

                                    End If
                                    'Check Form code is 26Q OR 27EQ OR NOT
                                    If formcode_ = "27Q" Or formcode_ = "27EQ" Then
                                        'TDS Related process no change
                                    Else
                                        ' The amounts folded into TDS are cleared in the row too, so saving the rows again adds them only once.
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("ECAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i)("SHECAmtUser"))
                                        ' With TDS 1000, surcharge 100, EC 30 and SHEC 15, the row
                                        ' now holds TDS 1145, and the three amounts become 0 in
                                        ' the row and in the variables. The insert therefore
                                        ' writes 0 for them and SurchargeCheck stays 0. CDbl
                                        ' throws if any of the four is blank, ending the import.
                                        DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("ECAmtUser") = 0
                                        DTDeductee.Tables(0).Rows(i)("SHECAmtUser") = 0
                                        SurchargeAmt = 0
                                        ECAmt = 0
                                        SHECAmt = 0
                                    End If

                                    ' 27Q and 27EQ keep surcharge, EC and SHEC as separate
                                    ' amounts. Assigning the column values to Double needs them
                                    ' filled, because DBNull cannot be converted and would end the
                                    ' import.
                                    If formcode_ = "27Q" Or formcode_ = "27EQ" Then
                                        DTDeductee.Tables(0).Rows(i)("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i)("TDSAmtUser"))
                                        SurchargeAmt = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                        ECAmt = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                        SHECAmt = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                                    End If

                                ' Before 2009 nothing is folded: the row's amounts are used as
                                ' they stand and, as above, must not be null.
                                Case Is <= 2008

                                    SurchargeAmt = DTDeductee.Tables(0).Rows(i)("SurchargeAmtUser")
                                    ECAmt = DTDeductee.Tables(0).Rows(i)("ECAmtUser")
                                    SHECAmt = DTDeductee.Tables(0).Rows(i)("SHECAmtUser")
                            End Select

                    End Select


                    ' A fresh GUID per row is the transaction's key. It is reused in the
                    ' serial-link insert and later to target that row's sequence-number update.
                    deducteeId = DTDeductee.Tables(0).Rows(i)("DeducteeID").ToString
                    transactionId = System.Guid.NewGuid.ToString()

                    ' SurchargeCheck is 1 only for a positive surcharge; option1Value is settled
                    ' by the year check that follows.
                    If SurchargeAmt > 0 Then
                        option1Value = "1" 'Value will be pass in a field option1(section 68)
                        SurchargeCheck = 1 ' when value will 1 , SurchargeCheck field will be checked on
                    Else
                        SurchargeCheck = 0
                        option1Value = "1"
                    End If
                    ' From 2013, Option1 keeps the row's own value only for sections 94I and 94J.
                    ' Every other section, and every earlier year, stores an empty string.
                    Select Case CInt(sFinyear)
                        Case Is >= 2013
                            If sectionCode = "94I" Or sectionCode = "94J" Then
                                option1Value = DTDeductee.Tables(0).Rows(i)("option1").ToString
                            Else
                                option1Value = "" 'it will store blank value in database when section is not 94I or 94J
                            End If

                        Case Else
                            option1Value = ""
                    End Select

                    ' A zero or blank payment gives all rates 0, which also keeps the divisions
                    ' below from dividing by zero.
                    If Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) = 0 Then


                        TDSRate = 0
                        SurchargeRate = 0
                        ECRate = 0
                        SHECRate = 0

                    Else

                        Select Case sectionCode
                            ' Sections 92A, 92B, 92C and 94P never store a computed rate.
                            Case "92A", "92B", "92C", "94P"
                                TDSRate = 0
                                SurchargeRate = 0
                                ECRate = 0
                                SHECRate = 0
                            Case Else
                                ' Each rate is the amount over the payment times 100, rounded to
                                ' two places through Format and converted back to Double. TDS 1000
                                ' on a payment of 10000 gives 10, and a surcharge of 100 gives 1.
                                ' TDSRate is written both as TDSRateUser and as TorgRate.
                                TDSRate = Format((Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount"))) * 100, "#0.00")
                                SurchargeRate = Format((Val(SurchargeAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount"))) * 100, "#0.00")
                                ECRate = Format((Val(ECAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount"))) * 100, "#0.00")
                                SHECRate = Format((Val(SHECAmt) / Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount"))) * 100, "#0.00")
                        End Select
                    End If

                    ' The row's first column holds the challan serial number, which is matched
                    ' against DT_Challan. If no challan of this quarter has that serial, indexing
                    ' the empty result throws and the outer Catch returns False before any
                    ' transaction row is written; master rows already copied for earlier rows
                    ' remain.
                    Dim challanId As String = DT_Challan.Select("Serialnumber='" & Val(DTDeductee.Tables(0).Rows(i)(0)) & "'")(0).ItemArray(0).ToString
                    'Saving option1Value in database
                    intTranIDMaxCount = intTranIDMaxCount + 1

                    ' 27Q rows also store TDSDTAARate, Natureofremittance, UNIACKNO and
                    ' CountryMade, while every other form stores the IsTDSliable27EQ flag instead,
                    ' so the two column lists differ.
                    If formcode_ = "27Q" Then

                        ' The column order here must match the VALUES list built below. Numbers
                        ' are spliced in as literals, and text goes through @p0 onward in the
                        ' order of the trailing arguments. @p10 fills both CreatedBy and
                        ' LastUpdatedBy with currentuser, and TotalTaxDeductedorCollected fills
                        ' both itself and TotalTaxdeposited.
                        sqry(cnt) = "Insert into DeducteeTransactionsRevised (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,CertificateNo,TDSDTAARate,Natureofremittance,UNIACKNO,CountryMade,DDQtr,RecordFlag,DDTypeT,DDNameT,PanNoRv,TorgRate,DD_FVU_CH_Sequenceno,AmtPaidExeedOneCrore,AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding, SurCheck4, SurCheck5) values "

                        ' When the table has AmtPaidExeedOneCrore, blanks in it and in
                        ' AmtPaidExeedTwentyLakh become "0", and the row's threshold values,
                        ' IsNotFiledThreePreceeding and SurCheck flags are stored. Without that
                        ' column, the last five columns are written as 0.
                        If DTDeductee.Tables(0).Columns.Contains("AmtPaidExeedOneCrore") Then
                            If System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore")) = "" Then
                                DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore") = "0"
                            End If

                            If System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh")) = "" Then
                                DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh") = "0"
                            End If

                            ' In this list @p11 to @p15 carry CertificateNo and the four
                            ' remittance values, and @p16 to @p19 carry RecordFlag, DDTypeT,
                            ' DDNameT and PanNoRv. @p20 to @p23 carry ChallanSerial, the two
                            ' threshold values and IsNotFiledThreePreceeding, while DDQtr takes
                            ' the quarter number.
                            sqry(cnt) = ClsDLDataManager.NewCommand(sqry(cnt) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmt & "," & ECAmt & "," & SHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & ValueofPurchase & " ,@p9,@p10, @p10, " & intTranIDMaxCount & ",@p11,@p12,@p13,@p14,@p15," & CInt(quarter) & ", @p16,@p17,@p18,@p19," & TDSRate & " , @p20 , @p21 , @p22 , @p23 , " & CInt(DTDeductee.Tables(0).Rows(i)("SurCheck4")) & " , " & CInt(DTDeductee.Tables(0).Rows(i)("SurCheck5")) & " )", orgId, challanId, transactionId, deducteeId, sectionCode, ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted").ToString), ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateAmountPaid").ToString), formcode1, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("TDSDTAARate")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("Natureofremittance")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("UNIACKNO")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CountryMade")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("RecordFlag")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDTypeT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDNameT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("PanNoRv")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ChallanSerial")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding")))
                        Else
                            ' Same row as above, with the five trailing columns fixed at 0.
                            sqry(cnt) = ClsDLDataManager.NewCommand(sqry(cnt) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmt & "," & ECAmt & "," & SHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & ValueofPurchase & " ,@p9,@p10, @p10, " & intTranIDMaxCount & ",@p11,@p12,@p13,@p14,@p15," & CInt(quarter) & ", @p16,@p17,@p18,@p19," & TDSRate & " , @p20 , 0 , 0 , 0 , 0 , 0 )", orgId, challanId, transactionId, deducteeId, sectionCode, ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted").ToString), ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateAmountPaid").ToString), formcode1, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("TDSDTAARate")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("Natureofremittance")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("UNIACKNO")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CountryMade")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("RecordFlag")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDTypeT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDNameT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("PanNoRv")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ChallanSerial")))
                        End If

                    Else

                        Try
                            ' The flag is True only for the exact text "Yes"; any other value
                            ' gives False, and a read failure is ignored.
                            IsTDSliable27EQ = Convert.ToBoolean(IIf(DTDeductee.Tables(0).Rows(i)("IsTDSliable27EQ").ToString = "Yes", True, False))
                        Catch ex As Exception

                        End Try

                        ' Unlike the 27Q list, this one omits the four remittance columns and ends
                        ' with IsTDSliable27EQ. Its parameters shift as a result: @p11 is
                        ' CertificateNo, @p12 RecordFlag and @p16 ChallanSerial.
                        sqry(cnt) = "Insert into DeducteeTransactionsRevised (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,CertificateNo,DDQtr,RecordFlag,DDTypeT,DDNameT,PanNoRv,TorgRate,DD_FVU_CH_Sequenceno,AmtPaidExeedOneCrore,AmtPaidExeedTwentyLakh,IsNotFiledThreePreceeding, SurCheck4, SurCheck5, IsTDSliable27EQ) values "

                        If DTDeductee.Tables(0).Columns.Contains("AmtPaidExeedOneCrore") Then
                            If System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore")) = "" Then
                                DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore") = "0"
                            End If

                            If System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh")) = "" Then
                                DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh") = "0"
                            End If

                            sqry(cnt) = ClsDLDataManager.NewCommand(sqry(cnt) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmt & "," & ECAmt & "," & SHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & ValueofPurchase & " ,@p9,@p10, @p10, " & intTranIDMaxCount & ",@p11 ," & CInt(quarter) & " ,@p12 ,@p13,@p14,@p15," & TDSRate & ", @p16, @p17, @p18 , @p19 , " & CInt(DTDeductee.Tables(0).Rows(i)("SurCheck4")) & " , " & CInt(DTDeductee.Tables(0).Rows(i)("SurCheck5")) & " , " & IsTDSliable27EQ * 1 & " )", orgId, challanId, transactionId, deducteeId, sectionCode, ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted").ToString), ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateAmountPaid").ToString), formcode1, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("RecordFlag")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDTypeT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDNameT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("PanNoRv")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ChallanSerial")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedOneCrore")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("AmtPaidExeedTwentyLakh")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("IsNotFiledThreePreceeding")))
                        Else
                            sqry(cnt) = ClsDLDataManager.NewCommand(sqry(cnt) & " (@p0,@p1,@p2,@p3,@p4," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i)("PaymentAmount")) & ",@p5,@p6," & SurchargeCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i)("TDSAmtUser")) & "," & SurchargeAmt & "," & ECAmt & "," & SHECAmt & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalAmtUser")) & ",@p7," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i)("TotalTaxDeductedorCollected")) & " ,@p8 ," & ValueofPurchase & " ,@p9,@p10, @p10, " & intTranIDMaxCount & ",@p11 ," & CInt(quarter) & " ,@p12 ,@p13,@p14,@p15," & TDSRate & ", @p16 , 0 , 0 , 0 , 0 , 0 , " & IsTDSliable27EQ * 1 & " )", orgId, challanId, transactionId, deducteeId, sectionCode, ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateTaxDeducted").ToString), ConvertDateForSQL(DTDeductee.Tables(0).Rows(i)("DateAmountPaid").ToString), formcode1, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ReasonforNonDeduction")), option1Value, currentuser, System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("CertificateNo")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("RecordFlag")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDTypeT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("DDNameT")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("PanNoRv")), System.Convert.ToString(DTDeductee.Tables(0).Rows(i)("ChallanSerial")))

                        End If

                    End If
                    '' 23 August 2021 work end

                    serialQueries(cnt) = "Insert into ChallanTranSerialRevised (ChallanID,ChallanSerial,TransactionID) values"
                    ' The serial link is queued at the same index as the row's insert. It pairs
                    ' the challan, the row's serial number as an integer (a first column of "3"
                    ' gives 3) and the new transaction id.
                    serialQueries(cnt) += "('" + challanId + "'," & CInt(Val(DTDeductee.Tables(0).Rows(i)(0))) & ",'" & transactionId & "')"
                    cnt = cnt + 1

                    Dim strsql2 As String = ""
                    ' Checks whether this deductee already has a master copy for the organisation
                    ' and quarter; Val turns the count into a number.
                    strsql2 = "Select Count(*) from DeducteeMasterRevised where orgid=@p0 "
                    strsql2 += " and DeducteeID=@p1 and Quarter=" & CInt(quarter) & " "
                    Dim Dt2cnt As Integer = Val(ClsDLDataManager.GetScalarValue(strsql2, orgId, deducteeId))
                    strsql2 = ""
                    ' With no copy yet, the deductee's row in DeducteeMaster is copied into
                    ' DeducteeMasterRevised for this quarter. The copy takes currentuser as
                    ' creator and updater, a fixed created and updated date, and RecordFlag 'O'.
                    ' @p0 is currentuser, @p1 the organisation and @p2 the deductee.
                    If Dt2cnt <= 0 Then


                        strsql2 = "Insert into DeducteeMasterRevised (Orgid,DeducteeId,DeducteeCode,LastName,FirstName,MiddleName,"
                        strsql2 += " FlatNo,Premises,Road,Area,City,State,PinCode,Pan,DateofJoining,RetirementDate,"
                        strsql2 += " DateofBirth,Gender,FatherName,EmailId,Designation,Occupation,Recpttype,CreatedBy,CreatedOn,"
                        strsql2 += " LastUpdatedBy,LastUpdatedOn,RecState,DeducteeType,RecordFlag,Quarter) "
                        strsql2 += " Select Orgid,DeducteeId,DeducteeCode,LastName,FirstName,MiddleName,"
                        strsql2 += " FlatNo,Premises,Road,Area,City,State,PinCode,Pan,DateofJoining,RetirementDate,"
                        strsql2 += " DateofBirth,Gender,FatherName,EmailId,Designation,Occupation,Recpttype,"
                        strsql2 += " @p0 as CreatedBy , '01/01/1900' as CreatedOn,"
                        strsql2 += " @p0 as LastUpdatedBy , '01/01/1900' as LastUpdatedOn,"
                        strsql2 += " RecState,DeducteeType,'O' as RecordFlag ," & CInt(quarter) & " as Quarter "
                        strsql2 += " from DeducteeMaster where orgid=@p1 "
                        strsql2 += " and DeducteeID=@p2 "
                        Try
                            ' This runs at once, row by row, outside the transaction used for the
                            ' inserts below.
                            ClsDLDataManager.executequery(strsql2, True, currentuser.ToString(), orgId, deducteeId)
                        Catch ex As Exception
                            ' Rows without their deductee master would point at nothing, so the import stops before any row is saved.
                            Throw
                        End Try
                    End If


                End If

                ' Value follows i, so the bar reaches Maximum on the last row whether or not that
                ' row was deleted.
                pbr.Value = i

            Next

            clsloggerDAL.Clslogger.LogInfo("End point  " & Now)
            clsloggerDAL.Clslogger.LogInfo("Saving Strart point  " & Now)


            ' The rows and their ChallanTranSerialRevised links are saved in one transaction.
            If ClsDLDataManager.executeTransaction(sqry, serialQueries) = True Then
                ' Sequence numbering runs only after a successful insert batch.
                clsloggerDAL.Clslogger.LogInfo("Saving End point  " & Now)


                Dim DTHeadentry As New DataTable
                Dim DTTran As New DataTable

                Dim challancol As ArrayList
                ' Finds each challan of this organisation, year, form and quarter that has rows
                ' flagged 'A'. RecordFlag comes from the imported data, so these can include rows
                ' saved by earlier imports as well as this one.
                challanQuery = " Select Distinct ChallanId from DeducteeTransactionsRevised where Orgid='" & orgId.ToString() & "' and Finyear = " & CInt(sFinyear) & " and formcode = '" & formcode1 & "' and RecordFlag='A'  and DDQtr=" & CInt(quarter) & " "

                DTHeadentry = ClsDLDataManager.getTable(challanQuery, True, False)
                If DTHeadentry.Rows.Count > 0 Then
                    challancol = New ArrayList
                    For challancount As Integer = 0 To DTHeadentry.Rows.Count - 1
                        Dim intmax As Integer = 0
                        Try
                            ' Numbering continues after the highest sequence among the challan's
                            ' rows not flagged 'A'. This lookup filters by organisation and
                            ' challan only. If it throws, for example when no value can be
                            ' converted, intmax stays 0 and numbering starts at 1.
                            intmax = ClsDLDataManager.GetScalarValue("Select Max(DD_FVU_dd_sequenceno) from DeducteeTransactionsRevised where  RecordFlag <> 'A' And Orgid='" & orgId & "' and Challanid='" & DTHeadentry.Rows(challancount)(0).ToString() & "' ")
                        Catch ex As Exception

                        End Try
                        ' Picks only the challan's 'A' rows for this year and form; these are the
                        ' rows that receive new sequence numbers.
                        Dim StrSql As String = "Select * from DeducteeTransactionsRevised where orgid='" & orgId & "' and finyear=" & sFinyear & " and Challanid='" & DTHeadentry.Rows(challancount)(0).ToString() & "' and formcode='" & formcode1 & "' and RecordFlag='A' "
                        DTTran = ClsDLDataManager.getTable(StrSql, True, False)
                        If DTTran.Rows.Count > 0 Then
                            For innercount As Integer = 0 To DTTran.Rows.Count - 1
                                ' With a highest existing number of 5, three 'A' rows of the
                                ' challan get 6, 7 and 8, in the order the query returns them.
                                intmax = intmax + 1
                                strUpdate = "Update DeducteeTransactionsRevised Set DD_FVU_dd_sequenceno = " & intmax & " "
                                strUpdate += " where Orgid='" + orgId.ToString() + "' and Challanid='" + DTHeadentry.Rows(challancount)(0).ToString() + "' "
                                strUpdate += " and Finyear = " + CInt(sFinyear).ToString() + " and formcode = '" + formcode1 + "' "
                                strUpdate += " and Transactionid='" + System.Convert.ToString(DTTran.Rows(innercount)("Transactionid")) + "'"
                                ' The updates are only collected here and run together once every
                                ' challan has been walked.
                                challancol.Add(strUpdate)
                            Next
                        End If


                    Next

                    ' If the numbering batch fails, the function returns False, though the insert
                    ' batch has already gone through.
                    If Not ClsDLDataManager.executeTransaction(challancol) Then Return False
                End If
                DTTran.Dispose()
                DTHeadentry.Dispose()
                '##########################################################################
                result = True
            Else
                ' A failed insert batch leaves the sequence numbers untouched.
                result = False
            End If

        Catch ex As Exception
            ' Every exception in the method lands here, including the rethrown master-copy failure
            ' and a challan serial that cannot be matched; it is logged and reported as False.
            clsloggerDAL.getErrorMsg(ex)
            result = False
        End Try

        Return result

    End Function

End Class
