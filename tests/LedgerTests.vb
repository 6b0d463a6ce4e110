Imports System.IO
Imports pelnodexModCommon.modCommon

''' <summary>The ledger window frmEMRDestruction: 조회, 출력, 설정, 엑셀, 파기등록, 종료.</summary>
Public Class LedgerTests
    Implements IDisposable

    ''' <summary>
    ''' Each fact gets its own form, because xUnit builds a new class instance for every fact and
    ''' Dispose closes everything that instance opened.
    ''' </summary>
    Private ReadOnly frm As New frmEMRDestruction

    Public Sub New()
        TestSupport.SignIn()
        ' Each "date|category|count" triple gets the same tail: the period 2008-01-01 to
        ' 2008-12-31, category name, reason, operator, user, timestamp and computer, in
        ' column-list order. 20190430 and 20190601 lie just outside May so the search bounds can
        ' be checked.
        TestSupport.Fill("cs2002", "emrdeslist", "edl_ymd, edl_gubun, edl_count, edl_symd, edl_eymd, edl_gubunname, edl_reason, edl_operator, edl_username, edl_desdate, edl_computer",
                         {"20190430|01|5", "20190531|03|1234", "20190501|03|2", "20190501|01|7", "20190601|02|9"}.Select(Function(r) r & "|20080101|20081231|진료기록(10년)|보존기간 경과|홍길동|emr01|20190515105519|PC1").ToArray())
        ' Setup runs before Show, so every fact starts with the form prepared and visible.
        frm.firstSetting()
        frm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing every open form, not only frm, also removes input windows and dialogs a fact
        ' opened.
        TestSupport.CloseForms()
    End Sub

    Private Sub Search(ByVal fromYmd As Date, ByVal toYmd As Date)
        frm.dtpSymd.Value = fromYmd
        frm.dtpEymd.Value = toYmd
        frm.cmdSearch.PerformClick()
    End Sub

    <Fact>
    Public Sub SearchListsThePeriodByDateThenCategory()
        ' May 2019 matches three of the five rows, 20190501 twice and 20190531, so both ends of
        ' the period are inclusive.
        Search(#5/1/2019#, #5/31/2019#)
        With frm.sprList.Sheets(0)
            Assert.Equal(3, .RowCount)
            Assert.Equal({"2019-05-01", "2019-05-01", "2019-05-31"}, {0, 1, 2}.Select(Function(i) .Cells(i, 0).Value.ToString()))
            ' The two 20190501 rows were inserted as 03 then 01 but show as 01 then 03, so rows on
            ' the same date are ordered by category code, each shown as code plus name.
            Assert.Equal({"01 진료기록(10년)", "03 진료기록(10년)"}, {0, 1}.Select(Function(i) .Cells(i, .Columns("개인정보자료의 종류").Index).Value.ToString()))
            ' Columns 2 to 9 of the 20190531 row: the count 1234 gains a thousands separator, the
            ' period dates gain dashes and the 14-digit 20190515105519 becomes 2019-05-15
            ' 10:55:19.
            Assert.Equal({"1,234", "2008-01-01", "2008-12-31", "보존기간 경과", "홍길동", "emr01", "2019-05-15 10:55:19", "PC1"},
                         Enumerable.Range(2, 8).Select(Function(c) .Cells(2, c).Value.ToString()))
            Assert.True(.Rows(2).Height > 0)
        End With
        Assert.Equal(100, frm.Bar.Value)

        ' A period with no rows must empty the grid, not leave the previous result in place.
        Search(#1/1/2000#, #1/31/2000#)
        Assert.Equal(0, frm.sprList.Sheets(0).RowCount)
    End Sub

    <Fact>
    Public Sub PrintWritesTheHeaderLabelsAndRows()
        ' With nothing searched yet, printing is refused with a message.
        frm.cmdPrint.PerformClick()
        Assert.Equal("출력할 자료가 없습니다!!", TestSupport.Messages.Last())

        Search(#5/1/2019#, #5/31/2019#)
        Dim before As Integer = TestSupport.PrintCount()
        ' PrintCount counts files in the print folder, so an unchanged count shows that answering
        ' No wrote nothing.
        TestSupport.Answer = DialogResult.No
        frm.cmdPrint.PerformClick()
        Assert.Equal(before, TestSupport.PrintCount())

        TestSupport.Answer = DialogResult.Yes
        frm.cmdPrint.PerformClick()
        ' Splitting on both CRLF and LF keeps the line indexes right whichever line end the print
        ' file uses.
        Dim page As String() = TestSupport.LastPrint().Split({vbCrLf, vbLf}, StringSplitOptions.None)
        Assert.Contains("의무기록파기대장", page(0))
        Assert.Contains("출력일자 : " & Format(Date.Now, "yyyy년 MM월 dd일"), page(0))
        Assert.Contains("기간 : 2019년 05월 01일 ~ 2019년 05월 31일", page(0))
        Assert.StartsWith("파기일자" & vbTab & "개인정보자료의 종류" & vbTab & "대상건수", page(1))
        Assert.StartsWith("2019-05-31" & vbTab & "03 진료기록(10년)" & vbTab & "1,234", page(4))
    End Sub

    <Fact>
    Public Sub PrintSetupOpensThePrintDialogThenPrints()
        ' The setup button refuses an empty grid with a message of its own, different from the
        ' print button's.
        frm.cmdSetting.PerformClick()
        Assert.Equal("인쇄할 데이터가 없습니다.", TestSupport.Messages.Last())

        Search(#5/1/2019#, #5/31/2019#)
        Dim before As Integer = TestSupport.PrintCount()
        Assert.True(TestSupport.WithDialog(Sub(dlg)
                                               Copies(dlg).Value = 3
                                               dlg.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                                           End Sub, Sub() frm.cmdSetting.PerformClick()))
        Assert.Equal(before + 1, TestSupport.PrintCount())

        Dim shown As Decimal
        ' The second opening must show the 3 chosen before, so the copies setting outlives the
        ' dialog.
        Assert.True(TestSupport.WithDialog(Sub(dlg)
                                               shown = Copies(dlg).Value
                                               dlg.DialogResult = DialogResult.Cancel
                                           End Sub, Sub() frm.cmdSetting.PerformClick()))
        Assert.Equal(3D, shown)
    End Sub

    Private Shared Function Copies(ByVal printDialog As Form) As NumericUpDown
        ' The copies box is the one NumericUpDown inside the dialog's group boxes; Single throws
        ' if there is none or more than one.
        Return printDialog.Controls.OfType(Of GroupBox).SelectMany(Function(g) g.Controls.OfType(Of NumericUpDown)).Single()
    End Function

    <Fact>
    Public Sub ExcelSavesTheGridAsShown()
        frm.cmdExcel.PerformClick()
        Assert.Equal("엑셀파일로 저장할 데이터가 없습니다.!!", TestSupport.Messages.Last())

        Search(#5/1/2019#, #5/31/2019#)
        Dim file As String = Path.Combine(Path.GetTempPath(), "ledger.xlsx")
        ' SaveTo deletes any earlier file first, so the rows read below come from this export.
        Assert.True(TestSupport.WithDialog(TestSupport.SaveTo(file), Sub() frm.cmdExcel.PerformClick()))
        ' The suggested name carries the period as yyyyMMdd_yyyyMMdd.
        Assert.Equal("의무기록파기대장(20190501_20190531).xlsx", TestSupport.SuggestedName)
        Assert.Equal("엑셀 저장이 완료되었습니다", TestSupport.Messages.Last())
        Dim rows As List(Of String()) = TestSupport.ExcelRows(file)
        ' The label row plus the three May rows.
        Assert.Equal(4, rows.Count)
        Assert.Equal("작업컴퓨터", rows(0)(9))
        ' Exported cells keep the grid's formatting, including the thousands separator.
        Assert.Equal({"2019-05-31", "03 진료기록(10년)", "1,234"}, rows(3).Take(3))
    End Sub

    <Fact>
    Public Sub ExcelAndPrintAreRefusedWithoutPrintPermission()
        Search(#5/1/2019#, #5/31/2019#)
        ' This user has a permission row for the program but, as the refusals below show, no print
        ' right.
        TestSupport.Exec("cs2002", "REPLACE INTO member (user_id, user_name) VALUES (@0, @1)", "noprint", "김출력")
        TestSupport.Exec("cs2002", "REPLACE INTO userauth (ua_id, ua_program, ua_index) VALUES (@0, @1, @2)", "noprint", PROGRAM, "111110")
        TestSupport.SignIn("noprint")
        ' Export stops before any save dialog opens, so WithDialog reports false.
        Assert.False(TestSupport.WithDialog(Sub(dlg) dlg.Close(), Sub() frm.cmdExcel.PerformClick()))
        Assert.StartsWith("김출력님은 '인쇄'권한이 없습니다.!!", TestSupport.Messages.Last())

        Dim before As Integer = TestSupport.PrintCount()
        ' Cleared so the count below covers only the print and setup attempts.
        TestSupport.Messages.Clear()
        frm.cmdPrint.PerformClick()
        TestSupport.WithDialog(Sub(dlg) dlg.DialogResult = DialogResult.OK, Sub() frm.cmdSetting.PerformClick())
        ' One refusal per button, two in all, and no new print file.
        Assert.Equal(2, TestSupport.Messages.Where(Function(m) m.StartsWith("김출력님은 '인쇄'권한이 없습니다.!!")).Count())
        Assert.Equal(before, TestSupport.PrintCount())
    End Sub

    <Fact>
    Public Sub RegistrationOpensOneInputWindowAndExitCloses()
        ' The input window opens with six categories, whose codes jump from 04 to 10, and both
        ' pickers set to today.
        frm.cmdRegistration.PerformClick()
        Dim first As frmEMRDesInput = Application.OpenForms.OfType(Of frmEMRDesInput).Single()
        Assert.Equal({"00 환자명부(인적사항)(10년)", "01 진료기록(10년)", "02 지원실기록(5년)", "03 병동기록(5년)", "04 제증명기록(3년)", "10 청구기록(5년)"},
                     first.cmbGubun.Items.Cast(Of String))
        Assert.Equal(Date.Today, first.dtpSymd.Value)
        Assert.Equal(Date.Today, first.dtpEymd.Value)

        ' A second click disposes the open input window and opens a new one; Single proves only
        ' one stays open.
        frm.cmdRegistration.PerformClick()
        Assert.True(first.IsDisposed)
        Assert.NotSame(first, Application.OpenForms.OfType(Of frmEMRDesInput).Single())

        frm.cmdExit.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class
