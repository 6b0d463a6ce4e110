' Builds the per-patient rows of the emrdessublist table from date-range summaries of clinical
' tables. Each builder runs one grouped SELECT for the edlR date range and gets one row per chart,
' with its record count and its first and last dates. It fills a single reused
' emrDesSubListRecord, adds the patient name from wjSunameSeek, and inserts the row when the chart
' is not blank. desGubun02RecordSetting maps each configured kind code of _gubunRecords(2) to a gd
' or hgd table and calls gdToDesSub. Every builder drives the shared Bar progress control and
' calls DoEvents per row, and returns True when at least one insert succeeded.
Option Strict Off
Option Explicit On

Imports pelnodexModCommon.modCommon
Imports MySql.Data.MySqlClient

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Summarises the table named by snTbl, which goes into the FROM clause as given, so it must be
    ''' a plain table name; only the two dates are escaped. An empty result skips the loop and
    ''' returns False with Bar at 0. Unlike the other builders, it does not set databaseName on the
    ''' record.
    ''' </summary>
    Private Function snToDesSub(ByVal edlR As emrDesListRecord, ByVal snTbl As String, ByVal Kind As String, ByVal kindName As String) As Boolean
        Dim mySql As String
        Dim myRs As DataTable
        Dim sRet As Boolean
        Dim tCnt As Integer
        Dim myCnt As Integer

        Dim edslR As New emrDesSubListRecord

        ' Grouping by chart gives one output row per patient; for example, three rows for one
        ' chart with sn_ymd values A < B < C yield sn_count 3, sn_symd A and sn_eymd C.
        mySql = " SELECT sn_chart, COUNT(*) AS sn_count, MIN(sn_ymd) AS sn_symd, MAX(sn_ymd) AS sn_eymd FROM " & snTbl & " "
        ' The dates are compared as strings with inclusive bounds, so Symd, Eymd and the stored
        ' sn_ymd values must share one format that sorts in date order.
        mySql = mySql & " WHERE sn_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
        mySql = mySql & " AND sn_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
        mySql = mySql & " GROUP BY sn_chart "

        myRs = My_SELECT(myCon, mySql, WSREC.DBDir)
        sRet = False

        tCnt = 0
        myCnt = myRs.Rows.Count
        Bar.Value = 0
        For Each myRow As DataRow In myRs.Rows
            System.Windows.Forms.Application.DoEvents()

            tCnt = tCnt + 1
            ' The same record object is reused for every row, so it is passed to edslRecordClear
            ' and then refilled before each insert.
            edslRecordClear(edslR)
            edslR.Auto = 0
            edslR.edlAuto = edlR.Auto
            edslR.Chart = Trim(myRow("sn_chart") & "")
            edslR.Gubun = edlR.Gubun
            edslR.Kind = Kind
            edslR.Symd = Trim(myRow("sn_symd") & "")
            edslR.Eymd = Trim(myRow("sn_eymd") & "")
            ' With Option Strict Off, the COUNT value, held as an Object in the DataRow, is
            ' converted implicitly on assignment.
            edslR.Count = myRow("sn_count")
            edslR.gubunName = edlR.gubunName
            edslR.kindName = kindName
            edslR.tableName = snTbl
            ' Chart must be set before this call because it is the first argument of the lookup.
            edslR.Suname = wjSunameSeek(edslR.Chart, edslR.Sex, edslR.birthDay)
            edslR.Etc1 = ""
            edslR.Etc2 = ""
            edslR.Etc3 = ""

            edslR.Etc4 = ""
            edslR.Etc5 = ""

            ' SSymd and SEymd keep the requested range, while Symd and Eymd hold the first and
            ' last dates actually found for this chart within it.
            edslR.SSymd = edlR.Symd
            edslR.SEymd = edlR.Eymd

            ' A blank or null chart cannot be matched to a patient, and destroying it would
            ' clear every patient in the range, so no row is written for it, as in the other
            ' two builders.
            If Trim(edslR.Chart) <> "" Then
                ' A failed insert only leaves sRet unchanged and the loop goes on; sRet becomes
                ' True once any single row is written.
                If edslTableInsert(myCon, "emrdessublist" & COMNAME, edslR, "test") = True Then
                    sRet = True
                End If
            End If

            ' The / operator divides as Double, so 3 of 4 rows gives 75 and the last row gives
            ' 100; myCnt cannot be zero here because the loop runs only when rows exist.
            Bar.Value = (tCnt / myCnt) * 100
        Next

        myRs = Nothing

        snToDesSub = sRet
    End Function

    ''' <summary>
    ''' The kind code chooses the source: "02" and "03" read progressnote rows with prog_gubun A and
    ''' B, "04" reads odr and "05" reads consult. Any other code returns False before querying.
    ''' tableName is not used in the SQL and is only stored on each record.
    ''' </summary>
    Private Function jinryoToDesSub(ByVal edlR As emrDesListRecord, ByVal kind As String, ByVal kindName As String, ByVal tableName As String) As Boolean
        Dim mySql As String = ""
        Dim myRs As DataTable
        Dim stCnt As Integer
        Dim stMax As Integer
        Dim sRet As Boolean

        Dim edslR As New emrDesSubListRecord

        stCnt = 0
        stMax = 0

        Bar.Value = 0
        ' Bar is reset before the kind is checked, so an unknown kind also leaves the bar at 0.
        Select Case Trim(kind)
            Case "02"
                ' Each query aliases its columns to chart, count, symd and eymd, so the one loop
                ' below can read all four sources by the same names.
                mySql = " SELECT prog_chart AS chart, COUNT(*) AS count, MIN(prog_ymd) AS symd, MAX(prog_ymd) AS eymd FROM progressnote "
                mySql = mySql & " WHERE prog_gubun = 'A' "
                mySql = mySql & " AND prog_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
                mySql = mySql & " AND prog_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
                mySql = mySql & " GROUP BY prog_chart "

            Case "03"
                mySql = " SELECT prog_chart AS chart, COUNT(*) AS count, MIN(prog_ymd) AS symd, MAX(prog_ymd) AS eymd FROM progressnote "
                mySql = mySql & " WHERE prog_gubun = 'B' "
                mySql = mySql & " AND prog_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
                mySql = mySql & " AND prog_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
                mySql = mySql & " GROUP BY prog_chart "

            Case "04"
                mySql = " SELECT or_chart AS chart, COUNT(*) AS count, MIN(or_ymd) AS symd, MAX(or_ymd) AS eymd FROM odr "
                mySql = mySql & " WHERE or_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
                mySql = mySql & " AND or_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
                mySql = mySql & " GROUP BY or_chart "

            Case "05"
                mySql = " SELECT con_chart AS chart, COUNT(*) AS count, MIN(con_ymd) AS symd, MAX(con_ymd) AS eymd FROM consult "
                mySql = mySql & " WHERE con_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
                mySql = mySql & " AND con_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
                mySql = mySql & " GROUP BY con_chart "

            Case Else
                Return False
        End Select

        myRs = My_SELECT(myCon, mySql, WSREC.DBDir)
        ' An empty result returns False at once, without running the loop or moving the bar.
        If myRs.Rows.Count = 0 Then
            myRs = Nothing
            jinryoToDesSub = False
            Exit Function
        End If

        sRet = False

        stCnt = 0
        stMax = myRs.Rows.Count
        For Each myRow As DataRow In myRs.Rows
            System.Windows.Forms.Application.DoEvents()

            stCnt = stCnt + 1

            edslRecordClear(edslR)
            edslR.Auto = 0
            edslR.edlAuto = edlR.Auto
            ' "Chart" reads the column aliased chart because a DataRow column lookup by name falls
            ' back to a case-insensitive match.
            edslR.Chart = Trim(myRow("Chart") & "")
            edslR.Gubun = edlR.Gubun
            edslR.Kind = kind
            edslR.Symd = Trim(myRow("symd") & "")
            edslR.Eymd = Trim(myRow("eymd") & "")
            edslR.Count = myRow("Count")
            edslR.gubunName = edlR.gubunName
            edslR.kindName = kindName
            edslR.databaseName = WSREC.DBDir
            edslR.tableName = tableName

            edslR.Suname = wjSunameSeek(edslR.Chart, edslR.Sex, edslR.birthDay)

            edslR.Etc1 = ""
            edslR.Etc2 = ""
            edslR.Etc3 = ""

            edslR.Etc4 = ""
            edslR.Etc5 = ""

            edslR.SSymd = edlR.Symd
            edslR.SEymd = edlR.Eymd

            ' A blank chart cannot be tied to a patient, so such a group is skipped, as in the
            ' other builders.
            If Trim(edslR.Chart) <> "" Then
                If edslTableInsert(myCon, "emrdessublist" & COMNAME, edslR, "test") = True Then
                    sRet = True
                End If
            End If

            ' Same percentage as in snToDesSub: stCnt over stMax, evaluated as Double.
            Bar.Value = (stCnt / stMax) * 100
        Next

        myRs = Nothing

        jinryoToDesSub = sRet
    End Function
    ''' <summary>
    ''' Walks every configured kind of the gubun-2 record and maps each code to a fixed table: 10
    ''' gd01, 16 hgd01, 20 gd02, 30 gd03, 36 hgd03, 40 gd04, 46 hgd02, 50 gd05, 90 gd09. Missing
    ''' tables are skipped through TableExist, so they raise no query error. No kind stops the loop,
    ''' and the result is True if any call to gdToDesSub wrote a row.
    ''' </summary>
    Private Function desGubun02RecordSetting(ByVal edlR As emrDesListRecord) As Boolean
        Dim jIdx As Integer
        Dim gdFlag As Boolean = False

        ' When KindRecords is an empty array, UBound gives -1, the loop body never runs and False
        ' is returned.
        For jIdx = 0 To UBound(_gubunRecords(2).KindRecords)
            Select Case Trim(_gubunRecords(2).KindRecords(jIdx).Kind)
                Case "10"
                    If TableExist(myCon, "", WSREC.DBDir, "gd01", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd01") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "16"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd01", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "hgd01") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "17"

                Case "20"
                    If TableExist(myCon, "", WSREC.DBDir, "gd02", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd02") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "30"
                    If TableExist(myCon, "", WSREC.DBDir, "gd03", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd03") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "36"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd03", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "hgd03") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "40"
                    If TableExist(myCon, "", WSREC.DBDir, "gd04", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd04") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "46"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd02", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "hgd02") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "50"
                    If TableExist(myCon, "", WSREC.DBDir, "gd05", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd05") = True Then
                            gdFlag = True
                        End If
                    End If
                Case "90"
                    If TableExist(myCon, "", WSREC.DBDir, "gd09", False) = True Then
                        If gdToDesSub(edlR, _gubunRecords(2).KindRecords(jIdx).Kind, _gubunRecords(2).KindRecords(jIdx).kindName, "gd09") = True Then
                            gdFlag = True
                        End If
                    End If
            End Select
        Next

        desGubun02RecordSetting = gdFlag
    End Function

    ''' <summary>
    ''' Repeats the summary for one gd or hgd table, which must have gd_chart and gd_ymd columns.
    ''' The table name goes into the FROM clause as given; desGubun02RecordSetting passes only fixed
    ''' names.
    ''' </summary>
    Private Function gdToDesSub(ByVal edlR As emrDesListRecord, ByVal Kind As String, ByVal kindName As String, ByVal tableName As String) As Boolean
        Dim mySql As String
        Dim myRs As DataTable
        Dim stCnt As Integer
        Dim stMax As Integer
        Dim sRet As Boolean

        Dim edslR As New emrDesSubListRecord

        stCnt = 0
        stMax = 0

        Bar.Value = 0
        Select Case Trim(Kind)
            ' These codes fall through to the query; any other code returns False before touching
            ' the database.
            Case "10", "16", "20", "30", "36", "40", "46", "50", "90"

            Case Else
                gdToDesSub = False
                Exit Function
        End Select

        ' Aliases match those in jinryoToDesSub, so the loop below reads chart, count, symd and
        ' eymd by the same names.
        mySql = " SELECT gd_chart AS chart, COUNT(*) AS count, MIN(gd_ymd) AS symd, MAX(gd_ymd) AS eymd FROM " & tableName & " "

        mySql = mySql & " WHERE gd_ymd >= '" & MySqlHelper.EscapeString(edlR.Symd & "") & "' "
        mySql = mySql & " AND gd_ymd <= '" & MySqlHelper.EscapeString(edlR.Eymd & "") & "' "
        mySql = mySql & " GROUP BY gd_chart "

        myRs = My_SELECT(myCon, mySql, WSREC.DBDir)
        ' With no rows in the range, the function returns False and the progress bar stays at 0.
        If myRs.Rows.Count = 0 Then
            myRs = Nothing
            gdToDesSub = False
            Exit Function
        End If

        sRet = False

        stCnt = 0
        stMax = myRs.Rows.Count

        For Each myRow As DataRow In myRs.Rows

            System.Windows.Forms.Application.DoEvents()

            stCnt = stCnt + 1
            edslRecordClear(edslR)
            edslR.Auto = 0
            edslR.edlAuto = edlR.Auto
            edslR.Chart = Trim(myRow("Chart") & "")
            edslR.Gubun = edlR.Gubun
            edslR.Kind = Kind
            edslR.Symd = Trim(myRow("symd") & "")
            edslR.Eymd = Trim(myRow("eymd") & "")
            edslR.Count = myRow("Count")
            edslR.gubunName = edlR.gubunName
            edslR.kindName = kindName
            ' databaseName and tableName record where this summary came from.
            edslR.databaseName = WSREC.DBDir
            edslR.tableName = tableName

            edslR.Suname = wjSunameSeek(edslR.Chart, edslR.Sex, edslR.birthDay)

            edslR.Etc1 = ""
            edslR.Etc2 = ""
            edslR.Etc3 = ""

            edslR.Etc4 = ""
            edslR.Etc5 = ""

            edslR.SSymd = edlR.Symd
            edslR.SEymd = edlR.Eymd

            ' Rows with a blank chart are not written.
            If Trim(edslR.Chart) <> "" Then
                If edslTableInsert(myCon, "emrdessublist" & COMNAME, edslR, "test") = True Then
                    sRet = True
                End If
            End If

            ' The bar runs from 0 to 100 for this table alone and is reset by the next builder
            ' call.
            Bar.Value = (stCnt / stMax) * 100
        Next

        myRs = Nothing

        gdToDesSub = sRet
    End Function

End Class
