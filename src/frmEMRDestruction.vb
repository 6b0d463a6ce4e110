Imports DevComponents.DotNetBar
Imports pelnodexModCommon.modCommon

' <summary>
' 파일명 : frmEMRDestruction.vb
' 설  명 : 의무기록파기
' </summary>
Public Class frmEMRDestruction
    Inherits OfficeForm

    Dim frmEMRDesInput As frmEMRDesInput

    Dim PrintSetting As System.Drawing.Printing.PrinterSettings

#Region "폼로드시"
    Public Function firstSetting() As Boolean
        ' <summary>
        ' 화면 로드시 초기화 부분
        ' </summary>

        Dim rtnVal As Boolean = True

        ' Formatting drops the time part, so both pickers start at today's midnight.
        dtpSymd.Value = Format(Date.Now(), "yyyy-MM-dd")
        dtpEymd.Value = Format(Date.Now(), "yyyy-MM-dd")

        Return rtnVal

    End Function
#End Region

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        ' <summary>
        ' 조회버튼
        ' </summary>

        LogoutTimerMessage = "의무기록 파기 조회중 입니다.."
        ' The logout-timer message is shown only while the search runs.
        Call listLoad()
        LogoutTimerMessage = ""

    End Sub

    Private Sub listLoad()
        ' <summary>
        ' list조회
        ' </summary>

        Dim fromYmd As String
        Dim toYmd As String

        Dim sql As String
        Dim mRecord As emrDesListRecord

        Dim mTable As DataTable

        Dim mRow As DataRow

        Dim sCount As Integer
        Dim eCount As Integer

        mRecord = New emrDesListRecord

        sprList.Sheets(0).RowCount = 0


        fromYmd = Format(dtpSymd.Value, "yyyyMMdd")
        toYmd = Format(dtpEymd.Value, "yyyyMMdd")

        Bar.Value = 0

        '--fromYmd .. toYmd 를 반복
        sql = " SELECT * FROM emrdeslist "
        ' Dates are compared as fixed-width yyyyMMdd strings, so text order equals date order and
        ' both ends of the range are included.
        sql = sql & " WHERE edl_ymd >= '" & fromYmd & "' "
        sql = sql & " AND edl_ymd <= '" & toYmd & "' "
        sql = sql & " ORDER BY edl_ymd, edl_gubun ASC "

        mTable = My_SELECT(myCon, sql, WSREC.DBDir)
        ' An empty result leaves the grid empty, because it was cleared above, and leaves the bar
        ' at 0.
        If mTable.Rows.Count = 0 Then
            mTable = Nothing
            Exit Sub
        End If

        sCount = 0
        eCount = 0
        Dim mCol As Integer
        With sprList.Sheets(0)
            mCol = 0

            eCount = mTable.Rows.Count
            ' This lets the cleared grid repaint before the loop fills it.
            Application.DoEvents()
            For Each mRow In mTable.Rows
                mRecord = edlReadFromdR(mRow)

                sCount += 1
                ' Rows are added one at a time, and mCol holds the index of the row just added.
                .RowCount += 1

                ' For example, "20190515" becomes "2019-05-15". An empty value gives 0, which
                ' shows as "0000-00-00".
                .Cells(mCol, .Columns("파기일자").Index).Value = Format(Val(mRecord.Ymd), "0000-00-00")
                .Cells(mCol, .Columns("개인정보자료의 종류").Index).Value = mRecord.Gubun & " " & mRecord.gubunName
                ' The "#,###" format turns 0 into an empty string and 1234 into "1,234".
                .Cells(mCol, .Columns("대상건수").Index).Value = Format(Val(mRecord.Count), "#,###")
                .Cells(mCol, .Columns("시작일자").Index).Value = Format(Val(mRecord.Symd), "0000-00-00")
                .Cells(mCol, .Columns("종료일자").Index).Value = Format(Val(mRecord.Eymd), "0000-00-00")
                .Cells(mCol, .Columns("폐기사유").Index).Value = mRecord.Reason
                .Cells(mCol, .Columns("처리담당자(작업자)").Index).Value = mRecord.aOperator
                .Cells(mCol, .Columns("담당자아이디").Index).Value = mRecord.Username
                ' A 14-digit stamp "20190515105519" becomes "2019-05-15 10:55:19".
                .Cells(mCol, .Columns("파기일시").Index).Value = Format(Val(mRecord.desDate), "0000-00-00 00:00:00")
                .Cells(mCol, .Columns("작업컴퓨터").Index).Value = mRecord.Computer

                ' This must run after the cells are filled, since the preferred height depends on
                ' their contents. The row is made 10% taller than that.
                .Rows.Item(mCol).Height = .GetPreferredRowHeight(mCol) * 1.1

                mCol = mCol + 1
                ' eCount is above zero here because of the early exit, so the value runs from 1 to
                ' 100. For example, 3 of 4 rows gives 75.
                Bar.Value = sCount / eCount * 100
            Next
        End With

        mTable = Nothing

    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        ' <summary>
        ' 인쇄
        ' </summary>

        Call printToPaper()

    End Sub

    Private Sub printToPaper()

        Dim titleVal As String
        Dim tempVal As String

        Dim a2 As String

        Dim prtDate As String

        Dim Lfont As String
        Dim fontL1 As String

        titleVal = "의무기록파기대장"

        ' Printing needs the same print right as the Excel export, for both 출력 and 설정.
        If Trim(CurrentUser.aPrint) <> "1" Then
            Msg(CurrentUser.Name & "님은 '인쇄'권한이 없습니다.!!" & vbCrLf & vbCrLf & "권한관리자에게 문의하세요.!!", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        If sprList.Sheets(0).RowCount < 1 Then
            Msg("출력할 자료가 없습니다!!", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        If Msg("출력하시겠습니까?", MessageBoxButtons.YesNo, 1, "") = System.Windows.Forms.DialogResult.No Then Exit Sub

        a2 = Format(dtpSymd.Value, "yyyy년 MM월 dd일") & " ~ " & Format(dtpEymd.Value, "yyyy년 MM월 dd일")

        prtDate = Format(Date.Now(), "yyyy년 MM월 dd일")

        Lfont = "/fn""돋움""/fz""16""/fb1/fi0/fu1/fk0/fs1"
        fontL1 = "/fn""돋움""/fz""10""/fb1/fi0/fu0/fk0/fs2"
        tempVal = "/c" & Lfont & titleVal & "/n/n/n"
        ' The /l, /c and /r sections place the print date, the period and the page number at left,
        ' centre and right.
        tempVal = tempVal & "/l" & fontL1 & "출력일자 : " & prtDate & "/c" & fontL1 & "기간 : " & a2 & "/r" & fontL1 & "Page: /pc///p" & ""

        With sprList.Sheets(0).PrintInfo

            '-- 위 오른쪽--
            .Header = tempVal
            ' The printer chosen in 설정 is used from then on.
            If PrintSetting IsNot Nothing Then .Printer = PrintSetting.PrinterName

            .Margin.Left = 10         ' 왼쪽 여백 조절
            .Margin.Right = 10        ' 오른쪽 여백 조절
            .Margin.Top = 20          ' 윗 여백 조절
            .Margin.Bottom = 20       ' 아랫 여백 조절

            .Orientation = FarPoint.Win.Spread.PrintOrientation.Landscape        '- 방향
            .PrintType = FarPoint.Win.Spread.PrintType.All              '- 행열
            .Centering = FarPoint.Win.Spread.Centering.Horizontal         '- 위치

            ' Use Smart Print to scale and/or rotate to fit.
            Dim lt As New FarPoint.Win.Spread.SmartPrintRulesCollection

            ' Scale the sheet
            ' First: Specify the lowest percentage to scale your sheet.
            ' Second: Specify the highest percentage to scale your sheet.
            ' Third: Specify the tolerance to use when scaling the sheet.
            lt.Add(New FarPoint.Win.Spread.ScaleRule(FarPoint.Win.Spread.ResetOption.All, 1, 0.6F, 0.01F))
            .SmartPrintRules = lt

            ' Specify how the sheet should be divided based on its dimensions.
            ' First: Specify the number of pages horizontally.
            ' Second: Specify the number of pages vertically.
            ' The numbers you specify do not ensure that your sheet will be divided into that many pages.
            .SmartPrintPagesWide = 1
            ' The large page count means only the width limits scaling. Columns shrink to fit one
            ' page, and rows flow onto further pages.
            .SmartPrintPagesTall = 1000

            ' Specify whether SmartPrint should scale and/or rotate to fit. 
            .UseSmartPrint = True

        End With

        sprList.SafePrint(sprList, 0)

    End Sub

    Private Sub cmdSetting_Click(sender As Object, e As EventArgs) Handles cmdSetting.Click
        ' <summary>
        ' 출력설정
        ' </summary>

        Dim printDal As PrintDialog

        If sprList.Sheets(0).RowCount = 0 Then
            Msg("인쇄할 데이터가 없습니다.", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        printDal = New PrintDialog
        printDal.UseEXDialog = True
        printDal.PrinterSettings = PrintSetting

        If printDal.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub

        Else
            ' The choice is kept for the next 설정 and every later print.
            PrintSetting = printDal.PrinterSettings
            ' printToPaper checks the row count and asks for confirmation again.
            printToPaper()
        End If

    End Sub

    Private Sub cmdExcel_Click(sender As Object, e As EventArgs) Handles cmdExcel.Click
        ' <summary>
        ' 엑셀저장
        ' </summary>

        Dim saveFile As String
        Dim strTitle As String

        ' Export is allowed only when aPrint, trimmed, is exactly "1". Any other value, including
        ' empty, is refused.
        If Trim(CurrentUser.aPrint) <> "1" Then
            Msg(CurrentUser.Name & "님은 '인쇄'권한이 없습니다.!!" & vbCrLf & vbCrLf & "권한관리자에게 문의하세요.!!", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        If sprList.Sheets(0).RowCount = 0 Then
            Msg("엑셀파일로 저장할 데이터가 없습니다.!!", MessageBoxButtons.OK, 1, "")
            Exit Sub
        End If

        ' For example, "의무기록파기대장(20190501_20190515)", with .xlsx added below.
        strTitle = "의무기록파기대장(" & Format(dtpSymd.Value, "yyyyMMdd") & "_" & Format(dtpEymd.Value, "yyyyMMdd") & ")"

        Try
            Dim sFD As New SaveFileDialog
            sFD.Filter = "xlsx files (*.xlsx)|*.xlsx|xls files (*.xls)|*.xls|All files (*.*)|*.*"
            sFD.FileName = strTitle & ".xlsx"
            If sFD.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            saveFile = sFD.FileName

            If Trim(saveFile) = "" Then
                Exit Sub

            Else
                ' A False return shows the failure message, while exceptions go to the Catch
                ' block.
                If sprList.SaveExcel(saveFile, CType(140, FarPoint.Excel.ExcelSaveFlags)) = True Then

                    Msg("엑셀 저장이 완료되었습니다", MessageBoxButtons.OK, 1, "")

                Else
                    Msg("엑셀파일로 저장하지 못하였습니다.", MessageBoxButtons.OK, 1, "")

                End If

            End If

        Catch excepte As Exception
            MessageBox.Show("에러: " & excepte.ToString())

        End Try

    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdRegistration_Click(sender As Object, e As EventArgs) Handles cmdRegistration.Click
        emrDesInputShow()
    End Sub

    Private Sub emrDesInputShow()
        ' Any open instance is closed before a new one is created, so only one input form stays
        ' open.
        If FormActing("frmEMRDesInput") = True AndAlso frmEMRDesInput IsNot Nothing Then frmEMRDesInput.Close()

        frmEMRDesInput = New frmEMRDesInput

        ' If firstSetting fails, the new form is kept but never shown.
        If frmEMRDesInput.firstSetting() = True Then frmEMRDesInput.Show()

    End Sub

End Class
