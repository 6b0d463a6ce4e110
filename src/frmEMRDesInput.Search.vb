' Builds a list of medical records that can be destroyed for a chosen category and date range, and
' stages the results in temporary tables named with the COMNAME suffix. listLoad recreates those
' tables and checks the inputs. It then inserts one header row, reads back its auto number, and
' branches on the category code to a routine that scans source tables and inserts one sub row per
' chart. Each scanning routine returns True once any sub row insert succeeds, and these flags are
' OR-ed up the call chain, so the grid is refreshed only when something was staged. _gubunRecords
' is filled at the start of listLoad and supplies the kind codes and names that the category 01
' routines index into.
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread.modComSpread
Imports FarPoint.Win.Spread
Imports galbeVan.modEMRShareModule
Imports galbeVan.modEMRDesType
Imports galbeVan.modEMRDestruction

Imports MySql.Data.MySqlClient

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Entry point for one search run. The staging tables are dropped and recreated before any
    ''' validation, so a run that exits early on bad input still leaves them empty.
    ''' </summary>
    Private Sub listLoad()

        tmpTableCreate()
        ' _gubunRecords must be filled here first, because desGubun01RecordSetting and
        ' jinryoDataSetting read fixed indexes from it.
        desGubunSetting(_gubunRecords)
        With sprList
            ' Clears the grid so rows from a previous run are not shown if this run finds nothing.
            .Sheets(0).RowCount = 0
            '' 기본적으로 참조테이블에서 로드시켜준다.
            _listRecord = New emrDesListRecord
            Dim y As Integer
            With _listRecord
                .Auto = 0
                .Ymd = Format(dtpYmd.Value, "yyyyMMdd")
                ' The combo text is expected to start with a two-character category code. For
                ' example, "01xxx" gives Gubun "01" and gubunName "xxx".
                .Gubun = Microsoft.VisualBasic.Left(cmbGubun.Text, 2)
                .gubunName = Trim(Mid(cmbGubun.Text, 3))

                ' y is the number of years a category must be kept: 10 for 00 and 01, 5 for 02, 03
                ' and 10, and 3 for 04. Any other code stops the run before a header row is
                ' inserted.
                Select Case Trim(.Gubun)
                    Case "00"
                        y = 10
                    Case "01"
                        y = 10
                    Case "02"
                        y = 5
                    Case "03"
                        y = 5
                    Case "04"
                        y = 3
                    Case "10"
                        y = 5
                    Case Else
                        Msg("파기 구분을 선택하세요.!!", MessageBoxButtons.OK, 1, "")
                        Exit Sub
                End Select

                .Count = 0
                .Reason = Trim(cmbReason.Text)
                .aOperator = CurrentUser.Name
                .Username = CurrentUser.ID
                .desDate = ""
                .Computer = COMNAME
                .Etc1 = ""
                .Etc2 = ""
                .Etc3 = ""
                .Etc4 = ""
                .Etc5 = ""

                '' 체크
                .Symd = Format(dtpSymd.Value, "yyyyMMdd")
                .Eymd = Format(dtpEymd.Value, "yyyyMMdd")

                '' 일자를 체크한다.
                If Trim(.Symd) > Trim(.Eymd) Then
                    Msg("시작일자가 종료일자보다 큽니다.", MessageBoxButtons.OK, 1, "")
                    Exit Sub
                End If

                ' The cutoff is today minus y years, formatted as yyyyMMdd. If the range ends
                ' after the cutoff, the range includes records still inside the retention period,
                ' and the user must confirm before continuing. Answering No exits; answering Yes
                ' goes on with the same range.
                If Trim(Format(DateAdd("yyyy", -y, Format(System.DateTime.Now, "yyyy-MM-dd")), "yyyyMMdd")) < Trim(.Eymd) Then
                    If MsgBox(.gubunName & " 은(는) " &
                 y & "년 이전자료만 파기할 수 있습니다.!!" & vbCrLf &
                 "그래도, 계속하시겠습니까?",
                 vbYesNo, "예 시 상 사 (주)") = vbNo Then
                        Exit Sub
                    End If
                End If
            End With

            ' The header row is inserted with Auto = 0. The real key is read back on the next
            ' line.
            edlTableinsert(myCon, "emrdeslist" & COMNAME, _listRecord, "test")
            '' ''emrdeslist에 insert된 autoNumber를 찾기위한 것으로.. 단지 insert후 바로 찾기때문에 반드시 나온다고 보면 된다.
            _listRecord.Auto = edlAutoSeek(myCon, "emrdeslist" & COMNAME, _listRecord.Ymd, _listRecord.Gubun, "test")
            Dim terms As Boolean
            ' Only codes that passed the earlier Select reach here, so each branch matches exactly
            ' one category. terms stays False if a routine finds no rows.
            Select Case Trim(_listRecord.Gubun)
                Case "00" ''차트

                    terms = desGubun00RecordSetting(_listRecord)
                Case "01" ''진료기록
                    terms = desGubun01RecordSetting(_listRecord)
                Case "02" ''의료영상
                    terms = desGubun02RecordSetting(_listRecord)
                Case "03" ''검사기록
                    terms = desGubun03RecordSetting(_listRecord)
                Case "04" ''진단서
                    terms = desGubun04RecordSetting(_listRecord)
                Case "10" ''간호기록
                    terms = desGubun10RecordSetting(_listRecord)
            End Select
            ' dataDisplay is called only when at least one sub row insert succeeded for this
            ' header.
            If terms = True Then
                ''화면 디스플레이
                dataDisplay(_listRecord)
            End If
        End With
    End Sub


    ''' <summary>
    ''' Drops and recreates both per-computer staging tables so that each search starts from empty
    ''' tables.
    ''' </summary>
    Private Sub tmpTableCreate()

        ' Errors in the existence checks, drops or creates are ignored, and execution moves on to
        ' the next step instead of raising.
        On Error Resume Next

        '' '' ''2018.08.28(화) 전체적인 설정으로 변환. Hanbang을 만들지 않는다.
        Dim SQL As String
        If TableExist(myCon, gDatabaseName, "test", "emrdeslist" & COMNAME) = True Then
            SQL = " DROP TABLE emrdeslist" & COMNAME & " "
            My_EXECUTE(myCon, SQL, "test")
        End If
        If TableExist(myCon, gDatabaseName, "test", "emrdessublist" & COMNAME) = True Then
            SQL = " DROP TABLE emrdessublist" & COMNAME & " "
            My_EXECUTE(myCon, SQL, "test")
        End If


        ' Both tables are created from the "emrdes" definition. The list and sublist tables are
        ' therefore built the same way, differing only in name.
        TableCreate(myCon, "emrdes", "test", "emrdeslist" & COMNAME)
        TableCreate(myCon, "emrdes", "test", "emrdessublist" & COMNAME)

        On Error GoTo 0
    End Sub

    ''=========================================================================================
    '' DES 00
    ''=========================================================================================
    Private Function desGubun00RecordSetting(edlR As emrDesListRecord) As Boolean
        Dim terms As Boolean

        '' terms 조건 만족하면 insert
        '' 파기 모듈





        '' desSub에 insert
        Dim desSub As New emrDesSubListRecord

        Bar.Value = 0

        Dim SQL As String
        '' 환자명부.
        SQL = " SELECT *  FROM wj "
        ' Filters on wj_lymd only, so a patient qualifies by the last date on record even if
        ' wj_fymd falls before Symd.
        SQL = SQL & " WHERE wj_lymd >= '" & edlR.Symd & "' "
        SQL = SQL & " AND wj_lymd <= '" & edlR.Eymd & "' "
        SQL = SQL & " ORDER BY wj_chart ASC "
        Dim ds As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        terms = False
        Dim i As Integer = 0
        Dim total As Integer
        For Each drs As DataRow In ds.Rows
            edslRecordClear(desSub)
            total = ds.Rows.Count
            i = i + 1

            With desSub
                .Auto = 0
                .edlAuto = edlR.Auto
                ' Appending "" turns a DBNull column value into an empty string before Trim.
                .Chart = Trim(drs.Item("wj_chart") & "")
                .Gubun = edlR.Gubun
                .Kind = "01"
                .Symd = Trim(drs.Item("wj_fymd") & "")
                .Eymd = Trim(drs.Item("wj_lymd") & "")
                .Count = 1
                .gubunName = edlR.gubunName
                .kindName = "환자명부"
                .databaseName = WSREC.DBDir
                .tableName = "wj"
                .Suname = Trim(drs.Item("wj_suname") & "")
                .Sex = Trim(drs.Item("wj_sex") & "")
                .birthDay = Trim(drs.Item("wj_birthday") & "")

                .Etc1 = ""
                .Etc2 = ""
                .Etc3 = ""
                .Etc4 = ""
                .Etc5 = ""

                ' SSymd and SEymd keep the searched range on each sub row, separate from the row's
                ' own Symd and Eymd.
                .SSymd = edlR.Symd
                .SEymd = edlR.Eymd

            End With
            If edslTableInsert(myCon, "emrdessublist" & COMNAME, desSub, "test") = True Then
                terms = True
            End If

            ' Progress is a percentage of rows processed. For example, with 3 rows, after the
            ' first row Bar gets 1 / 3 * 100 = 33.3, stored as 33.
            Bar.Value = i / total * 100
        Next
        ds = Nothing
        Return terms
    End Function


    ''=========================================================================================
    '' DES 01
    ''=========================================================================================
    Private Function desGubun01RecordSetting(edlR As emrDesListRecord) As Boolean
        Dim terms As Boolean

        '' terms 조건 만족하면 insert
        '' 파기 모듈
        For i As Integer = 0 To UBound(_gubunRecords(1).KindRecords)
            Select Case Trim(_gubunRecords(1).KindRecords(i).Kind)
                Case "01" ''진료
                    If jinryoDataSetting(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName) = True Then
                        terms = True
                    End If
                Case "02" ''경과
                    '' Jindan 에서 jr 가져오기
                    If jinryoToDesSub(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName, "progressnote") = True Then
                        terms = True
                    End If
                Case "03" ''상담
                    '' Jindan 에서 jr 가져오기
                    If jinryoToDesSub(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName, "progressnote") = True Then
                        terms = True
                    End If
                Case "04" ''처방전
                    '' Jindan 에서 jr 가져오기
                    If jinryoToDesSub(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName, "odr") = True Then
                        terms = True
                    End If
                Case "05" ''협의진료
                    If jinryoToDesSub(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName, "consult") = True Then
                        terms = True
                    End If
                Case "06" ''수술기록지
                    If historyDataSetting(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName) = True Then
                        terms = True
                    End If
                Case "07" ''수납내역
                    If sunapDataSetting(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName) = True Then
                        terms = True
                    End If

                Case "16" ''이력
                    ' Kind 16 uses the same scanner as kind 06, with the Hanbang flag set, so it
                    ' reads "hd" tables instead of "d" tables.
                    If historyDataSetting(edlR, _gubunRecords(1).KindRecords(i).Kind, _gubunRecords(1).KindRecords(i).kindName, True) = True Then
                        terms = True
                    End If

                Case Else

            End Select
        Next

        Return terms

    End Function


    ''' <summary>
    ''' Finds every distinct doctor_saup together with a flag set to '1' when doctor_kwamok compares
    ''' at or above '80' as a string. A saup with doctors on both sides of that value appears twice
    ''' and is scanned in both database families.
    ''' </summary>
    Private Function jinryoDataSetting(ByVal edlR As emrDesListRecord, ByVal kind As String, ByVal kindName As String) As Boolean

        Dim SQL As String

        '' 진료 데이터베이스가 여러개이기 때문에 여러개의 데이터베이스에서 찾아야한다.
        '' 의사 테이블에서 정보를 뽑아온다.
        SQL = " SELECT DISTINCT doctor_saup, IF ( doctor_kwamok >= '80', '1', '0' ) AS doctor_hanbang FROM doctor "
        SQL = SQL & " ORDER BY doctor_saup ASC "
        Dim ds As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim dbname As String
        Dim Saup As String
        Dim HanBang As String
        Dim terms As Boolean

        terms = False
        For Each drs As DataRow In ds.Rows

            Saup = Trim(drs.Item("doctor_saup") & "")
            HanBang = Trim(drs.Item("doctor_hanbang") & "")

            ' The kind and kindName arguments are replaced here for each row: flagged rows use
            ' entry 11 and the MisDir prefix, and others use entry 1 and the JinryoDir prefix. The
            ' database name is the prefix followed by the saup value.
            If Trim(HanBang) = "1" Then
                dbname = WSREC.MisDir & Saup
                kind = _gubunRecords(1).KindRecords(11).Kind
                kindName = _gubunRecords(1).KindRecords(11).kindName
            Else
                dbname = WSREC.JinryoDir & Saup
                kind = _gubunRecords(1).KindRecords(1).Kind
                kindName = _gubunRecords(1).KindRecords(1).kindName
            End If
            If jinryoDatabaseCheck(edlR, dbname, Saup, kind, kindName, HanBang = "1") = True Then
                terms = True
            End If
        Next
        ds = Nothing
        Return terms
    End Function
    ''
    Private Function jinryoDatabaseCheck(ByVal edlR As emrDesListRecord, ByVal dbName As String,
                                         ByVal Saup As String, ByVal Kind As String, ByVal kindName As String,
                                         Optional ByVal Hanbang As Boolean = False) As Boolean

        ' LIKE 'jr%' also matches any other table starting with jr. The month filter below
        ' compares whatever characters sit in positions 3 to 8.
        Dim SQL As String = "SHOW TABLES FROM " & dbName & " LIKE 'jr%' "
        Dim ds As DataTable = My_SELECT(myCon, SQL, dbName)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim jrTbl As String
        Dim terms As Boolean
        terms = False
        For Each drs As DataRow In ds.Rows
            jrTbl = Trim(drs.Item(0) & "")
            ' For a name like jrYYYYMM, characters 3 to 8 are YYYYMM and are compared with the
            ' first six characters (yyyyMM) of Symd and Eymd. This keeps every table whose month
            ' touches the range, including partial first and last months.
            If Mid(jrTbl, 3, 6) < Microsoft.VisualBasic.Left(edlR.Symd, 6) Or
                Mid(jrTbl, 3, 6) > Microsoft.VisualBasic.Left(edlR.Eymd, 6) Then
                Continue For
            End If
            Dim checkMode As String = "jinryo"
            If Hanbang = True Then
                checkMode = "hjinryo"
            End If
            ' checkMode selects the jinryo or hjinryo definition when TableExist reports the table
            ' as missing with its last argument False.
            If TableExist(myCon, checkMode, dbName, jrTbl, False) = False Then
                TableCreate(myCon, checkMode, dbName, jrTbl)
            End If
            If jrTodesSub(edlR, dbName, jrTbl, Kind, kindName) = True Then
                terms = True
            End If
        Next
        ds = Nothing
        Return terms
    End Function

    ''' <summary>
    ''' Groups one jr table by chart. Each patient gets one sub row holding the number of rows and
    ''' the first and last jr_ymd within the searched range.
    ''' </summary>
    Private Function jrTodesSub(ByVal edlR As emrDesListRecord, ByVal dbName As String, ByVal jrTbl As String,
                                ByVal Kind As String, ByVal KindName As String) As Boolean
        Dim desSub As New emrDesSubListRecord
        Dim SQL As String

        '' 해당 jr에서 chart를 뽑아온다.
        SQL = " SELECT jr_chart, COUNT(*) as jr_count, Min(jr_ymd) as jr_symd, Max(jr_ymd) as jr_eymd FROM " & jrTbl & " "
        ' The day-level filter is applied here, because the table-level filter in
        ' jinryoDatabaseCheck works only to month precision.
        SQL = SQL & " WHERE jr_ymd >= '" & edlR.Symd & "' AND jr_ymd <= '" & edlR.Eymd & "' "
        SQL = SQL & " GROUP BY jr_chart "
        SQL = SQL & " ORDER BY jr_chart "
        Dim ds As DataTable = My_SELECT(myCon, SQL, dbName)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim terms As Boolean
        terms = False
        Dim i As Integer
        Dim total As Integer
        i = 0
        total = ds.Rows.Count
        ' The bar restarts at 0 for every table scanned, so during a multi-table run it shows
        ' progress within the current table only.
        Bar.Value = 0

        For Each drs As DataRow In ds.Rows
            ' Lets the form process pending messages between inserts so the bar repaints during
            ' long scans.
            Application.DoEvents()

            i = i + 1

            edslRecordClear(desSub)


            With desSub
                .Auto = 0
                .edlAuto = edlR.Auto
                .Chart = Trim(drs.Item("jr_chart") & "")
                .Gubun = edlR.Gubun
                .Kind = Kind

                .Symd = Trim(drs.Item("jr_symd") & "")
                .Eymd = Trim(drs.Item("jr_eymd") & "")
                .Count = drs.Item("jr_count")

                .gubunName = edlR.gubunName
                .kindName = KindName
                .tableName = jrTbl
                ' Only the chart number identifies the patient in jr rows. The name comes from
                ' wjSunameSeek, which also receives the record's Sex and birthDay fields.
                .Suname = wjSunameSeek(.Chart, .Sex, .birthDay)

                .Etc1 = ""
                .Etc2 = ""
                .Etc3 = ""
                .Etc4 = ""
                .Etc5 = ""

                .SSymd = edlR.Symd
                .SEymd = edlR.Eymd

            End With
            If edslTableInsert(myCon, "emrdessublist" & COMNAME, desSub, "test") = True Then
                terms = True
            End If

            Bar.Value = i / total * 100
        Next
        Return terms
    End Function

    ''------------------------------------------------------------------------------------------------
    '' 2018.04.24(화) 수술기록지 등을 파기하지 못하였다. 여기에서 파기하도록 한다.

    Private Function historyDataSetting(ByVal edlR As emrDesListRecord, ByVal Kind As String,
                                       ByVal kindName As String, Optional ByVal Hanbang As Boolean = False) As Boolean

        Dim checkMode As String = IIf(Hanbang = True, "hd", "d")
        ' The schema name is fixed in the filter, even though the query runs against the
        ' WSREC.DBDir database.
        Dim SQL As String = " SELECT table_name as Tables_in_cs2002 FROM information_schema.tables "
        SQL = SQL & " WHERE table_schema = 'cs2002' AND table_name LIKE '" & checkMode & "%' ORDER BY table_name ASC "
        Dim ds As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim terms As Boolean
        terms = False

        Dim ddTbl As String
        For Each drs As DataRow In ds.Rows
            Application.DoEvents()
            ddTbl = Trim(drs.Item(0) & "")

            If Hanbang = True Then
                ' Only names of the form prefix plus exactly eight digits pass: "hd" + 8 = 10
                ' characters, "d" + 8 = 9 characters. Other tables matching the LIKE pattern, such
                ' as "d" followed by letters, are skipped. Unlike the jr and sn scanners, tables
                ' are not pre-filtered by their date part; ddToDesSub's WHERE clause does all the
                ' range filtering.
                If Not (Len(ddTbl) = 10 And IsNumeric(Mid(ddTbl, 3, 8))) Then
                    Continue For
                End If
            Else
                If Not (Len(ddTbl) = 9 And IsNumeric(Mid(ddTbl, 2, 8))) Then
                    Continue For
                End If
            End If
            If ddToDesSub(edlR, ddTbl, Kind, kindName) = True Then
                terms = True
            End If
        Next
        ds = Nothing
        Return terms
    End Function

    ''' <summary>
    ''' Same grouping as jrTodesSub but on dd columns. It always reads from the WSREC.DBDir
    ''' database, and it produces one sub row per chart with the row count and the min and max
    ''' dd_ymd in the range.
    ''' </summary>
    Private Function ddToDesSub(ByVal edlR As emrDesListRecord, ByVal ddTbl As String,
                              ByVal Kind As String, ByVal kindName As String) As Boolean

        Dim desSub As New emrDesSubListRecord
        Dim SQL As String

        SQL = " SELECT dd_chart, COUNT(*) AS dd_count, MIN(dd_ymd) AS dd_symd, MAX(dd_ymd) AS dd_eymd FROM " & ddTbl & " "
        SQL = SQL & " WHERE dd_ymd >= '" & edlR.Symd & "' "
        SQL = SQL & " AND dd_ymd <= '" & edlR.Eymd & "' "
        SQL = SQL & " GROUP BY dd_chart "
        ' No ORDER BY is given, so the order in which sub rows are inserted follows whatever order
        ' the server returns the groups in.
        Dim ds As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim terms As Boolean
        terms = False
        Dim i As Integer
        Dim total As Integer

        i = 0
        total = ds.Rows.Count
        Bar.Value = 0

        For Each drs As DataRow In ds.Rows
            i = i + 1

            edslRecordClear(desSub)
            With desSub
                .Auto = 0
                .edlAuto = edlR.Auto
                .Chart = Trim(drs.Item("dd_chart") & "")
                .Gubun = edlR.Gubun
                .Kind = Kind

                .Symd = Trim(drs.Item("dd_symd") & "")
                .Eymd = Trim(drs.Item("dd_eymd") & "")
                .Count = drs.Item("dd_count")

                .gubunName = edlR.gubunName
                .kindName = kindName
                .tableName = ddTbl
                .Suname = wjSunameSeek(.Chart, .Sex, .birthDay)

                .Etc1 = ""
                .Etc2 = ""
                .Etc3 = ""
                .Etc4 = ""
                .Etc5 = ""

                .SSymd = edlR.Symd
                .SEymd = edlR.Eymd

            End With
            If edslTableInsert(myCon, "emrdessublist" & COMNAME, desSub, "test") = True Then
                terms = True
            End If

            Bar.Value = i / total * 100
        Next
        ds = Nothing
        Return terms
    End Function

    ''' <summary>
    ''' Scans yearly sn tables in the cs2002 schema, keeps those whose year lies within the years of
    ''' the range, and hands each one to snToDesSub.
    ''' </summary>
    Private Function sunapDataSetting(ByVal edlR As emrDesListRecord, ByVal Kind As String, ByVal kindName As String) As Boolean

        Dim SQL As String = " SELECT table_name as Tables_in_cs2002 FROM information_schema.tables "
        SQL = SQL & " WHERE table_schema = 'cs2002' AND table_name LIKE 'sn%' ORDER BY table_name asc "
        Dim ds As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If ds.Rows.Count = 0 Then
            ds = Nothing
            Return False
        End If

        Dim terms As Boolean
        terms = False

        Dim snTbl As String
        Dim yyyy As String
        For Each drs As DataRow In ds.Rows
            Application.DoEvents()
            snTbl = Trim(drs.Item(0) & "")

            ' These four characters are compared with the first four characters (the year) of the
            ' start and end dates. For example, sn2019 is kept for 20180101–20201231.
            yyyy = Mid(snTbl, 3, 4) '' 2019.08.08(목) 환자명부테이블과 동일-_-
            ' Requires exactly "sn" plus four digits. Names that are longer or not numeric are
            ' skipped before the year comparison.
            If Not (Len(snTbl) = 6 And IsNumeric(yyyy)) Then
                Continue For
            End If
            If Trim(yyyy) < Microsoft.VisualBasic.Left(edlR.Symd, 4) Or Trim(yyyy) > Microsoft.VisualBasic.Left(edlR.Eymd, 4) Then
                Continue For
            End If

            If snToDesSub(edlR, snTbl, Kind, kindName) = True Then
                terms = True
            End If

        Next
        ds = Nothing
        Return terms
    End Function
End Class
