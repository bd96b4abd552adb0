Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    Public Class CollectionBLL

        Public Function GetDoc_No(ByVal dto As UserCollectionDto) As UserCollectionDto
            ' This gives the next document number per hospital. With numbers up to 41 stored for
            ' COL_MHCODE it sets "42", and "1" when the hospital has none, since coalesce keeps
            ' max from being NULL on no rows. The number is only read here; nothing is stored
            ' until the insert.
            dto.COL_DOCNO = ClassDbFunctions.Execute("SELECT coalesce(max(col_docno), 0) + 1 FROM user_collection WHERE col_mhcode = @p0", dto.COL_MHCODE).ToString()
            Return dto
        End Function

        ' Inserts the entry, or updates the one in COL_DUCSLNO; returns its serial number.
        Public Function InsertUserCollectionDetails(ByVal dto As UserCollectionDto, ByVal detailRequired As String) As String
            ' An empty COL_DUCSLNO means a new entry. CInt throws if it holds non-numeric text.
            If dto.COL_DUCSLNO <> "" Then
                ' The update only rewrites the date, amount, remarks and the before/after text.
                ' Document number, users, actual amount and the cash close link keep their
                ' inserted values.
                ClassDbFunctions.Execute("UPDATE user_collection SET col_date = @p1, col_amt = @p2, col_remarks = @p3, col_before = @p4, col_after = @p5 WHERE col_slno = @p0",
                                         CInt(dto.COL_DUCSLNO), dto.COL_DATE, dto.COL_AMT, dto.COL_REMARKS, dto.COL_BEFORE, dto.COL_AFTER)
                Return dto.COL_DUCSLNO
            End If
            ' RETURNING col_slno makes Execute yield the new serial number. The CObj is needed:
            ' without it If would type both branches as Integer, and the empty case would store 0
            ' instead of NULL.
            Return ClassDbFunctions.Execute("INSERT INTO user_collection (col_docno, col_mhcode, col_user, col_uscode, col_date, col_amt, col_actamt, col_remarks, col_finyear, col_year, col_before, col_after, cmc_slno) " &
                                            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12) RETURNING col_slno",
                                            CInt(dto.COL_DOCNO), dto.COL_MHCODE, dto.COL_USER, dto.COL_USCODE, dto.COL_DATE, dto.COL_AMT, dto.COL_ACTAMT, dto.COL_REMARKS,
                                            dto.COL_FINYEAR, dto.COL_YEAR, dto.COL_BEFORE, dto.COL_AFTER, If(dto.CMC_SLNO = "", Nothing, CObj(CInt(dto.CMC_SLNO)))).ToString()
        End Function

        ' By COL_DUCSLNO, else by the user collected from (COL_USCODE), the days COL_FDATE..COL_TDATE and COL_CANCEL that are set.
        Public Function GetUserDailyCollectionDetails(ByVal dto As UserCollectionDto) As DataTable
            Dim where As String
            ' With a serial number only @p0 is used; the other values are still bound but
            ' unreferenced. In the filter case @p0 is 0 and unused.
            If dto.COL_DUCSLNO <> "" Then
                where = "c.col_slno = @p0"
            Else
                ' An empty code turns a text filter off, and COL_USCODE is compared with
                ' c.col_user. A date left at its default is sent as NULL, dropping that bound, so
                ' with both dates unset every entry matches. Casting to date ignores the time, so
                ' a range of one day keeps every entry of that day.
                where = "(@p1 = '' OR c.col_user = @p1) AND (@p2 = '' OR c.col_cancel = @p2) AND (@p3::date IS NULL OR c.col_date::date >= @p3::date) AND (@p4::date IS NULL OR c.col_date::date <= @p4::date)"
            End If
            ' The quoted aliases keep the column names upper-case as the readers index them, such
            ' as row("Slno") and row("DU_NO"). users is joined twice: u for the collected-from
            ' name and e for the entering user's name. Being inner joins, they leave out an entry
            ' whose code of either kind has no users row.
            Return ClassDbFunctions.GetTable("SELECT c.col_slno AS ""Slno"", u.us_name AS ""USER"", c.col_user AS ""USER_CODE"", to_char(c.col_date, 'DD/MM/YYYY HH12:MI:SS AM') AS ""DATE"", " &
                                             "c.col_amt AS ""AMOUNT"", c.col_actamt AS ""ACT_AMOUNT"", c.col_remarks AS ""REMARKS"", c.col_docno AS ""DU_NO"", e.us_name AS ""Entereduser"", " &
                                             "CASE WHEN c.col_cancel = 'Y' THEN 'Cancelled' ELSE '' END AS ""Status"" " &
                                             "FROM user_collection c JOIN users u ON u.us_code = c.col_user JOIN users e ON e.us_code = c.col_uscode WHERE " & where & " ORDER BY c.col_slno",
                                             If(dto.COL_DUCSLNO = "", 0, CInt(dto.COL_DUCSLNO)), dto.COL_USCODE, dto.COL_CANCEL,
                                             If(dto.COL_FDATE = Nothing, Nothing, CObj(dto.COL_FDATE)), If(dto.COL_TDATE = Nothing, Nothing, CObj(dto.COL_TDATE)))
        End Function

        ' Above 0 while the entry is not posted.
        Public Function CheckEditRights(ByVal dto As UserCollectionDto) As Integer
            ' count(*) makes this 0 both for a posted entry and for a serial number that does not
            ' exist.
            Return CInt(ClassDbFunctions.Execute("SELECT count(*) FROM user_collection WHERE col_slno = @p0 AND col_posted = 'N'", CInt(dto.COL_DUCSLNO)))
        End Function

        Public Function CancelUserCollectionDetails(ByVal dto As UserCollectionDto) As Boolean
            ' With RETURNING, Execute gives the serial when a row matched and Nothing otherwise,
            ' so the result is True only when an entry was updated.
            Return ClassDbFunctions.Execute("UPDATE user_collection SET col_cancel = @p1 WHERE col_slno = @p0 RETURNING col_slno", CInt(dto.COL_DUCSLNO), dto.COL_CANCEL) IsNot Nothing
        End Function

        ' The bills of the cash closes of COL_USER on COL_DATE, summed per bill type.
        Public Function GetCashColseBills(ByVal dto As UserCollectionDto) As DataTable
            ' The ::date cast drops COL_DATE's time of day, so every cash close of that user on
            ' that calendar day counts, verified or not. Bills not linked to a cash close are left
            ' out by the join.
            Return ClassDbFunctions.GetTable("SELECT b.bl_type AS ""BLTYPE"", count(*) AS ""BILLCOUNT"", sum(b.bl_cash) AS ""CASH"", sum(b.bl_credit) AS ""CREDIT"", " &
                                             "sum(b.bl_cheque) AS ""CHEQUE"", sum(b.bl_card) AS ""CARD"", sum(b.bl_bank) AS ""BANK"" " &
                                             "FROM bills b JOIN cash_close c ON c.cmc_slno = b.bl_cmcslno WHERE c.cmc_uscode = @p0 AND c.cmc_date = @p1::date GROUP BY b.bl_type ORDER BY b.bl_type",
                                             dto.COL_USER, dto.COL_DATE)
        End Function

        ' The cash closes of that user and day that are not yet verified.
        Public Function GetUserCashCloseDetails(ByVal userCode As String, ByVal collectionDate As Date) As DataTable
            ' Only unverified closes (cmc_verified = 'N') are listed, so one drops out of this
            ' list once UpdateVerification sets another flag.
            Return ClassDbFunctions.GetTable("SELECT u.us_name AS ""usc_name"", c.cmc_uscode AS ""US_COde"", c.cdn_cash AS ""CDN_CASH"", c.cmc_slno AS ""CMC_SLNO"" " &
                                             "FROM cash_close c JOIN users u ON u.us_code = c.cmc_uscode WHERE c.cmc_uscode = @p0 AND c.cmc_date = @p1::date AND c.cmc_verified = 'N' ORDER BY c.cmc_slno",
                                             userCode, collectionDate)
        End Function

        ' The hospital's users whose name starts with the text typed.
        Public Function GetHospitalUsers(ByVal hoCode As String, ByVal name As String) As DataTable
            ' The match is case-insensitive on the start of the name. An empty name lists all the
            ' hospital's users, and a % or _ in the typed text acts as a wildcard.
            Return ClassDbFunctions.GetTable("SELECT us_code, us_name FROM users WHERE us_mhcode = @p0 AND us_name ILIKE @p1 || '%' ORDER BY us_name", hoCode, name)
        End Function

    End Class

End Namespace
