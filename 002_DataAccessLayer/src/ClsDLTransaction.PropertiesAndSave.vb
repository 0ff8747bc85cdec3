' Exposes the columns of the first row of gTableTran as typed properties and saves that table
' through ClsDLDataManager. Each getter reads row 0 and falls back to a fixed default when the
' table has no rows; most also fall back when the stored value cannot be converted. Each setter
' writes straight into row 0, so a row must already exist before anything is assigned. After
' editing, saveTransaction or saveTransactionforRevised persists the table. The revised save also
' moves revised deductee transactions onto the challan that names the current challan as its old
' one, all inside one database transaction.
Imports System.Data
Imports System.Data.OleDb
Partial Public Class ClsDLTransaction


    ''' <summary>
    ''' Template for the Double properties that follow. The getter reads the named column of row 0
    ''' and returns 0 when gTableTran is empty. The Catch also turns a DBNull or non-numeric value
    ''' into 0, so a null column and a stored 0 look the same to callers. The setter has no row
    ''' check, so with an empty table the row indexer throws IndexOutOfRangeException to the caller.
    ''' </summary>
    Public Property AmtTaxDeductedLessPresRate As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("AmtTaxDeductedLessPresRate")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("AmtTaxDeductedLessPresRate") = value
        End Set
    End Property

    Public Property TotalTaxDeductedorCollected As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TotalTaxDeductedorCollected")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TotalTaxDeductedorCollected") = value
        End Set
    End Property

    Public Property TotalTaxdeposited As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TotalTaxdeposited")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TotalTaxdeposited") = value
        End Set
    End Property
    ''' <summary>
    ''' Convert.ToString returns String.Empty for DBNull, so a null column, an empty stored value
    ''' and an empty table all read as the same empty string. The Catch is only reached if the
    ''' column itself is missing.
    ''' </summary>
    Public Property ReasonforNonDeduction As String
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("ReasonforNonDeduction")) Else Return ""
            Catch ex As Exception
                Return ""
            End Try

        End Get
        Set(value As String)
            gTableTran.Rows(0)("ReasonforNonDeduction") = value
        End Set
    End Property
    Public Property TotalValueofPurchase As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TotalValueofPurchase")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TotalValueofPurchase") = value
        End Set
    End Property
    ''' <summary>
    ''' The User and Org rate and amount properties from here on share the Double pattern: 0 on an
    ''' empty table or failed conversion. Each setter stores the given value unchanged, with no
    ''' rounding or range check.
    ''' </summary>
    Public Property TDSRateUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TDSRateUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try


        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TDSRateUserLessPres") = value
        End Set
    End Property


    Public Property SurRateUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SurRateUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SurRateUserLessPres") = value
        End Set
    End Property
    Public Property EcessRateUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("EcessRateUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(value As Double)
            gTableTran.Rows(0)("EcessRateUserLessPres") = value
        End Set
    End Property
    Public Property SHECRateUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SHECRateUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SHECRateUserLessPres") = value
        End Set
    End Property

    Public Property TDSRateOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TDSRateOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TDSRateOrgLessPres") = value
        End Set
    End Property
    Public Property SurRateOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SurRateOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SurRateOrgLessPres") = value
        End Set
    End Property
    Public Property EcessRateOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("EcessRateOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("EcessRateOrgLessPres") = value
        End Set
    End Property
    Public Property SHECRateOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SHECRateOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SHECRateOrgLessPres") = value
        End Set
    End Property

    ''' <summary>
    ''' Amount properties use the same pattern as the rates above; nothing here derives an amount
    ''' from a rate, so each column is read and written independently.
    ''' </summary>
    Public Property TDSAmtUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TDSAmtUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TDSAmtUserLessPres") = value
        End Set
    End Property
    Public Property SurAmtUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SurAmtUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SurAmtUserLessPres") = value
        End Set
    End Property
    Public Property EcessAmtUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("EcessAmtUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("EcessAmtUserLessPres") = value
        End Set
    End Property
    Public Property SHECAmtUserLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SHECAmtUserLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SHECAmtUserLessPres") = value
        End Set
    End Property

    Public Property SurAmtOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SurAmtOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SurAmtOrgLessPres") = value
        End Set
    End Property

    Public Property EcessAmtOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("EcessAmtOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("EcessAmtOrgLessPres") = value
        End Set
    End Property

    Public Property SHECAmtOrgLessPres As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("SHECAmtOrgLessPres")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("SHECAmtOrgLessPres") = value
        End Set
    End Property
    ''' <summary>
    ''' Convert.ToInt16 narrows the stored value before it widens to Integer. A value outside -32768
    ''' to 32767, such as 40000, raises OverflowException and the getter returns 0; DBNull also
    ''' reads as 0. The update in saveTransactionforRevised filters DeducteeTransactions rows on
    ''' flagRevised=1.
    ''' </summary>
    Public Property FlagRevised As Integer
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToInt16(gTableTran.Rows(0)("FlagRevised")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Integer)
            gTableTran.Rows(0)("FlagRevised") = value
        End Set
    End Property

    ''' <summary>
    ''' Same Int16 conversion as FlagRevised, so out-of-range or null values read as 0.
    ''' </summary>
    Public Property Flagtype As Integer
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToInt16(gTableTran.Rows(0)("Flagtype")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Integer)
            gTableTran.Rows(0)("Flagtype") = value
        End Set
    End Property
    ''' <summary>
    ''' String columns read through Convert.ToString never fail on DBNull, so only a missing column
    ''' reaches the Catch.
    ''' </summary>
    Public Property CreatedBy As String
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("CreatedBy")) Else Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            gTableTran.Rows(0)("CreatedBy") = value
        End Set
    End Property
    ''' <summary>
    ''' A missing row or an unconvertible value, including DBNull, yields 1 January 1900 rather than
    ''' DateTime.MinValue. Callers testing for an unset date must compare against that value. Day
    ''' and month are both 1, so the parse gives the same date under either day-month order.
    ''' </summary>
    Public Property Createdon As DateTime
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDateTime(gTableTran.Rows(0)("Createdon")) Else Return CDate("1-1-1900")
            Catch ex As Exception
                Return CDate("1-1-1900")
            End Try
        End Get
        Set(value As DateTime)
            gTableTran.Rows(0)("Createdon") = value
        End Set
    End Property
    Public Property LastUpdatedBy As String
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("LastUpdatedBy")) Else Return ""
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            gTableTran.Rows(0)("LastUpdatedBy") = value
        End Set
    End Property
    ''' <summary>
    ''' Same 1 January 1900 fallback as Createdon.
    ''' </summary>
    Public Property LastUpdatedOn As DateTime
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDateTime(gTableTran.Rows(0)("LastUpdatedOn")) Else Return CDate("1-1-1900")
            Catch ex As Exception
                Return CDate("1-1-1900")
            End Try
        End Get
        Set(value As DateTime)
            gTableTran.Rows(0)("LastUpdatedOn") = value
        End Set
    End Property
    ''' <summary>
    ''' No Try here. An empty table reads as "O", while a DBNull value reads as an empty string,
    ''' because Convert.ToString maps DBNull to String.Empty.
    ''' </summary>
    Public Property RecordFlag As String
        Get
            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("RecordFlag")) Else Return "O"
        End Get
        Set(value As String)
            gTableTran.Rows(0)("RecordFlag") = value
        End Set
    End Property

    ''' <summary>
    ''' Same read-or-0 Double pattern as the rate properties.
    ''' </summary>
    Public Property TOrgRate As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then Return Convert.ToDouble(gTableTran.Rows(0)("TOrgRate")) Else Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(value As Double)
            gTableTran.Rows(0)("TOrgRate") = value
        End Set
    End Property
    ''' <summary>
    ''' The If checks ToString() because DBNull.ToString() is empty, so a null column reads as False
    ''' instead of reaching Convert.ToBoolean, which would throw on DBNull. A stored Boolean passes
    ''' through, and a stored number converts as nonzero True. A text value such as "1" makes
    ''' Convert.ToBoolean throw FormatException, which reaches the caller because there is no Try.
    ''' </summary>
    Public Property SurCheck2 As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("SurCheck2").ToString() = "", False, gTableTran.Rows(0)("SurCheck2"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("SurCheck2") = value
        End Set
    End Property
    ''' <summary>
    ''' Same null-to-False handling as SurCheck2.
    ''' </summary>
    Public Property SurCheck3 As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("SurCheck3").ToString() = "", False, gTableTran.Rows(0)("SurCheck3"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("SurCheck3") = value
        End Set
    End Property
    Public Property SurCheck4 As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("SurCheck4").ToString() = "", False, gTableTran.Rows(0)("SurCheck4"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("SurCheck4") = value
        End Set
    End Property
    Public Property SurCheck5 As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("SurCheck5").ToString() = "", False, gTableTran.Rows(0)("SurCheck5"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("SurCheck5") = value
        End Set
    End Property
    ''' <summary>
    ''' Same null-to-False handling as SurCheck2.
    ''' </summary>
    Public Property NonFiler206AB_CCA As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("NonFiler206AB_CCA").ToString() = "", False, gTableTran.Rows(0)("NonFiler206AB_CCA"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("NonFiler206AB_CCA") = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 1, not 0, when the table is empty. There is no Try, so a DBNull or a value
    ''' outside the Int16 range throws to the caller instead of producing a default.
    ''' </summary>
    Public Property IsThreshHold As Integer
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToInt16(gTableTran.Rows(0)("IsThreshHold")) Else Return 1
        End Get
        Set(value As Integer)
            gTableTran.Rows(0)("IsThreshHold") = value
        End Set
    End Property
    ''' <summary>
    ''' Returned as text: DBNull becomes an empty string via ToString. The setter stores whatever
    ''' string it is given without checking it against the codes listed in the getter.
    ''' </summary>
    Public Property IsTotalAmountDeposited As String
        Get
            '  0 original though nothing selected
            '1 acutal Amount Deposited
            '2 Estimated Amount Deposited
            If gTableTran.Rows.Count > 0 Then Return gTableTran.Rows(0)("IsTotalAmountDeposited").ToString() Else Return ""

        End Get
        Set(value As String)
            gTableTran.Rows(0)("IsTotalAmountDeposited") = value
        End Set
    End Property
    ''' <summary>
    ''' Same null-to-False handling as SurCheck2.
    ''' </summary>
    Public Property TaxCollectible206C As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("TaxCollectible206C").ToString() = "", False, gTableTran.Rows(0)("TaxCollectible206C"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("TaxCollectible206C") = value
        End Set
    End Property
    Public Property TaxDeductible206C As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("TaxDeductible206C").ToString() = "", False, gTableTran.Rows(0)("TaxDeductible206C"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("TaxDeductible206C") = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other Boolean flags, this defaults to True. An empty table returns True, and so
    ''' does any conversion failure, including DBNull, which Convert.ToBoolean rejects with
    ''' InvalidCastException.
    ''' </summary>
    Public Property LRSRemittance As Boolean
        Get

            Try
                If (gTableTran.Rows.Count) > 0 Then Return Convert.ToBoolean(gTableTran.Rows(0)("LRSRemittance")) Else Return True
            Catch ex As Exception
                Return True
            End Try

        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("LRSRemittance") = value
        End Set
    End Property
    ''' <summary>
    ''' The string properties from here on have no Try, which Convert.ToString does not need for
    ''' DBNull; an empty table reads as an empty string.
    ''' </summary>
    Public Property CertificateNo As String
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("CertificateNo")) Else Return ""
        End Get
        Set(value As String)
            gTableTran.Rows(0)("CertificateNo") = value
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned as a String, so any numeric use requires the caller to parse it.
    ''' </summary>
    Public Property TDSDTAARate As String
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("TDSDTAARate")) Else Return ""
        End Get
        Set(value As String)
            gTableTran.Rows(0)("TDSDTAARate") = value
        End Set
    End Property
    Public Property Natureofremittance As String
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("Natureofremittance")) Else Return ""
        End Get
        Set(value As String)
            gTableTran.Rows(0)("Natureofremittance") = value
        End Set
    End Property
    Public Property UNIACKNO As String
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("UNIACKNO")) Else Return ""
        End Get
        Set(value As String)
            gTableTran.Rows(0)("UNIACKNO") = value
        End Set
    End Property
    Public Property CountryMade As String
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToString(gTableTran.Rows(0)("CountryMade")) Else Return ""
        End Get
        Set(value As String)
            gTableTran.Rows(0)("CountryMade") = value
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from the column: it reads and writes the IsNewRegime column, with
    ''' the same null-to-False handling as SurCheck2.
    ''' </summary>
    Public Property IsNewRegime27Q As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("IsNewRegime").ToString() = "", False, gTableTran.Rows(0)("IsNewRegime"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("IsNewRegime") = value
        End Set
    End Property
    Public Property IsGrossedUp As Boolean
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToBoolean(If(gTableTran.Rows(0)("IsGrossedUp").ToString() = "", False, gTableTran.Rows(0)("IsGrossedUp"))) Else Return False
        End Get
        Set(value As Boolean)
            gTableTran.Rows(0)("IsGrossedUp") = value
        End Set
    End Property
    ''' <summary>
    ''' Typed Short to match Convert.ToInt16. There is no Try, so a DBNull column throws
    ''' InvalidCastException; 0 is returned only for an empty table.
    ''' </summary>
    Public Property DefaultDPNRates As Short
        Get

            If gTableTran.Rows.Count > 0 Then Return Convert.ToInt16(gTableTran.Rows(0)("DefaultDPNRates")) Else Return 0
        End Get
        Set(value As Short)
            gTableTran.Rows(0)("DefaultDPNRates") = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the whole gTableTran to ClsDLDataManager.SaveObject with Nothing as the transaction
    ''' argument, unlike saveTransactionforRevised, which passes its own transaction. Any exception
    ''' is logged through clsloggerDAL and reported as False, so callers see a failed save only
    ''' through the return value.
    ''' </summary>
    Public Function saveTransaction(ByVal currentuser As String) As Boolean
        Try
            saveTransaction = False

            saveTransaction = ClsDLDataManager.SaveObject(Me.gTableTran, currentuser, 0, Nothing, "")
        Catch ex As Exception
            clsloggerDAL.getErrorMsg(ex)
            Return False
        End Try
    End Function
    Public Function saveTransactionforRevised(ByVal currentuser As String) As Boolean
        Dim mTra As Npgsql.NpgsqlTransaction = Nothing
        Dim con As Npgsql.NpgsqlConnection = Nothing
        Try
            saveTransactionforRevised = False
            Dim ochallan As String = ""
            ' Looks up a challan whose OldChallanID equals the current Challanid. The lookup runs
            ' before attachTransaction, so it is outside the transaction. Replace doubles single
            ' quotes so the id stays inside the SQL literal; for example, an id A'1 is sent as
            ' 'A''1'.
            ochallan = ClsDLDataManager.GetScalarValue("Select Challanid from headentrytaxdeposit  where OldChallanID='" & Replace(Me.Challanid, "'", "''") & "'")
            ' mTra must come back set from attachTransaction, since the next line reads its
            ' Connection. Keeping that connection in con lets Finally close it on every exit path.
            ClsDLDataManager.attachTransaction(mTra)
            con = mTra.Connection
            ' Same save as saveTransaction, but enlisted in mTra, so the later challan update
            ' commits or rolls back together with it.
            saveTransactionforRevised = ClsDLDataManager.SaveObject(Me.gTableTran, currentuser, 0, mTra, "")
            ' A failed save is rolled back here, and the method returns before the update runs.
            ' Finally still closes the connection after this Return.
            If Not saveTransactionforRevised Then
                mTra.Rollback()
                saveTransactionforRevised = False
                Return False
            End If
            ' Revised rows are moved only when a replacing challan was found. Example: if this is
            ' challan C1 and C2 has OldChallanID C1, every DeducteeTransactions row with challanid
            ' C1 and flagRevised 1 is set to C2. Rows with any other flagRevised value stay on C1.
            If ochallan <> "" Then
                ClsDLDataManager.executequery("update DeducteeTransactions set  Challanid ='" & Replace(ochallan, "'", "''") & "' where flagRevised=1 and challanid='" & Replace(Me.Challanid, "'", "''") & "'", mTra)
            End If
            ' Commits only after both the save and the optional update succeed. An exception in
            ' either step reaches the Catch, which rolls back the whole transaction.
            mTra.Commit()
        Catch ex As Exception
            saveTransactionforRevised = False
            ' The lookup and attachTransaction run before mTra is set; when they fail there is nothing to roll back.
            If mTra IsNot Nothing Then mTra.Rollback()
            Return False
        Finally
            ' The connection that attachTransaction opened goes back to the pool once the transaction has ended.
            If con IsNot Nothing Then con.Close()
        End Try
    End Function
End Class
