Imports GenricClass
Imports System.Windows.Forms

Partial Public Class ClsDLTransaction

    ''' <summary>
    ''' Imports revised-return rows. For each non-deleted row it adjusts the amounts by section and
    ''' year, builds a DeducteeTransactionsRevised insert and a ChallanTranSerialRevised link as
    ''' text, and copies the deductee into DeducteeMasterRevised for the quarter if one is missing.
    ''' Both insert arrays are then saved in one executeTransaction call, after which rows flagged
    ''' 'A' get sequence numbers per challan. It returns True only when the save and the renumbering
    ''' both succeed. Exceptions are logged and give False.
    ''' </summary>
    Public Shared Function saveImportsTransDataRevisedToDB(ByVal currentuser As String, ByVal currentOrg As String, ByVal DTDeductee As DataSet, ByVal sFinyear As String, ByRef pbr As ProgressBar, Optional ByVal formcode1 As String = "", Optional ByVal quarter As String = "") As Boolean


        Dim result As Boolean = False
        Dim i As Integer
        ' Both arrays are sized Rows.Count + 1 because the bound is the upper index. Only the
        ' first cntInsAr slots are filled.
        Dim strQuery(DTDeductee.Tables(0).Rows.Count) As String
        Dim serialQueries(DTDeductee.Tables(0).Rows.Count) As String
        Dim cntInsAr As Integer = 0
        Dim orgId, sDeducteeID, sTransactionID, option1Value As String


        Dim sSection As String
        Dim TDSRate As Double
        Dim SurchargeRate As Double
        Dim ECRate As Double
        Dim SHECRate As Double

        Dim SurCheck As Integer

        Dim surchargeAmt As Double
        Dim ecAmt As Double
        Dim shecAmt As Double
        Dim dblPurchaseValue As Double

        Dim sForm As String
        Dim blnMatchFound As Boolean = False

        orgId = currentOrg

        ' There are two separate flags so that each 2009 notice, the surcharge one and the
        ' combined one, is shown at most once per call.
        Dim blnShifted As Boolean = False
        Dim blnShiftedSur As Boolean = False


        Try

            pbr.Minimum = 0
            pbr.Maximum = DTDeductee.Tables(0).Rows.Count - 1

            ' A quarter of "1" to "4" picks the challan months, e.g. "2" gives "(4,5,6)". Any
            ' other value leaves the list empty.
            Dim qtrcurrent As String = ""
            If quarter = "1" Then
                qtrcurrent = "(1,2,3)"
            ElseIf quarter = "2" Then
                qtrcurrent = "(4,5,6)"
            ElseIf quarter = "3" Then
                qtrcurrent = "(7,8,9)"
            ElseIf quarter = "4" Then
                qtrcurrent = "(10,11,12)"
            End If

            ' This is the serial-to-challan mapping read from the Revised tables. Every row's
            ' challan id is looked up here instead of by a query per row.
            Dim strPHESerial As String = "Select HET.challanid,cs.Serialnumber from headentrytaxdepositRevised HET inner join ChallanSerialRevised CS on HET.challanid = CS.ChallnID where  HET.Orgid = '" & orgId & "' and HET.FinYear = " & sFinyear & " and HET.FormCode = '" & formcode1 & "' and HET.challanmonth in " & qtrcurrent & ""
            Dim tbSerialDetails As New DataTable
            tbSerialDetails = ClsDLDataManager.getTable(strPHESerial, True, False)
            Dim largetransactionreliefid As Integer

            ' Each saved row gets the next number after this maximum in Reliefreturn, counting
            ' only non-deleted rows. A maximum of 12 gives 13, 14 and so on in row order.
            largetransactionreliefid = Val(ClsDLDataManager.GetScalarValue("select max(Reliefreturn) from DeducteeTransactionsRevised"))
            clsloggerDAL.Clslogger.LogInfo("starting point  " & Now())
            For i = 0 To DTDeductee.Tables(0).Rows.Count - 1
                ' Deleted rows jump to xx, which skips every query and insert but still advances
                ' the progress bar.
                If DTDeductee.Tables(0).Rows(i).RowState = DataRowState.Deleted Then
                    GoTo xx
                End If
                sForm = DTDeductee.Tables(0).Rows(i).Item("FormCode").ToString()

                ' The purchase value is kept only for 27EQ. Val of Convert.ToString reads DBNull
                ' as 0.
                If sForm = "27EQ" Then
                    dblPurchaseValue = Val(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("TotalValueofPurchase")))
                Else
                    dblPurchaseValue = 0
                End If


                Dim objSection As New Section
                'Populating variables
                sSection = DTDeductee.Tables(0).Rows(i).Item("sectionCode").ToString()
                ' For 92A and 92B in 2009 and 2010, the surcharge is moved into TDS: TDS 500 with
                ' surcharge 50 becomes 550 and 0. GoTo skp jumps past the Case Else read, so
                ' surchargeAmt stays 0. EC and SHEC are read as entered in every year.
                If sSection = "92A" Or sSection = "92B" Then
                    Select Case sFinyear
                        Case "2009", "2010"
                            If blnShifted = False Then
                                ' The notice appears only for 2009, and only for the first such
                                ' row.
                                If sFinyear = "2009" Then
                                    Call ModCommon.ShowMessage("The Surcharge Amount will be shifted to TDS Amount", MessageBoxButtons.OK, General.Sprodname, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                    blnShifted = True
                                End If

                            End If

                            ' The surcharge moved into TDS is cleared in the row too, so saving the rows again adds it only once.
                            DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser"))
                            DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser") = 0

                            surchargeAmt = 0
                            GoTo skp
                        Case Else
                            ' Outside 2009 and 2010 the surcharge is stored as entered. CDbl
                            ' throws on DBNull, which ends the import through the outer Catch.
                            surchargeAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser"))
skp:
                    End Select
                    ecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("ECAmtUser"))
                    shecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser"))
                Else
                    'Section 195
                    If sSection = "195" Then
                        ' Section 195 keeps all amounts separate in every year. A DBNull amount
                        ' makes CDbl throw, and the import returns False.
                        DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser"))
                        surchargeAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser"))
                        ecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("ECAmtUser"))
                        shecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser"))
                    Else

                        Select Case CInt(sFinyear)
                            Case Is >= 2009
                                If blnShiftedSur = False Then
                                    If sFinyear = "2009" Then
                                        Call ModCommon.ShowMessage("The total Amount of EC + SHEC + Surcharge will be shifted to TDS", MessageBoxButtons.OK, General.Sprodname, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                        blnShiftedSur = True
                                    End If
                                End If

                                ' For example, TDS 1000 with surcharge 100, EC 30 and SHEC 15
                                ' stores TDS 1145 and 0 for the other three, so their rates also
                                ' come out as 0.
                                If sForm <> "27Q" And sForm <> "27EQ" Then
                                    ' The amounts folded into TDS are cleared in the row too, so saving the rows again adds them only once.
                                    DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i).Item("ECAmtUser")) + CDbl(DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser"))
                                    DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser") = 0
                                    DTDeductee.Tables(0).Rows(i).Item("ECAmtUser") = 0
                                    DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser") = 0
                                    surchargeAmt = 0
                                    ecAmt = 0
                                    shecAmt = 0

                                ElseIf sForm = "27Q" Or sForm = "27EQ" Then
                                    ' 27Q and 27EQ rows keep surcharge and cess apart. The TDS
                                    ' assignment only converts the value to Double in the row.
                                    DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser") = CDbl(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser"))
                                    surchargeAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser"))
                                    ecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("ECAmtUser"))
                                    shecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser"))
                                End If
                            ' Years up to 2008 take every amount as entered, with no folding.
                            Case Is <= 2008
                                surchargeAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SurchargeAmtUser"))
                                ecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("ECAmtUser"))
                                shecAmt = CDbl(DTDeductee.Tables(0).Rows(i).Item("SHECAmtUser"))

                        End Select
                    End If
                End If

                sDeducteeID = DTDeductee.Tables(0).Rows(i).Item("DeducteeID").ToString()

                ' A fresh GUID per row ties together the transaction insert, its link row and the
                ' later sequence update.
                sTransactionID = System.Guid.NewGuid.ToString()


                ' SurCheck is 1 only for a positive surcharge, so folded rows store 0. option1 is
                ' always stored empty in this import, because it is cleared right after.
                If surchargeAmt > 0 Then
                    option1Value = "1"
                    SurCheck = 1
                Else
                    SurCheck = 0
                    option1Value = "1"
                End If
                option1Value = ""

                ' A zero payment gives zero rates and avoids dividing by zero. Otherwise each rate
                ' is the amount as a percentage of the payment, rounded to two places, e.g. TDS
                ' 1145 on 10000 gives 11.45.
                If Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) = 0 Then
                    TDSRate = 0
                    SurchargeRate = 0
                    ECRate = 0
                    SHECRate = 0
                Else
                    ' No rate calculating for 92A,92B,92C,94P
                    If sSection <> "92A" And sSection <> "92B" And sSection <> "92C" And sSection <> "94P" Then
                        TDSRate = Format(Val(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser")) / Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) * 100, "#0.00")
                        SurchargeRate = Format(Val(surchargeAmt) / Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) * 100, "#0.00")
                        ECRate = Format(Val(ecAmt) / Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) * 100, "#0.00")
                        SHECRate = Format(Val(shecAmt) / Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) * 100, "#0.00")
                    Else
                        TDSRate = 0
                        SurchargeRate = 0
                        ECRate = 0
                        SHECRate = 0
                    End If
                End If


                ' Column 0 of the row holds the challan serial. With no match, indexing the empty
                ' Select result throws and the import returns False. Master copies already made
                ' for earlier rows remain.
                Dim strChallanID As String = tbSerialDetails.Select("Serialnumber='" & Val(DTDeductee.Tables(0).Rows(i).Item(0)) & "'")(0).ItemArray(0).ToString()
                ' The counter advances before the insert, so the first row gets the stored maximum
                ' plus one.
                largetransactionreliefid = largetransactionreliefid + 1
                ' 27Q rows also store the payment amount as AmtTaxDeductedPresRate. Both lists
                ' zero the eight LessPres columns, copy the TDS rate into TorgRate and take
                ' DD_FVU_CH_Sequenceno from the row's ChallanSerial column. FormCode gets
                ' formcode1, not the row's own form. Text read from the row goes through
                ' EscapeSqlLiteral because it is inlined into the statement.
                If sForm = "27Q" Then
                    strQuery(cntInsAr) = "Insert into DeducteeTransactionsRevised (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,AmtTaxDeductedPresRate,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,TDSAmtuserLessPres,SurAmtuserLessPres,EcessAmtUserLessPres,SHECAmtUserLessPres,TDSRateUserLessPres,SurRateUserLessPres,EcessRateUserLessPres,SHECRateUserLessPres,DDQtr,RecordFlag,DDTypeT,DDNameT,PanNoRv,TorgRate,DD_FVU_CH_Sequenceno) values "
                    strQuery(cntInsAr) &= " ('" & orgId & "','" & strChallanID & "','" & sTransactionID & "','" & EscapeSqlLiteral(sDeducteeID) & "','" & EscapeSqlLiteral(sSection) & "'," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i).Item("DateTaxDeducted")), "dd-MMM-yyyy") & "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i).Item("DateAmountPaid")), "dd-MMM-yyyy") & "'," & SurCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser")) & "," & surchargeAmt & "," & ecAmt & "," & shecAmt & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalAmtUser")) & ",'" & formcode1 & "'," & Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalTaxDeductedorCollected")) & " ,'" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("ReasonforNonDeduction"))) & "' ," & dblPurchaseValue & " ,'" & option1Value & "','" & currentuser & "', '" & currentuser & "', " & largetransactionreliefid & ",0,0,0,0,0,0,0,0," & CInt(quarter) & ",'" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("RecordFlag"))) & "','" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("DDTypeT"))) & "','" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("DDNameT"))) & "','" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("PanNoRv"))) & "'," & TDSRate & ", " & Val(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("ChallanSerial"))) & " )"

                Else
                    strQuery(cntInsAr) = "Insert into DeducteeTransactionsRevised (OrgID, challanid, Transactionid, DeducteeId, SectionCode,Finyear,PaymentAmount,DateTaxDeducted,DateAmountPaid,SurchargeCheck,TDSRateUser,SurchargeRateUser,ECRateUser,SHECRateUser,TDSAmtUser,SurchargeAmtUser,ECAmtUser,SHECAmtUser,TotalAmtUser,FormCode,TotalTaxDeductedorCollected,TotalTaxdeposited,ReasonforNonDeduction,TotalValueofPurchase,Option1,CreatedBy,LastUpdatedBy,Reliefreturn,TDSAmtuserLessPres,SurAmtuserLessPres,EcessAmtUserLessPres,SHECAmtUserLessPres,TDSRateUserLessPres,SurRateUserLessPres,EcessRateUserLessPres,SHECRateUserLessPres,DDQtr,RecordFlag,DDTypeT,DDNameT,PanNoRv,TorgRate,DD_FVU_CH_Sequenceno) values "
                    strQuery(cntInsAr) &= " ('" & orgId & "','" & strChallanID & "','" & sTransactionID & "','" & EscapeSqlLiteral(sDeducteeID) & "','" & EscapeSqlLiteral(sSection) & "'," & sFinyear & "," & Val(DTDeductee.Tables(0).Rows(i).Item("PaymentAmount")) & ",'" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i).Item("DateTaxDeducted")), "dd-MMM-yyyy") & "','" & Format(Convert.ToDateTime(DTDeductee.Tables(0).Rows(i).Item("DateAmountPaid")), "dd-MMM-yyyy") & "'," & SurCheck & "," & TDSRate & "," & SurchargeRate & "," & ECRate & "," & SHECRate & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TDSAmtUser")) & "," & surchargeAmt & "," & ecAmt & "," & shecAmt & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalAmtUser")) & ",'" & formcode1 & "'," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalTaxDeductedorCollected")) & "," & Val(DTDeductee.Tables(0).Rows(i).Item("TotalTaxDeductedorCollected")) & " ,'" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("ReasonforNonDeduction"))) & "' ," & dblPurchaseValue & " ,'" & option1Value & "','" & currentuser & "', '" & currentuser & "', " & largetransactionreliefid & ",0,0,0,0,0,0,0,0," & CInt(quarter) & ",'" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("RecordFlag"))) & "' ,'" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("DDTypeT"))) & "','" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("DDNameT"))) & "','" & EscapeSqlLiteral(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("PanNoRv"))) & "'," & TDSRate & " ," & Val(Convert.ToString(DTDeductee.Tables(0).Rows(i).Item("ChallanSerial"))) & ")"


                End If
                ' The link insert shares the cntInsAr index with the transaction insert, so both
                ' arrays stay in step.
                serialQueries(cntInsAr) = "Insert into ChallanTranSerialRevised (ChallanID,ChallanSerial,TransactionID) values"
                serialQueries(cntInsAr) &= "('" & strChallanID & "'," & CInt(Val(DTDeductee.Tables(0).Rows(i).Item(0))) & ",'" & sTransactionID & "')"
                cntInsAr = cntInsAr + 1

                Dim sSql As String = String.Empty



                ' Checks whether the deductee already has a revised master row for this
                ' organisation and quarter. A copy is made only when the count is 0.
                sSql = "Select Count(*) from DeducteeMasterRevised where orgid='" & orgId & "' "
                sSql &= " and DeducteeID='" & EscapeSqlLiteral(sDeducteeID.ToString) & "' and Quarter=" & CInt(quarter) & " "

                Dim iCount As Integer = Val(ClsDLDataManager.GetScalarValue(sSql))

                sSql = String.Empty

                ' Copies the deductee's DeducteeMaster row into DeducteeMasterRevised with
                ' RecordFlag 'O', the quarter, the current user and fixed 01/01/1900 timestamps.
                ' If DeducteeMaster has no such row, the INSERT ... SELECT adds nothing. The copy
                ' runs at once, before and apart from the final executeTransaction call.
                If iCount <= 0 Then
                    sSql = "Insert into DeducteeMasterRevised (Orgid,DeducteeId,DeducteeCode,LastName,FirstName,MiddleName,"
                    sSql &= " FlatNo,Premises,Road,Area,City,State,PinCode,Pan,DateofJoining,RetirementDate,"
                    sSql &= " DateofBirth,Gender,FatherName,EmailId,Designation,Occupation,Recpttype,CreatedBy,CreatedOn,"
                    sSql &= " LastUpdatedBy,LastUpdatedOn,RecState,DeducteeType,RecordFlag,Quarter) "

                    sSql &= " Select '" & orgId & "' as Orgid,DeducteeId,DeducteeCode,LastName,FirstName,MiddleName,"
                    sSql &= " FlatNo,Premises,Road,Area,City,State,PinCode,Pan,DateofJoining,RetirementDate,"
                    sSql &= " DateofBirth,Gender,FatherName,EmailId,Designation,Occupation,Recpttype,"
                    sSql &= " '" & currentuser.ToString & "' as CreatedBy , '01/01/1900' as CreatedOn,"
                    sSql &= " '" & currentuser.ToString & "' as LastUpdatedBy , '01/01/1900' as LastUpdatedOn,"
                    sSql &= " RecState,DeducteeType,'O' as RecordFlag ," & CInt(quarter) & " as Quarter "

                    sSql &= " from DeducteeMaster where orgid='" & orgId & "' "
                    sSql &= " and DeducteeID='" & EscapeSqlLiteral(sDeducteeID.ToString) & "' "

                    Try
                        ClsDLDataManager.executequery(sSql, True)
                    Catch ex1 As Exception
                        ' Rows without their deductee master would point at nothing, so the import stops before any row is saved.
                        Throw
                    End Try

                End If
