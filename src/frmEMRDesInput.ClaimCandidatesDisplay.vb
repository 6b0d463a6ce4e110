' Builds the destruction sub-list for one list record, then shows it in the sprList grid.
' chungDatabaseCheck finds the 'gi' tables in the chosen database and picks those whose names fall
' inside the record's year-month window. It hands each chosen table to giToDesSub, which
' summarises it per chart and inserts one row per chart into this computer's emrdessublist table.
' dataDisplay later reads that table back, ordered by chart, gubun and kind. The buttons close the
' form, export the grid to Excel, or print it with _listRecord's gubun name and period as
' headings.
Imports galbeVan.modEMRDestruction
Imports galbeVan.modEMRDesType
Imports galbeVan.modEMRShareModule
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread
Imports pelnodexModComSpread.modComSpread

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

#Region "Insert Data"
    ''' <summary>
    ''' Returns True when at least one table inside the window yielded a successful insert. Returns
    ''' False when the database has no 'gi' tables, or when none of the tables in the window
    ''' inserted anything.
    ''' </summary>
    Private Function chungDatabaseCheck(edlR As emrDesListRecord, dbName As String, Saup As String,
                                        Optional Hanbang As Boolean = False) As Boolean
        Dim SQL As String = " SHOW TABLES FROM " & dbName & " LIKE 'gi%' "

        Dim mySubDr As DataTable = My_SELECT(myCon, SQL, dbName)

        If mySubDr.Rows.Count = 0 Then
            mySubDr = Nothing
            Return False
        End If

        Dim giTbl As String = ""
        chungDatabaseCheck = False
        For Each ReadrSub As DataRow In mySubDr.Rows
            giTbl = Trim(ReadrSub.Item(0) & "")
            ' Characters 6 to 11 of the table name are compared as text with the yyyyMM prefix of
            ' Symd and Eymd. For Symd 20230315 and Eymd 20231120, a table whose slice is 202307 is
            ' processed and one whose slice is 202312 is skipped. Text comparison orders these
            ' correctly only while both sides are six digits.
            If Mid(giTbl, 6, 6) < Strings.Left(edlR.Symd, 6) Then Continue For
            If Mid(giTbl, 6, 6) > Strings.Left(edlR.Eymd, 6) Then Continue For

            ' When TableExist reports the table missing, TableCreate is called with the same
            ' arguments before giToDesSub queries the table.
            If Not TableExist(myCon, "gumsaek", dbName, giTbl, False) Then TableCreate(myCon, "gumsaek", dbName, giTbl)
            If giToDesSub(edlR, dbName, giTbl) = True Then chungDatabaseCheck = True
        Next
        mySubDr = Nothing

    End Function
    Private Function giToDesSub(edlR As emrDesListRecord, dbName As String, giTbl As String) As Boolean
        Dim SQL As String

        Dim mySubRec As emrDesSubListRecord = New emrDesSubListRecord
        ' These are fallback dates for a chart whose MIN or MAX comes back empty. The start is the
        ' first day of the start month; the end is the end month joined with whatever NalsuGaesan2
        ' returns for that year and month.
        Dim Symd As String = Strings.Left(edlR.Symd, 6) & "01"
        Dim Eymd As String = Strings.Left(edlR.Eymd, 6) & NalsuGaesan2(Strings.Left(edlR.Eymd, 4), Mid(edlR.Eymd, 5, 2))

        ' Each row gives gi_chymd to gi_teymd when its gi_weibgu is '1', else gi_inymd for both
        ' ends; the chart's range runs from the least of those to the greatest.
        SQL = " SELECT gi_chart, COUNT(*) AS gi_count, MIN( IF ( gi_weibgu = '1', gi_chymd, gi_inymd ) ) AS gi_symd, "
        SQL &= " MAX( IF ( gi_weibgu = '1', gi_teymd, gi_inymd ) ) AS gi_eymd "
        SQL &= " FROM " & giTbl & " "
        SQL &= " GROUP BY gi_chart "

        Dim mySubDr As DataTable = My_SELECT(myCon, SQL, dbName)

        If mySubDr.Rows.Count = 0 Then
            mySubDr = Nothing
            Return False
        End If

        giToDesSub = False
        ' mcount and bcount drive the progress bar; for example, the 3rd of 12 charts sets Bar to
        ' 25.
        Dim mcount = 0
        Dim bcount = mySubDr.Rows.Count
        For Each ReadrSub As DataRow In mySubDr.Rows
            ' Lets the form repaint and respond during a loop that runs once per chart.
            System.Windows.Forms.Application.DoEvents()
            mcount = mcount + 1
            edslRecordClear(mySubRec)
            mySubRec.Auto = 0
            mySubRec.edlAuto = edlR.Auto
            mySubRec.Chart = Trim(ReadrSub.Item("gi_chart") & "")

            mySubRec.Gubun = edlR.Gubun
            mySubRec.Kind = "01"

            mySubRec.Symd = Trim(ReadrSub.Item("gi_symd") & "")
            If Trim(mySubRec.Symd) = "" Then mySubRec.Symd = Symd
            mySubRec.Eymd = Trim(ReadrSub.Item("gi_eymd") & "")
            If Trim(mySubRec.Eymd) = "" Then mySubRec.Eymd = Eymd
            mySubRec.Count = ReadrSub.Item("gi_count")

            mySubRec.gubunName = edlR.gubunName
            mySubRec.kindName = "청구명세서"
            mySubRec.databaseName = dbName
            mySubRec.tableName = giTbl

            ' Besides returning the name, this fills Sex and birthDay through its ByRef
            ' parameters; an unknown chart leaves all three empty.
            mySubRec.Suname = wjSunameSeek(mySubRec.Chart, mySubRec.Sex, mySubRec.birthDay)
            mySubRec.Etc1 = ""
            mySubRec.Etc2 = ""
            mySubRec.Etc3 = ""
            mySubRec.Etc4 = ""
            mySubRec.Etc5 = ""
            mySubRec.SSymd = edlR.Symd       '진료기간 시작일자
            mySubRec.SEymd = edlR.Eymd      '진료기간 종료일자

            ' Rows go to the per-computer table in the test database. The function returns True if
            ' any insert succeeded, even when others failed.
            If edslTableInsert(myCon, "emrdessublist" & COMNAME, mySubRec, "test") = True Then giToDesSub = True
            Bar.Value = mcount / bcount * 100
        Next
        mySubDr = Nothing
    End Function

    Private Sub dataDisplay(edlR As emrDesListRecord)
        Dim SQL As String

        Dim mySubRec As emrDesSubListRecord = New emrDesSubListRecord

        SQL = " SELECT * FROM emrdessublist" & COMNAME & " "
        SQL &= " ORDER BY edsl_chart, edsl_gubun ASC, edsl_kind ASC "
        Dim iRow As Integer
        Dim mySubDr As DataTable = My_SELECT(myCon, SQL, "test")
        ' An empty table leaves the grid as it was.
        If mySubDr.Rows.Count = 0 Then
            mySubDr = Nothing
            Exit Sub
        End If

        With sprList.Sheets(0)
            For Each ReadrSub As DataRow In mySubDr.Rows
                mySubRec = edslReadFromdR(ReadrSub)
                ' iRow starts at 0 and advances once per record, in step with each RowCount
                ' increment.
                .RowCount += 1
                .Cells(iRow, .Columns("차트번호").Index).Value = mySubRec.Chart
                .Cells(iRow, .Columns("수진자명").Index).Value = mySubRec.Suname
                .Cells(iRow, .Columns("성").Index).Value = mySubRec.Sex
                ' Dates are stored as yyyyMMdd text; Format(Val("20230315"), "0000-00-00") gives
                ' 2023-03-15.
                .Cells(iRow, .Columns("생년월일").Index).Value = Format(Val(mySubRec.birthDay), "0000-00-00")
                .Cells(iRow, .Columns("개인정보자료의 종류").Index).Value = mySubRec.Gubun & " " & mySubRec.gubunName
                ' Records whose Etc1 is DC show a (DC) suffix in red; every other row is set back
                ' to black, so no colour carries over between rows.
                If mySubRec.Etc1 = "DC" Then
                    .Cells(iRow, .Columns("세부종류").Index).Value = mySubRec.Kind & " " & mySubRec.kindName & " (" & mySubRec.Etc1 & ") "
                    .Cells(iRow, .Columns("세부종류").Index).ForeColor = Color.Red
                Else
                    .Cells(iRow, .Columns("세부종류").Index).Value = mySubRec.Kind & " " & mySubRec.kindName
                    .Cells(iRow, .Columns("세부종류").Index).ForeColor = Color.Black
                End If
                .Cells(iRow, .Columns("시작일자").Index).Value = Format(Val(mySubRec.Symd), "0000-00-00")
                .Cells(iRow, .Columns("종료일자").Index).Value = Format(Val(mySubRec.Eymd), "0000-00-00")
                ' The count is shown with thousands separators, so 1234 appears as 1,234.
                .Cells(iRow, .Columns("건수").Index).Value = Format(Val(mySubRec.Count), "#,###")
                iRow = iRow + 1
            Next
        End With

        mySubDr = Nothing
    End Sub
#End Region

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        ' The Excel file name includes the gubun name of _listRecord.
        SaveExcelXlsx($"의무기록파기등록({GetGubunName(_listRecord.Gubun)})", sprList, False, False, True, True, False)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim TitleName = "의 무 기 록 파 기 등 록"
        Dim SubTitleName = $"파기구분: {GetGubunName(_listRecord.Gubun)}"
        ' Both ends of the period are yyyyMMdd values reformatted as yyyy-MM-dd for the print
        ' heading.
        Dim PeriodText = $"조회기간: {sFormat(_listRecord.Symd, "0000-00-00")} ~ {sFormat(_listRecord.Eymd, "0000-00-00")}"

        clsSpreadPrint.EasyPrint(sprList, sprList.ActiveSheetIndex, TitleName, SubTitleName, PeriodText, "Page:/p",
                                 FarPoint.Win.Spread.PrintOrientation.Auto, FarPoint.Win.Spread.PrintHeader.Show,
                                 FarPoint.Win.Spread.PrintHeader.Show, False, False)
    End Sub

End Class
