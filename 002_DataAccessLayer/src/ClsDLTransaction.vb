' Wraps a single deductee transaction row in typed properties over an in-memory DataTable. The
' first constructor picks one of three tables, from the revised flag and the financial year, and
' loads the rows that match a transaction id. The second constructor reuses that choice and adds a
' new row with a fresh GUID, the given ids and a record flag. Every property then reads or writes
' only the first row. Getters fall back to an empty string, 0, False or 1 January 1900 when there
' is no row or the value will not convert, while setters need a row to exist and change only the
' in-memory DataRow.
Imports DataAccessLayer.ClsDLDataManager
Imports DataAccessLayer.ClsDLMasters
Imports System.Data.SqlClient
Imports GenricClass
Imports System.Runtime.InteropServices
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Public Class ClsDLTransaction

    ''' <summary>
    ''' Holds the loaded rows, and every property works only on Rows(0), so whichever row sits first
    ''' stands for the transaction. It starts as an empty table, but every constructor path replaces
    ''' it with the result of ClsDLDataManager.getTable.
    ''' </summary>
    Private gTableTran As New DataTable

    ''' <summary>
    ''' Shared, so one string is seen by every instance and every caller in the process. It starts
    ''' as an empty string and no member of this class changes it.
    ''' </summary>
    Public Shared ImportedTransactionIds As String = ""
    ''' <summary>
    ''' Shared across all instances and never given a value here, so it stays Nothing until some
    ''' caller assigns it, and readers must check for Nothing before indexing it.
    ''' </summary>
    Public Shared SalaryImportedIds() As String
#Region "Class Variables"


    ''' <summary>
    ''' Revised = True wins over Finyr. Otherwise a Finyr of 2013 or later reads
    ''' DeducteeTransactions2013, and anything lower, including the default 0, reads
    ''' DeducteeTransactions. For example, Finyr 2012 reads the base table and Finyr 2014 reads the
    ''' 2013 table. The second constructor relies on the loaded table carrying the columns it
    ''' assigns even when no row matched.
    ''' </summary>
    Public Sub New(ByVal Transactionid As String, Optional ByVal Revised As Boolean = False, Optional ByVal Finyr As Integer = 0)

        If Revised = True Then
            ' Each single quote in the id is doubled before it goes inside the quoted SQL literal,
            ' so an id written ab'c is sent as 'ab''c' and the literal does not end early. The
            ' TableName set after the load records which of the three tables the rows came from.
            gTableTran = ClsDLDataManager.getTable("Select * from DeducteeTransactionsRevised where Transactionid='" & Replace(Transactionid, "'", "''") & "'", True, False)
            gTableTran.TableName = "DeducteeTransactionsRevised"
        Else
            ' The year switch applies only to unrevised data; revised rows always come from one
            ' table whatever the year.
            If Finyr >= 2013 Then
                gTableTran = ClsDLDataManager.getTable("Select * from DeducteeTransactions2013 where Transactionid='" & Replace(Transactionid, "'", "''") & "'", True, False)
                gTableTran.TableName = "DeducteeTransactions2013"
            Else
                gTableTran = ClsDLDataManager.getTable("Select * from DeducteeTransactions where Transactionid='" & Replace(Transactionid, "'", "''") & "'", True, False)
                gTableTran.TableName = "DeducteeTransactions"
            End If
        End If
    End Sub

    Public Sub New(ByVal Orgid As String, ByVal DeducteeID As String, Optional ByVal Revised As Boolean = False, Optional ByVal Finyr As Integer = 0)
        ' Delegates to the first constructor, with Revised and Finyr passed through unchanged, so
        ' the table choice and its columns match the loading rules above.
        Me.New(Orgid, Revised, Finyr)
        Dim RowDr As DataRow
        ' NewRow builds a detached row with the table's columns, and it stays out of Rows until
        ' the Add below. Only Orgid, Deducteeid and TransactionID are filled here; every other
        ' column keeps its default.
        RowDr = gTableTran.NewRow
        RowDr.Item("Orgid") = Orgid
        RowDr.Item("Deducteeid") = DeducteeID
        ' Guid.NewGuid().ToString gives the 36-character hyphenated form, so each object built by
        ' this constructor carries a newly generated id.
        RowDr.Item("TransactionID") = System.Guid.NewGuid().ToString
        gTableTran.Rows.Add(RowDr)
        ' RecordFlag is A when the revised table was chosen and O for either of the other two
        ' tables, and it is written through Rows(0) like every setter.
        If Revised = True Then
            gTableTran.Rows(0).Item("RecordFlag") = "A"
        Else
            gTableTran.Rows(0).Item("RecordFlag") = "O"
        End If

    End Sub

    ''' <summary>
    ''' Pattern shared by the String properties: the getter returns an empty string when no row is
    ''' loaded, and Convert.ToString also turns a DBNull column into an empty string, so callers
    ''' never get Nothing. The setter indexes Rows(0) without a check and throws on an empty table.
    ''' </summary>
    Public Property FormCode() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("FormCode"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("FormCode") = Value
        End Set
    End Property

    Public Property OldTransactionID() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("OldTransactionID"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("OldTransactionID") = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting this changes only the id stored in the in-memory row; the table is not reloaded
    ''' under the new id.
    ''' </summary>
    Public Property transactionid() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("Transactionid"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("Transactionid") = Value
        End Set
    End Property

    Public Property Orgid() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("Orgid"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("Orgid") = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the column DeducteeID, while the second constructor fills it through the name
    ''' Deducteeid. Both reach the same column because DataRow name lookup ignores case when no two
    ''' columns differ only by case.
    ''' </summary>
    Public Property Deducteeid() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("DeducteeID"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("DeducteeID") = Value
        End Set
    End Property

    Public Property Challanid() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("Challanid"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("Challanid") = Value
        End Set
    End Property

    Public Property SectionCode() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("SectionCode"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("SectionCode") = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter returns text and lets Visual Basic convert it to Integer on return, so a stored
    ''' 2013 comes back as 2013. Text that is not a number throws inside the Try and yields 0.
    ''' </summary>
    Public Property Finyear() As Integer
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    ' A null column reads as "", which is no number, and gives 0.
                    Return Convert.ToString(gTableTran.Rows(0).Item("Finyear"))
                Catch ex As Exception
                    Return 0
                End Try
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Stores the Integer as given. It is not checked against the 2013 split the
            ' constructor uses to choose a table.
            gTableTran.Rows(0).Item("Finyear") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same conversion as Finyear. An empty table also gives 0, so a 0 result cannot tell a missing
    ''' row from a stored zero.
    ''' </summary>
    Public Property RecordType() As Integer
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    ' A null column reads as "", which is no number, and gives 0.
                    Return Convert.ToString(gTableTran.Rows(0).Item("RecordType"))
                Catch ex As Exception
                    Return 0
                End Try
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            gTableTran.Rows(0).Item("RecordType") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same text-to-Integer return as Finyear and RecordType, with 0 for both an empty table and
    ''' unconvertible text.
    ''' </summary>
    Public Property Month() As Integer
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    ' A null column reads as "", which is no number, and gives 0.
                    Return Convert.ToString(gTableTran.Rows(0).Item("Month"))
                Catch ex As Exception
                    Return 0
                End Try
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            gTableTran.Rows(0).Item("Month") = Value
        End Set
    End Property


    Public Property posted() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("posted"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("posted") = Value
        End Set
    End Property


    Public Property DatePosted() As Date
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    ' The column is turned into text and then converted to Date under the current
                    ' culture's date rules, so text that culture cannot parse also reaches the
                    ' Catch.
                    Return Convert.ToString(gTableTran.Rows(0).Item("DatePosted"))
                Catch ex As Exception
                    ' A null column reads as "", which is no date, and gives the fallback date.
                    Return "01-01-1900"
                End Try
            Else
                ' The fallback has day and month both 1, so it reads as 1 January 1900 whichever
                ' day-month order the culture expects.
                Return "01-01-1900"
            End If
        End Get
        Set(ByVal Value As Date)
            gTableTran.Rows(0).Item("DatePosted") = Value
        End Set
    End Property


    Public Property Option1() As String
        Get
            If gTableTran.Rows.Count > 0 Then
                Return Convert.ToString(gTableTran.Rows(0).Item("Option1"))
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("Option1") = Value
        End Set
    End Property


    ''' <summary>
    ''' The Try wraps the row-count test too. With no row, the Else branch returns an empty string,
    ''' which cannot become a Double, so the Catch turns it into 0. An empty table and a DBNull
    ''' column therefore both read as 0.
    ''' </summary>
    Public Property PaymentAmount() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    ' The value passes through text and is parsed back to Double on return, so the
                    ' parse follows the current culture's number format.
                    Return Convert.ToString(gTableTran.Rows(0).Item("PaymentAmount"))
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("PaymentAmount") = Value
        End Set
    End Property


    ''' <summary>
    ''' Unlike DatePosted and DateAmountPaid, this getter converts the column value directly with
    ''' Convert.ToDateTime, so a stored DateTime is not sent through text. DBNull throws and falls
    ''' to the same 1 January 1900 fallback.
    ''' </summary>
    Public Property DateTaxDeducted() As Date
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    Return Convert.ToDateTime(gTableTran.Rows(0).Item("DateTaxDeducted"))
                Catch ex As Exception
                    Return "01-01-1900"
                End Try
            Else
                Return "01-01-1900"
            End If
        End Get
        Set(ByVal Value As Date)
            gTableTran.Rows(0).Item("DateTaxDeducted") = Value
        End Set
    End Property


    Public Property DateAmountPaid() As Date
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    ' Goes through text like DatePosted, so the same culture rules and the same
                    ' 1900 fallback apply.
                    Return Convert.ToString(gTableTran.Rows(0).Item("DateAmountPaid"))
                Catch ex As Exception
                    ' A null column reads as "", which is no date, and gives the fallback date.
                    Return "01-01-1900"
                End Try
            Else
                Return "01-01-1900"
            End If
        End Get
        Set(ByVal Value As Date)
            gTableTran.Rows(0).Item("DateAmountPaid") = Value
        End Set
    End Property


    ''' <summary>
    ''' The Integer 0 returned on failure or on an empty table converts to False, matching the other
    ''' Boolean getters. Convert.ToBoolean on DBNull throws, so a null column reads as False as
    ''' well.
    ''' </summary>
    Public Property BookEntry() As Boolean
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    Return Convert.ToBoolean(gTableTran.Rows(0).Item("BookEntry"))
                Catch ex As Exception
                    Return 0
                End Try

            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Boolean)
            gTableTran.Rows(0).Item("BookEntry") = Value
        End Set
    End Property


    Public Property SurchargeCheck() As Boolean
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    Return Convert.ToBoolean(gTableTran.Rows(0).Item("SurchargeCheck"))
                Catch ex As Exception
                    Return False
                End Try
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            gTableTran.Rows(0).Item("SurchargeCheck") = Value
        End Set
    End Property


    Public Property TDSRateOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TDSRateOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TDSRateOriginal") = Value
        End Set
    End Property

    Public Property SurchargeRateOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SurchargeRateOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SurchargeRateOriginal") = Value
        End Set
    End Property


    Public Property ECRateOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("ECRateOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("ECRateOriginal") = Value
        End Set
    End Property


    Public Property SHECRateOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SHECRateOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SHECRateOriginal") = Value
        End Set
    End Property


    ''' <summary>
    ''' Each rate and amount named ...Original here has a ...User counterpart. The class stores the
    ''' two sides independently and never copies or derives one from the other.
    ''' </summary>
    Public Property TDSRateUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TDSRateUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TDSRateUser") = Value
        End Set
    End Property


    Public Property SurchargeRateUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SurchargeRateUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SurchargeRateUser") = Value
        End Set
    End Property


    Public Property SHECRateUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SHECRateUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SHECRateUser") = Value
        End Set
    End Property


    Public Property ECRateUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("ECRateUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("ECRateUser") = Value
        End Set
    End Property


    ''' <summary>
    ''' Amount fields are plain stored values, and setting one does not change any other column of
    ''' the row.
    ''' </summary>
    Public Property TDSAmtOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TDSAmtOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TDSAmtOriginal") = Value
        End Set
    End Property


    Public Property SurchargeAmtOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SurchargeAmtOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SurchargeAmtOriginal") = Value
        End Set
    End Property


    Public Property ECAmtOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("ECAmtOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("ECAmtOriginal") = Value
        End Set
    End Property


    Public Property SHECAmtOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SHECAmtOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SHECAmtOriginal") = Value
        End Set
    End Property


    ''' <summary>
    ''' Stored as set, not computed. Changing TDSAmtOriginal, SurchargeAmtOriginal, ECAmtOriginal or
    ''' SHECAmtOriginal leaves this total as it was.
    ''' </summary>
    Public Property TotalAmtOriginal() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TotalAmtOriginal"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TotalAmtOriginal") = Value
        End Set
    End Property

    Public Property TDSAmtUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TDSAmtUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TDSAmtUser") = Value
        End Set
    End Property


    ''' <summary>
    ''' DBNull, an empty table and non-Boolean content all read as False, so False cannot tell an
    ''' unset flag from a stored False.
    ''' </summary>
    Public Property IsNotFiledThreePreceeding() As Boolean
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToBoolean(gTableTran.Rows(0).Item("IsNotFiledThreePreceeding"))
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
        Set(ByVal Value As Boolean)
            gTableTran.Rows(0).Item("IsNotFiledThreePreceeding") = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Double, so it holds a number rather than a True/False flag. A null column reads as 0.
    ''' </summary>
    Public Property AmtPaidExeedOneCrore() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("AmtPaidExeedOneCrore"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("AmtPaidExeedOneCrore") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same Double handling as AmtPaidExeedOneCrore, with 0 for an empty table or a null column.
    ''' </summary>
    Public Property AmtPaidExeedTwentyLakh() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("AmtPaidExeedTwentyLakh"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("AmtPaidExeedTwentyLakh") = Value
        End Set
    End Property


    Public Property SurchargeAmtUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SurchargeAmtUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SurchargeAmtUser") = Value
        End Set
    End Property


    Public Property ECAmtUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("ECAmtUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("ECAmtUser") = Value
        End Set
    End Property


    Public Property SHECAmtUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("SHECAmtUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("SHECAmtUser") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same Double pattern, and the setter needs a row to exist.
    ''' </summary>
    Public Property Reliefreturn() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("Reliefreturn"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("Reliefreturn") = Value
        End Set
    End Property


    ''' <summary>
    ''' Like TotalAmtOriginal, this total is kept as set and is not recomputed from TDSAmtUser,
    ''' SurchargeAmtUser, ECAmtUser or SHECAmtUser.
    ''' </summary>
    Public Property TotalAmtUser() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("TotalAmtUser"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("TotalAmtUser") = Value
        End Set
    End Property


    ''' <summary>
    ''' Stored independently of the amount fields. Nothing here adds it into either total.
    ''' </summary>
    Public Property Interest() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("Interest"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("Interest") = Value
        End Set
    End Property


    ''' <summary>
    ''' Behaves as the other String properties: DBNull and an empty table both give an empty string.
    ''' The Catch adds a third path with the same result.
    ''' </summary>
    Public Property PaymentDesc() As String
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToString(gTableTran.Rows(0).Item("PaymentDesc"))
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Get
        Set(ByVal Value As String)
            gTableTran.Rows(0).Item("PaymentDesc") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same Double pattern as the amounts above, with 0 standing for null, unconvertible content or
    ''' no row.
    ''' </summary>
    Public Property ExpenseCapitalOutgo() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("ExpenseCapitalOutgo"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("ExpenseCapitalOutgo") = Value
        End Set
    End Property


    ''' <summary>
    ''' Same Boolean handling as SurchargeCheck, with the Try inside the row-count test, and the
    ''' same False result on every failure.
    ''' </summary>
    Public Property IsTDSliable27EQ() As Boolean
        Get
            If gTableTran.Rows.Count > 0 Then
                Try
                    Return Convert.ToBoolean(gTableTran.Rows(0).Item("IsTDSliable27EQ"))
                Catch ex As Exception
                    Return False
                End Try

            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            gTableTran.Rows(0).Item("IsTDSliable27EQ") = Value
        End Set
    End Property


    ''' <summary>
    ''' Like every setter in the class, this one writes straight to Rows(0) and throws if the table
    ''' has no rows. The getter reads 0 when the column is null.
    ''' </summary>
    Public Property AmtTaxDeductedPresRate() As Double
        Get
            Try
                If gTableTran.Rows.Count > 0 Then
                    Return Convert.ToDouble(gTableTran.Rows(0).Item("AmtTaxDeductedPresRate"))
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Get
        Set(ByVal Value As Double)
            gTableTran.Rows(0).Item("AmtTaxDeductedPresRate") = Value
        End Set
    End Property

#End Region
End Class