xx:

                ' Set for every index, deleted rows included.
                pbr.Value = i


            Next


            clsloggerDAL.Clslogger.LogInfo("End point  " & Now())
            clsloggerDAL.Clslogger.LogInfo("Saving Strart point  " & Now())
            ' The rows and their ChallanTranSerialRevised links are saved in one transaction.
            If ClsDLDataManager.executeTransaction(strQuery, serialQueries) Then
                clsloggerDAL.Clslogger.LogInfo("Saving End point  " & Now())
                ' After a successful save, the rows flagged 'A' for this organisation, year, form
                ' and quarter are renumbered challan by challan.
                Dim tbchallan As New DataTable
                Dim tbtran As New DataTable
                'Update Sequence Numbers here
                Dim strchallan As String = " Select Distinct ChallanId from DeducteeTransactionsRevised where Orgid='" & orgId.ToString & "' and Finyear = " & CInt(sFinyear) & " and formcode = '" & formcode1 & "' and RecordFlag='A' "
                strchallan &= " and DDQtr=" & CInt(quarter) & " "
                tbchallan = ClsDLDataManager.getTable(strchallan, True, False)
                ' With no 'A' rows, nothing is updated and the result is still True.
                If tbchallan.Rows.Count > 0 Then
                    Dim ArrayListposting As New ArrayList
                    Dim IntI1, IntI2 As Integer
                    Dim StrUpdate As String
                    Dim seq As Integer = 0
                    For IntI1 = 0 To tbchallan.Rows.Count - 1
                        seq = 0
                        ' seq restarts for each challan. Numbering continues after the highest
                        ' DD_FVU_dd_sequenceno among that challan's rows not flagged 'A', or after
                        ' 0 if there are none, filtered only by organisation and challan. A
                        ' maximum of 7 gives three 'A' rows the numbers 8, 9 and 10.
                        seq = CInt(ClsDLDataManager.GetScalarValue("Select ISNULL(MAX(DD_FVU_dd_sequenceno),0) from DeducteeTransactionsRevised where  RecordFlag <> 'A' And Orgid='" & orgId & "' and Challanid='" & tbchallan.Rows(IntI1).Item(0).ToString & "' "))
                        ' Picks the challan's 'A' rows for this year and form, with no quarter
                        ' filter and no ORDER BY, so they are numbered in whatever order the
                        ' database returns them.
                        Dim strTrantable As String = "Select * from DeducteeTransactionsRevised where orgid='" & orgId & "' and finyear=" & sFinyear & " and Challanid='" & tbchallan.Rows(IntI1).Item(0).ToString & "' and formcode='" & formcode1 & "' and RecordFlag='A' "
                        tbtran = ClsDLDataManager.getTable(strTrantable, True, False)
                        If tbtran.Rows.Count > 0 Then
                            For IntI2 = 0 To tbtran.Rows.Count - 1
                                seq = seq + 1
                                StrUpdate = "Update DeducteeTransactionsRevised Set DD_FVU_dd_sequenceno = " & seq & " "
                                StrUpdate &= " where Orgid='" & orgId.ToString & "' and Challanid='" & tbchallan.Rows(IntI1).Item(0).ToString & "' "
                                StrUpdate &= " and Finyear = " & CInt(sFinyear) & " and formcode = '" & formcode1 & "' "
                                ' Each update targets one transaction id. All updates are
                                ' collected so they run together in one executeTransaction call.
                                StrUpdate &= " and Transactionid='" & Convert.ToString(tbtran.Rows(IntI2).Item("Transactionid")) & "'"
                                ArrayListposting.Add(StrUpdate)
                            Next
                        End If
                    Next
                    ' A failed renumbering returns False at once, although the inserted rows were
                    ' already saved by the earlier transaction.
                    If Not ClsDLDataManager.executeTransaction(ArrayListposting) Then Return False
                End If
                tbtran.Dispose()

                tbchallan.Dispose()

                result = True
            Else
                result = False

            End If

        Catch ex As Exception
            ' The exception is logged and turned into False here, including the one rethrown from
            ' the master copy.
            clsloggerDAL.getErrorMsg(ex)

            result = False
        End Try

        Return result


    End Function

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. a'b becomes
    ''' a''b. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
