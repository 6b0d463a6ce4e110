Imports System.IO
Imports pelnodexModCommon.modCommon

''' <summary>The registration window frmEMRDesInput: choosing a category, 조회 of each category's
''' candidates into the work tables, the checks, the reason list, 엑셀, 출력 and 종료.</summary>
Partial Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh input form per fact, closed again by Dispose.
    ''' </summary>
    Private ReadOnly frm As New frmEMRDesInput

    Public Sub New()
        TestSupport.SignIn()
        ' The work tables are emptied so counts checked in the facts start at zero.
        TestSupport.Empty("cs2002", "it", "emrdeslist", "emrdessublist")
        ' Two registry patients, both first seen 2000-01-01 and last seen 2010-01-15, inside the
        ' default period 2010-01-10 to 2010-01-20.
        TestSupport.Fill("cs2002", "wj", "wj_chart, wj_suname, wj_sex, wj_birthday, wj_fymd, wj_lymd", "1234|김환자|M|19500101|20000101|20100115", "1500|이환자|F|19601231|20000101|20100115")
        frm.firstSetting()
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestSupport.CloseForms()
    End Sub

    ''' <summary>Chooses the category, sets the period, presses 조회 and returns the rows shown.</summary>
    Private Function Collect(ByVal gubun As String, Optional ByVal fromYmd As Date = #1/10/2010#, Optional ByVal toYmd As Date = #1/20/2010#) As List(Of String)
        ' FindIndex returns -1 for a code no item starts with, which leaves no category selected.
        frm.cmbGubun.SelectedIndex = frm.cmbGubun.Items.Cast(Of String).ToList().FindIndex(Function(i) i.StartsWith(gubun))
        frm.dtpSymd.Value = fromYmd
        frm.dtpEymd.Value = toYmd
        frm.cmdSeek.PerformClick()
        Return Rows()
    End Function

    Private Function Rows() As List(Of String)
        With frm.sprList.Sheets(0)
            ' Each row is flattened to its first nine cells joined by "|"; & "" turns an empty
            ' cell value into an empty string.
            Return Enumerable.Range(0, .RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, 9).Select(Function(c) .Cells(r, c).Value & ""))).ToList()
        End With
    End Function

    Private Shared Function Kinds(ByVal rows As List(Of String)) As String()
        ' Keeps chart, record kind and count (columns 0, 5 and 8): "1234|...|01 진료기록|...|2"
        ' becomes "1234 01 진료기록 2".
        Return rows.Select(Function(r) r.Split("|"c)(0) & " " & r.Split("|"c)(5) & " " & r.Split("|"c)(8)).ToArray()
    End Function

    <Fact>
    Public Sub Category00ListsTheRegistryByLastVisit()
        ' A last visit of 2010-01-25 puts chart 1500 outside the period, so only 1234 is listed.
        TestSupport.Exec("cs2002", "UPDATE wj SET wj_lymd = @0 WHERE wj_chart = @1", "20100125", "1500")
        ' Category 00 works from one reference date, so the label changes and the end picker
        ' hides.
        frm.cmbGubun.SelectedIndex = 0
        Assert.Equal("기준일자", frm.lblKigan.Text)
        Assert.False(frm.dtpEymd.Visible)

        Assert.Equal({"1234|김환자|M|1950-01-01|00 환자명부(인적사항)(10년)|01 환자명부|2000-01-01|2010-01-15|1"}, Collect("00"))
        ' The search also writes one header row for category 00 and one detail row into this
        ' computer's work tables in the test database.
        Assert.Equal(1, TestSupport.Scalar("test", "SELECT COUNT(*) FROM emrdeslist" & COMNAME))
        Assert.Equal("00", TestSupport.Scalar("test", "SELECT edl_gubun FROM emrdeslist" & COMNAME))
        Assert.Equal(1, TestSupport.Scalar("test", "SELECT COUNT(*) FROM emrdessublist" & COMNAME))
    End Sub

    <Fact>
    Public Sub Category01ListsClinicProgressOrderConsultHistoryAndReceipts()
        ' For 1234, 0111 and 0119 fall inside the period and 0125 outside, giving count 2 with the
        ' dates seen below. 1500's rows from the second database count as kind 11, and only 0112
        ' counts.
        TestSupport.Fill("jinryo001", "jr201001", "jr_chart, jr_ymd", "1234|20100111", "1234|20100119", "1234|20100125")
        TestSupport.Fill("mis002", "jr201001", "jr_chart, jr_ymd", "1500|20100112", "1500|20100105")
        ' By the expected counts, gubun A and gubun B are separate kinds; the A row of 0121 lies
        ' outside the period.
        TestSupport.Fill("cs2002", "progressnote", "prog_chart, prog_gubun, prog_ymd", "1234|A|20100115", "1234|B|20100115", "1234|B|20100116", "1234|A|20100121")
        ' Each table gets one row inside the period and one on 0109 before it, so every kind
        ' counts 1.
        For Each t In {({"odr", "or"}), ({"consult", "con"}), ({"d00002000", "dd"}), ({"hd00002000", "dd"}), ({"sn2010", "sn"})}
            TestSupport.Fill("cs2002", t(0), t(1) & "_chart, " & t(1) & "_ymd", "1234|20100115", "1234|20100109")
        Next
        ' This receipt row has no chart; it adds no line of its own and does not raise 1234's
        ' receipt count.
        TestSupport.Exec("cs2002", "INSERT INTO sn2010 (sn_ymd) VALUES (@0)", "20100116")

        Assert.Equal({"1234 01 진료기록 2", "1234 02 경과기록 1", "1234 03 의사지시기록 2", "1234 04 PRN 1", "1234 05 협진기록 1",
                      "1234 06 과거내역 1", "1234 07 수납내역 1", "1234 16 한방과거내역 1", "1500 11 한방진료기록 1"}, Kinds(Collect("01")))
        Assert.Equal("1234|김환자|M|1950-01-01|01 진료기록(10년)|01 진료기록|2010-01-11|2010-01-19|2", Collect("01")(0))
    End Sub

    <Fact>
    Public Sub Category02ListsTheSupportRoomTables()
        ' Each support-room table gets a 1234 row inside the period and a 1500 row on 0121 outside
        ' it, so only 1234 shows, once per table.
        Dim tables As String() = {"gd01", "hgd01", "gd02", "gd03", "hgd03", "gd04", "hgd02", "gd05", "gd09"}
        For Each t As String In tables
            TestSupport.Fill("cs2002", t, "gd_chart, gd_ymd", "1234|20100115", "1500|20100121")
        Next
        Assert.Equal({"1234 10 약국처리기록 1", "1234 16 탕제실기록 1", "1234 20 주사실처리기록 1", "1234 30 검사실처리기록 1", "1234 36 한방검사실처리기록 1",
                      "1234 40 물리치료실처리기록 1", "1234 46 한방물리치료실처리기록 1", "1234 50 방사선실처리기록 1", "1234 90 방사선판독기록 1"}, Kinds(Collect("02")))
    End Sub

    <Fact>
    Public Sub Category03ListsTheWardTables()
        ' The 1500 rows sit on both period bounds, 0110 and 0120, and both count. The 1234 row on
        ' 0109 is excluded.
        For Each t In WardTables
            TestSupport.Fill("cs2002", t(0), t(1) & "_chart, " & t(1) & "_ymd", "1500|20100110", "1500|20100120", "1234|20100109")
        Next
        Assert.Equal({"1500 01 간호기록 2", "1500 02 투약주사기록 2", "1500 03 바이탈사인지 2", "1500 04 간호처치기록 2", "1500 05 임상관찰기록 2", "1500 06 I/O Sheet 2",
                      "1500 21 입퇴원간호기록 2", "1500 22 입퇴원기록지 2", "1500 23 간원서 2", "1500 24 간호력(정신과) 2", "1500 31 한방투약기록 2",
                      "1500 51 장기요양점검표 2", "1500 52 폐렴점검표 2", "1500 53 패혈증점검표 2"}, Kinds(Collect("03")))
    End Sub

    ''' <summary>
    ''' Pairs of table name and column prefix; hmd reuses md's prefix.
    ''' </summary>
    Public Shared ReadOnly WardTables As String()() = {({"ns", "ns"}), ({"md", "md"}), ({"vs", "vs"}), ({"ntp", "ntp"}), ({"nstpr", "ntpr"}), ({"nsiosheet", "io"}), ({"ins", "ins"}),
                                                      ({"ssaad", "aad"}), ({"ssgan", "gan"}), ({"nsnh", "nnh"}), ({"hmd", "md"}), ({"ltcdrglist", "ldl"}), ({"pnelist", "pne"}), ({"seplist", "sep"})}

    <Fact>
    Public Sub Category04ListsCertificatesByFormWithDcInRed()
        ' Two plain 0101 certificates in the period, one marked DC, and a 0201 issued 0125,
        ' outside it. The DC line is listed on its own, with two spaces after "(DC)".
        TestSupport.Fill("cs2002", "certificatelist", "cl_chart, cl_dc, cl_form, cl_balhang", "1234|0|0101|20100111", "1234|0|0101|20100112", "1234|1|0101|20100113", "1234|0|0201|20100125")
        Assert.Equal({"1234 0101 일반진단서 2", "1234 0101 일반진단서 (DC)  1"}, Kinds(Collect("04")))
        Assert.Equal(Color.Red, frm.sprList.Sheets(0).Cells(1, 5).ForeColor)
        Assert.Equal(Color.Black, frm.sprList.Sheets(0).Cells(0, 5).ForeColor)
    End Sub

    <Fact>
    Public Sub Category10ListsTheClaimMonthTables()
        ' Chart 1234's line spans 2010-01-05 to 2010-01-20, the earliest and latest dates across
        ' its two rows. 1500's rows from the two databases stay separate lines.
        TestSupport.Fill("gdisk001", "gi001201001", "gi_chart, gi_weibgu, gi_inymd, gi_chymd, gi_teymd", "1234|1||20100105|20100118", "1234|2|20100120||", "1500|2|20100112||")
        TestSupport.Fill("setup38_002", "gi002201001", "gi_chart, gi_weibgu, gi_inymd", "1500|2|20100114")
        Dim shown As List(Of String) = Collect("10")
        Assert.Equal({"1234 01 청구명세서 2", "1500 01 청구명세서 1", "1500 01 청구명세서 1"}, Kinds(shown))
        Assert.EndsWith("|2010-01-05|2010-01-20|2", shown(0))
    End Sub

    <Fact>
    Public Sub ClearingARecordResetsTheCallersRecord()
        ' The clear routines change the caller's records, leaving Auto and Count at 0 and the
        ' strings empty.
        Dim listRecord As New emrDesListRecord With {.Auto = 7, .Gubun = "01", .Count = 3}
        Dim subRecord As New emrDesSubListRecord With {.Auto = 7, .Chart = "1234", .Count = 3}
        edlRecordClear(listRecord)
        edslRecordClear(subRecord)
        Assert.Equal("0||0", $"{listRecord.Auto}|{listRecord.Gubun}|{listRecord.Count}")
        Assert.Equal("0||0", $"{subRecord.Auto}|{subRecord.Chart}|{subRecord.Count}")
    End Sub

    <Fact>
    Public Sub ChecksStopTheSearch()
        frm.cmdSeek.PerformClick()
        Assert.Equal("파기 구분을 선택하세요.!!", TestSupport.Messages.Last())

        Collect("04", #1/20/2010#, #1/10/2010#)
        Assert.Equal("시작일자가 종료일자보다 큽니다.", TestSupport.Messages.Last())

        ' A certificate issued today makes a period ending today raise a Yes/No question first.
        TestSupport.Fill("cs2002", "certificatelist", "cl_chart, cl_dc, cl_form, cl_balhang", "1234|0|0101|" & Format(Date.Today, "yyyyMMdd"))
        Dim question As String = ""
        Assert.True(TestSupport.WithDialog(Sub(dlg)
                                               question = dlg.Text & " " & String.Join(" ", dlg.Controls.OfType(Of Button).Select(Function(b) b.Text))
                                               dlg.DialogResult = DialogResult.No
                                           End Sub, Sub() Collect("04", Date.Today, Date.Today)))
        ' The question box's caption and its Yes and No buttons.
        Assert.Equal("예 시 상 사 (주) Yes No", question)
        ' Answering No leaves both the grid and the work table empty; Yes, below, lets the row
        ' through.
        Assert.Empty(Rows())
        Assert.Equal(0, TestSupport.Scalar("test", "SELECT COUNT(*) FROM emrdeslist" & COMNAME))

        Assert.True(TestSupport.WithDialog(Sub(dlg) dlg.DialogResult = DialogResult.Yes, Sub() Collect("04", Date.Today, Date.Today)))
        Assert.Single(Rows())
    End Sub

    <Fact>
    Public Sub ReasonListHoldsTheReasonsUsedBefore()
        ' Opening the reason list before any search is refused and loads nothing.
        frm.cmbReason.DroppedDown = True
        Assert.Equal("조회 후 파기할 수 있습니다.!!", TestSupport.Messages.Last())
        Assert.Empty(frm.cmbReason.Items)

        ' Four rows, including a duplicate and an empty reason; the reopened list shows only the
        ' two distinct non-empty reasons.
        For Each reason As String In {"보존기간 경과", "환자 요청", "보존기간 경과", ""}
            TestSupport.Exec("cs2002", "INSERT INTO emrdeslist (edl_ymd, edl_reason) VALUES (@0, @1)", "20190101", reason)
        Next
        ' Closing and reopening the list makes it load again.
        frm.cmbReason.DroppedDown = False
        frm.cmbReason.DroppedDown = True
        Assert.Equal({"보존기간 경과", "환자 요청"}, frm.cmbReason.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ExcelPrintAndExitOfTheCandidateList()
        Collect("00", #1/10/2010#, #1/20/2010#)
        Dim file As String = Path.Combine(Path.GetTempPath(), "candidates.xlsx")
        Assert.True(TestSupport.WithDialog(TestSupport.SaveTo(file), Sub() frm.btnExcel.PerformClick()))
        ' The suggested name uses the category name without its code.
        Assert.Equal("의무기록파기등록(환자명부(인적사항)(10년)).xlsx", TestSupport.SuggestedName)
        Dim sheet As List(Of String()) = TestSupport.ExcelRows(file)
        Assert.Equal({"차트번호", "수진자명", "성"}, sheet(0).Take(3))
        Assert.Equal({"1234", "김환자", "M"}, sheet(1).Take(3))

        frm.btnPrint.PerformClick()
        Dim page As String = TestSupport.LastPrint()
        Assert.Contains("의 무 기 록 파 기 등 록", page)
        Assert.Contains("파기구분: 환자명부(인적사항)(10년)", page)
        Assert.Contains("조회기간: 2010-01-10 ~ 2010-01-20", page)
        Assert.Contains("1234" & vbTab & "김환자", page)

        frm.cmdExit.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class
