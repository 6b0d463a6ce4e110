Imports pelnodexModCommon.modCommon

''' <summary>파기 in the registration window: the collected records go, the ledger gets the row.</summary>
Partial Public Class RegistrationTests

    ''' <summary>
    ''' Drives the window as a user would, by filling the reason box and clicking the destruction
    ''' button; the default reason is the text every ledger assertion expects in its third field,
    ''' and Destroy("") is the empty-reason case.
    ''' </summary>
    Private Sub Destroy(Optional ByVal reason As String = "보존기간 경과")
        frm.cmbReason.Text = reason
        frm.cmdDestruction.PerformClick()
    End Sub

    ''' <summary>The rows left in a table as chart@ymd, sorted.</summary>
    Private Shared Function Left(ByVal db As String, ByVal table As String, ByVal chartColumn As String, Optional ByVal ymdColumn As String = "''") As String
        ' GROUP_CONCAT joins each row as chart@ymd, ordered by that joined text (ORDER BY 1), and
        ' IFNULL gives '' for an empty table; the default ymdColumn is the SQL literal '', so a
        ' chart-only table gives entries such as 1500@, and a row (1500, 20100125) gives
        ' 1500@20100125.
        Return TestSupport.Scalar(db, $"SELECT IFNULL(GROUP_CONCAT(CONCAT({chartColumn}, '@', {ymdColumn}) ORDER BY 1), '') FROM {table}") & ""
    End Function

    ''' <summary>The ledger row as gubun|count|reason|operator|user|computer|sub rows, checking the window closed.</summary>
    Private Function Ledger() As String
        ' Destroy must already have run: the last message is the completion text, the window has
        ' closed itself and its progress bar reached 100.
        Assert.Equal("의무기록 파기가 완료되었습니다.", TestSupport.Messages.Last())
        Assert.True(frm.IsDisposed)
        Assert.Equal(100, frm.proBar.Value)
        ' CONCAT_WS drops NULL fields rather than leaving an empty slot, and the last field counts
        ' the emrdessublist rows linked to the ledger row through edl_auto.
        Return TestSupport.Scalar("cs2002", "SELECT CONCAT_WS('|', edl_gubun, edl_count, edl_reason, edl_operator, edl_username, edl_computer, " &
                                  "(SELECT COUNT(*) FROM emrdessublist WHERE edsl_edlauto = edl_auto)) FROM emrdeslist")
    End Function

    <Fact>
    Public Sub Category00DestroysEachPatientsRecordsAndRegistry()
        ' With 1500's wj_lymd at 20100125, the expectations below have only chart 1234 destroyed:
        ' the ledger reports one patient with one sub row, and 1500's rows stay in every table.
        TestSupport.Exec("cs2002", "UPDATE wj SET wj_lymd = @0 WHERE wj_chart = @1", "20100125", "1500")
        Dim companions As String()() = {({"ich", "ch_chart"}), ({"bsh", "bsh_chart"}), ({"bh", "bh_chart"}), ({"sw", "wj_chart"})}
        For Each t In companions
            TestSupport.Fill("cs2002", t(0), t(1), "1234", "1500")
        Next
        ' The it table is checked by chart alone, so 1234's row goes whatever its it_teymd.
        TestSupport.Fill("cs2002", "it", "it_chart, it_teymd", "1234|20100110", "1500|20100110")
        ' odr goes by chart and date together: 1234 loses its 20050101 row but keeps 20100120, and
        ' 1500's 20050101 row stays.
        TestSupport.Fill("cs2002", "odr", "or_chart, or_ymd", "1234|20050101", "1234|20100120", "1500|20050101")
        TestSupport.Fill("cs2002", "ns", "ns_chart, ns_ymd", "1234|20100115", "1500|20100115")
        ' Collect's result is not checked here, because the ledger line below fixes the count at
        ' one.
        Collect("00")
        Destroy()
        Assert.Equal("00|1|보존기간 경과|홍길동|emr01|" & COMNAME & "|1", Ledger())
        Assert.Equal("1500@20100125", Left("cs2002", "wj", "wj_chart", "wj_lymd"))
        Assert.Equal("1500@", Left("cs2002", "it", "it_chart"))
        For Each t In companions
            Assert.Equal("1500@", Left("cs2002", t(0), t(1)))
        Next
        Assert.Equal("1234@20100120,1500@20050101", Left("cs2002", "odr", "or_chart", "or_ymd"))
        Assert.Equal("1500@20100115", Left("cs2002", "ns", "ns_chart", "ns_ymd"))
    End Sub

    <Fact>
    Public Sub Category01DestroysClinicMonthTablesAndTheRest()
        ' Of 1234's three January visits only 20100111 and 20100119 go, so the later 20100125
        ' visit in the same month table is kept, as is 1500's row.
        TestSupport.Fill("jinryo001", "jr201001", "jr_chart, jr_ymd", "1234|20100111", "1234|20100119", "1234|20100125", "1500|20100105")
        TestSupport.Fill("jinryo001", "ji201001", "ji_chart, ji_ymd", "1234|20100115", "1500|20100115")
        TestSupport.Fill("jinryo001", "jn201001", "jn_chart", "1234", "1500")
        TestSupport.Fill("cs2002", "consult", "con_chart, con_ymd", "1234|20100115", "1234|20100125")
        TestSupport.Fill("cs2002", "d00002000", "dd_chart, dd_ymd", "1234|20100115", "1234|20100109")
        ' These tables are emptied so that they hold nothing to destroy and the counts below come
        ' only from the rows filled here.
        TestSupport.Empty("mis002", "jr201001")
        TestSupport.Empty("cs2002", "progressnote", "odr", "hd00002000")
        TestSupport.Fill("cs2002", "sn2010", "sn_chart, sn_ymd", "1234|20100115", "1234|20100301")
        TestSupport.Empty("cs2002", "st2010")
        ' Each sn2010 row gets an st2010 row pointing at it through st_snauto; the final count of
        ' 1 means exactly one of the two goes along with the destruction.
        TestSupport.Exec("cs2002", "INSERT INTO st2010 (st_snauto) SELECT sn_auto FROM sn2010")
        ' Four collected entries, while the ledger's count field below reads 5 with 4 sub rows.
        Assert.Equal(4, Collect("01").Count)
        Destroy()
        Assert.Equal("01|5|보존기간 경과|홍길동|emr01|" & COMNAME & "|4", Ledger())
        Assert.Equal("1234@20100125,1500@20100105", Left("jinryo001", "jr201001", "jr_chart", "jr_ymd"))
        Assert.Equal("1500@20100115", Left("jinryo001", "ji201001", "ji_chart", "ji_ymd"))
        Assert.Equal("1500@", Left("jinryo001", "jn201001", "jn_chart"))
        Assert.Equal("1234@20100125", Left("cs2002", "consult", "con_chart", "con_ymd"))
        ' d00002000 keeps 20100109, which is earlier than the destroyed 20100115, so rows go by
        ' their own dates rather than by a cut-off.
        Assert.Equal("1234@20100109", Left("cs2002", "d00002000", "dd_chart", "dd_ymd"))
        Assert.Equal("1234@20100301", Left("cs2002", "sn2010", "sn_chart", "sn_ymd"))
        Assert.Equal(1, TestSupport.Scalar("cs2002", "SELECT COUNT(*) FROM st2010"))
    End Sub

    <Fact>
    Public Sub Category02DestroysSupportRoomRecords()
        For Each t As String In {"gd01", "hgd01", "gd02", "hgd03", "gd04", "hgd02", "gd05", "gd09"}
            TestSupport.Fill("cs2002", t, "gd_chart, gd_ymd", "1234|20100115", "1234|20100121")
        Next
        ' gd03 also holds chart 1500 in its zero-padded form 00001500, plus chart 7777;
        ' 1234@20100115 and 00001500@20100116 go, while the 20100121 and 7777 rows stay.
        TestSupport.Fill("cs2002", "gd03", "gd_chart, gd_ymd", "1234|20100115", "00001500|20100116", "00001500|20100121", "7777|20100115")
        TestSupport.Fill("cs2002", "ch201001", "ch_chart, ch_ymd", "00001500|20100115", "00001500|20100125", "7777|20100115")
        TestSupport.Fill("cs2002", "fd", "fd_chart, fd_ymd", "00001500|20100115", "00001500|20100125", "7777|20100115")
        TestSupport.Fill("cs2002", "la201001", "la_key", "LA001000015000000001201001150", "LA001000015000000001201001250", "LA001000077770000001201001150")
        ' A 7777 row with an empty it_teymd; every 7777 row elsewhere survives.
        TestSupport.Fill("cs2002", "it", "it_chart, it_teymd", "7777|")
        Assert.Equal(10, Collect("02").Count)
        Destroy()
        Assert.Equal("02|10|보존기간 경과|홍길동|emr01|" & COMNAME & "|10", Ledger())
        Assert.Equal("1234@20100121", Left("cs2002", "gd01", "gd_chart", "gd_ymd"))
        Assert.Equal("00001500@20100121,7777@20100115", Left("cs2002", "gd03", "gd_chart", "gd_ymd"))
        Assert.Equal("00001500@20100125,7777@20100115", Left("cs2002", "ch201001", "ch_chart", "ch_ymd"))
        Assert.Equal("00001500@20100125,7777@20100115", Left("cs2002", "fd", "fd_chart", "fd_ymd"))
        Assert.Equal("LA001000015000000001201001250@,LA001000077770000001201001150@", Left("cs2002", "la201001", "la_key"))
    End Sub

    <Fact>
    Public Sub Category03DestroysWardRecords()
        ' Each WardTables entry pairs a table with its column prefix, and each table gets the same
        ' three rows; only 1234@20100115 leaves each of them.
        For Each t In WardTables
            TestSupport.Fill("cs2002", t(0), t(1) & "_chart, " & t(1) & "_ymd", "1234|20100115", "1234|20100121", "1500|20100109")
        Next
        Assert.Equal(14, Collect("03").Count)
        Destroy()
        Assert.Equal("03|14|보존기간 경과|홍길동|emr01|" & COMNAME & "|14", Ledger())
        For Each t In WardTables
            Assert.Equal("1234@20100121,1500@20100109", Left("cs2002", t(0), t(1) & "_chart", t(1) & "_ymd"))
        Next
    End Sub

    <Fact>
    Public Sub Category04DestroysCertificatesAndTheirAttributes()
        ' The columns filled are chart, cl_dc, form and cl_balhang; both rows before 20100125 go,
        ' the one with cl_dc 1 included, which the ledger count of 2 confirms.
        TestSupport.Fill("cs2002", "certificatelist", "cl_chart, cl_dc, cl_form, cl_balhang", "1234|0|0101|20100111", "1234|1|0102|20100112", "1234|0|0101|20100125")
        TestSupport.Empty("cs2002", "certificatelistattr")
        ' Each certificate gets one attribute row through cla_clauto; the last assertion checks
        ' that only the surviving certificate's attribute row remains.
        TestSupport.Exec("cs2002", "INSERT INTO certificatelistattr (cla_clauto) SELECT cl_auto FROM certificatelist")
        Collect("04")
        Destroy()
        Assert.Equal("04|2|보존기간 경과|홍길동|emr01|" & COMNAME & "|2", Ledger())
        ' A fresh frmEMRDestruction, set up and searched, lists the new ledger row with this
        ' category's label in column 1 of its first row.
        Using ledgerWindow As New frmEMRDestruction
            ledgerWindow.firstSetting()
            ledgerWindow.Show()
            ledgerWindow.cmdSearch.PerformClick()
            Assert.Equal("04 제증명기록(3년)", ledgerWindow.sprList.Sheets(0).Cells(0, 1).Value)
        End Using
        Assert.Equal("1234@20100125", Left("cs2002", "certificatelist", "cl_chart", "cl_balhang"))
        Assert.Equal(TestSupport.Scalar("cs2002", "SELECT cl_auto FROM certificatelist") & "", TestSupport.Scalar("cs2002", "SELECT GROUP_CONCAT(cla_clauto) FROM certificatelistattr") & "")
    End Sub

    <Fact>
    Public Sub Category10DestroysClaimMonthTables()
        ' Emptied so that this table adds nothing to the destruction.
        TestSupport.Empty("setup38_002", "gi002201001")
        ' The one gi row for 1234 is what gets collected; afterwards the gc, gs, gn, ge and gy
        ' tables lose 1234 and keep 9999, while gt keeps both charts.
        TestSupport.Fill("gdisk001", "gi001201001", "gi_chart, gi_weibgu, gi_inymd", "1234|2|20100112")
        For Each t As String In {"gc", "gs", "gn", "ge", "gt", "gy"}
            TestSupport.Fill("gdisk001", t & "001201001", t & "_chart", "1234", "9999")
        Next
        Collect("10")
        Destroy()
        Assert.Equal("10|1|보존기간 경과|홍길동|emr01|" & COMNAME & "|1", Ledger())
        Assert.Equal("", Left("gdisk001", "gi001201001", "gi_chart"))
        For Each t As String In {"gc", "gs", "gn", "ge", "gy"}
            Assert.Equal("9999@", Left("gdisk001", t & "001201001", t & "_chart"))
        Next
        Assert.Equal("1234@,9999@", Left("gdisk001", "gt001201001", "gt_chart"))
    End Sub

    <Fact>
    Public Sub DestructionIsRefusedWithoutReasonConfirmationOrSearch()
        Collect("00")
        ' An empty reason is refused with a message before anything else happens.
        Destroy("")
        Assert.Equal("파기사유를 입력하세요.!!", TestSupport.Messages.Last())
        ' Answering No to the confirmation shows the irreversibility warning and leaves both the
        ' ledger and wj's two rows unchanged.
        TestSupport.Answer = DialogResult.No
        Destroy()
        Assert.StartsWith("의무기록(개인정보)를 파기하면 복구할 수 없습니다.!!", TestSupport.Messages.Last())
        Assert.Equal(0, TestSupport.Scalar("cs2002", "SELECT COUNT(*) FROM emrdeslist"))
        Assert.Equal(2, TestSupport.Scalar("cs2002", "SELECT COUNT(*) FROM wj"))

        TestSupport.Answer = DialogResult.Yes
        ' With Yes given, dropping the table emrdeslist with COMNAME appended in database test
        ' makes the window refuse with the search-first message and stay open.
        TestSupport.Exec("test", "DROP TABLE IF EXISTS emrdeslist" & COMNAME)
        Destroy()
        Assert.Equal("조회 후 파기할 수 있습니다.!!", TestSupport.Messages.Last())
        Assert.False(frm.IsDisposed)
    End Sub
End Class
