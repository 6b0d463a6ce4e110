' Deletes records whose dates fall between Symd and Eymd, optionally limited to one chart, from
' many tables and databases. desGubun01Destruction walks the kind codes in _gubunRecords(1). For
' each code it either runs a DELETE itself or hands off to a helper. jinryoDataDestruction picks
' one database per doctor_saup and passes each to jinryoDatabaseDestruction, which clears
' month-suffixed table families. historyDataDestruction and sunapDataDestruction find tables in
' the cs2002 schema by name prefix; the latter calls snSubTableDestruction to remove child rows
' before their parent sn rows. Every query goes through the shared myCon connection, and every
' date test compares text, so Symd and Eymd must use the same text form as the stored dates.
Imports pelnodexModCommon.modCommon


Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Returns True once any handled kind succeeds and never resets it to False, so one success is
    ''' enough. The result stays False when no code matches or every helper reports False.
    ''' </summary>
    Private Function desGubun01Destruction(ByVal Symd As String _
                                            , ByVal Eymd As String _
                                            , Optional ByVal Chart As String = "") As Boolean
        Dim Sql As String

        ' Only slot 1 of _gubunRecords is read, and UBound gives the last index, so the loop
        ' covers every entry from 0 to that index inclusive.
        Dim bCnt As Integer = UBound(_gubunRecords(1).KindRecords)


        For gCnt As Integer = 0 To bCnt
            ' Kind is trimmed so that a padded code such as "01 " still matches its Case.
            Dim gbn As String = Trim(_gubunRecords(1).KindRecords(gCnt).Kind)

            Select Case gbn
                Case "01", "11"                 '진료기록
                    ' The flag is set only when the helper reports success; a False from it leaves
                    ' any earlier True in place.
                    If jinryoDataDestruction(Symd, Eymd, Chart) = True Then
                        desGubun01Destruction = True
                    End If

                Case "02", "12"                 '진행기록
                    ' This branch and the next both clear progressnote and differ only in
                    ' prog_gubun, 'A' here and 'B' there; both ends of the date range are
                    ' inclusive.
                    Sql = " DELETE FROM progressnote "
                    Sql = Sql & " WHERE prog_gubun = 'A' "
                    Sql = Sql & " AND prog_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND prog_ymd <= '" & EscapeSqlValue(Eymd) & "'"
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND prog_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    ' The outcome of My_EXECUTE is not checked, so the direct-delete branches set
                    ' the result True whenever they are reached.
                    My_EXECUTE(myCon, Sql, WSREC.DBDir)
                    desGubun01Destruction = True

                Case "03", "13"                 '간호기록
                    Sql = " DELETE FROM progressnote "
                    Sql = Sql & " WHERE prog_gubun = 'B' "
                    Sql = Sql & " AND prog_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND prog_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND prog_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, WSREC.DBDir)
                    desGubun01Destruction = True

                ' Unlike the first three kinds, codes 04 and 05 have no paired second code.
                Case "04"                       '처방기록
                    Sql = " DELETE FROM odr "
                    Sql = Sql & " WHERE or_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND or_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND or_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, WSREC.DBDir)
                    desGubun01Destruction = True

                Case "05"                       '협진기록
                    Sql = " DELETE FROM consult "
                    Sql = Sql & " WHERE con_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND con_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND con_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, WSREC.DBDir)
                    desGubun01Destruction = True

                Case "06"                       '병력기록
                    ' Kinds 06 and 16 share historyDataDestruction; the last argument chooses
                    ' between the "d" and "hd" table families.
                    If historyDataDestruction(Symd, Eymd, Chart, False) = True Then
                        desGubun01Destruction = True
                    End If

                Case "07"                       '심사기록
                    If sunapDataDestruction(Symd, Eymd, Chart) = True Then
                        desGubun01Destruction = True
                    End If

                Case "16"                       '통합기록
                    If historyDataDestruction(Symd, Eymd, Chart, True) = True Then
                        desGubun01Destruction = True
                    End If
            End Select

        Next
    End Function

    ''' <summary>
    ''' Returns False only when the doctor query yields no rows; otherwise returns True if at least
    ''' one per-database call returned True.
    ''' </summary>
    Private Function jinryoDataDestruction(ByVal Symd As String _
                                            , ByVal Eymd As String _
                                            , Optional ByVal Chart As String = "") As Boolean
        Dim Sql As String

        ' DISTINCT applies to the pair, so a saup with doctors on both sides of the '80' cut gives
        ' two rows, and both of its databases get processed.
        Sql = " SELECT DISTINCT doctor_saup, IF ( doctor_kwamok >= '80', '1', '0' ) AS doctor_hanbang FROM doctor "
        Sql = Sql & " ORDER BY doctor_saup ASC "
        Dim dt As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)

        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return False
        End If

        Dim dbn As String
        Dim psaup As String
        Dim hanbang As String
        Dim bResult As Boolean

        For Each r As DataRow In dt.Rows
            psaup = Trim(r.Item("doctor_saup") & "")
            hanbang = Trim(r.Item("doctor_hanbang") & "")
            If Trim(hanbang) = "1" Then
                ' The database name is a directory prefix plus the saup value; for example saup
                ' "01" with hanbang "1" gives WSREC.MisDir & "01".
                dbn = WSREC.MisDir & psaup
            Else
                dbn = WSREC.JinryoDir & psaup
            End If

            If jinryoDatabaseDestruction(Symd, Eymd, dbn, psaup, hanbang = "1", Chart) = True Then
                bResult = True
            End If
        Next
        dt = Nothing
        Return bResult
    End Function

    ''' <summary>
    ''' Lists the jr tables in dbName and keeps those whose six-character suffix falls between the
    ''' first six characters of Symd and Eymd. For each kept month it builds the sibling table names
    ''' from that suffix and deletes from each one that exists. Returns False only when there are no
    ''' jr tables; otherwise returns True.
    ''' </summary>
    Private Function jinryoDatabaseDestruction(ByVal Symd As String _
                                                , ByVal Eymd As String _
                                                , ByVal dbName As String _
                                                , ByVal Saup As String _
                                                , Optional ByVal Hanbang As Boolean = False _
                                                , Optional ByVal Chart As String = "") As Boolean
        Dim Sql As String
        Dim jnTbl As String = ""
        Dim jcTbl As String = ""
        Dim jsTbl As String = ""
        Dim jyTbl As String = ""
        Dim jiTbl As String = ""
        Dim kbTbl As String = ""
        Dim syTbl As String = ""
        Dim jnKey As String = ""
        Dim jcKey As String = ""
        Dim jsKey As String = ""
        Dim jyKey As String = ""
        Dim kbKey As String = ""
        Dim hkTbl As String = ""
        Dim jrTbl As String = ""

        ' The bar is reset for each database, so it shows progress through the current database
        ' only.
        Bar.Value = 0

        Sql = " SHOW TABLES FROM " & dbName & " LIKE 'jr%' "

        Dim dt As DataTable = My_SELECT(myCon, Sql, dbName)
        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return False
        End If
        Dim cnt As Integer
        Dim totCnt As Integer
        For Each r As DataRow In dt.Rows
            Application.DoEvents()
            cnt = cnt + 1
            ' totCnt counts every jr table, including those the month test skips, so skipped
            ' tables still move the bar.
            totCnt = dt.Rows.Count
            jrTbl = Trim(r(0) & "")
            ' Worked example: Symd "20230115" and Eymd "20230310" give bounds "202301" and
            ' "202303", so jr202302 is processed and jr202304 is skipped. The text comparison
            ' holds only while the suffixes are fixed-width digits.
            If Not (Microsoft.VisualBasic.Right(jrTbl, 6) < Microsoft.VisualBasic.Left(Symd, 6) _
                    Or Microsoft.VisualBasic.Right(jrTbl, 6) > Microsoft.VisualBasic.Left(Eymd, 6)) Then
                ' From jr202302, vf is "202302", which yields jn202302, cjn202302, cjr202302 and
                ' the other names below.
                Dim vf As String = Microsoft.VisualBasic.Right(jrTbl, 6)
                hkTbl = "cjr" & vf
                jnKey = "cjn" & vf
                jcKey = "cjc" & vf
                jsKey = "cjs" & vf
                jyKey = "cjy" & vf
                kbKey = "ckb" & vf

                jnTbl = "jn" & vf
                jcTbl = "jc" & vf
                jsTbl = "js" & vf
                jyTbl = "jy" & vf
                jiTbl = "ji" & vf
                kbTbl = "kb" & vf
                syTbl = "sy" & vf
                ' This handler stays active for the rest of the method, so a failing TableExist or
                ' My_EXECUTE is passed over and the next table is tried.
                On Error Resume Next
                If TableExist(myCon, "", dbName, jnTbl, False) = True Then
                    ' The jn delete has no date condition: with a chart it removes that chart's
                    ' rows, and without one it empties the whole month table chosen by the suffix.
                    Sql = " DELETE FROM " & jnTbl & " "
                    If Trim(Chart) <> "" Then Sql = Sql & " WHERE jn_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jcTbl, False) = True Then
                    Sql = " DELETE FROM " & jcTbl & " "
                    ' The other tables filter on their own _ymd column over the full Symd..Eymd
                    ' range, so edge months are cleared only in part; with Symd 20230115, a
                    ' jc202301 row dated 20230110 stays.
                    Sql = Sql & " WHERE jc_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jc_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND jc_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jsTbl, False) = True Then
                    Sql = " DELETE FROM " & jsTbl & " "
                    Sql = Sql & " WHERE js_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND js_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND js_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jyTbl, False) = True Then
                    Sql = " DELETE FROM " & jyTbl & " "
                    Sql = Sql & " WHERE jy_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jy_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND jy_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, kbTbl, False) = True Then
                    Sql = " DELETE FROM " & kbTbl & " "
                    Sql = Sql & " WHERE kb_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND kb_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND kb_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jiTbl, False) = True Then
                    Sql = " DELETE FROM " & jiTbl & " "
                    Sql = Sql & " WHERE ji_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND ji_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND ji_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, syTbl, False) = True Then
                    Sql = " DELETE FROM " & syTbl & " "
                    Sql = Sql & " WHERE sy_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND sy_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND sy_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, dbName)
                End If


                ' jrTbl holds the jr table name from SHOW TABLES. It is cleared after the
                ' other tables of the same month.
                If TableExist(myCon, "", dbName, jrTbl, False) = True Then
                    Sql = " DELETE FROM " & jrTbl & " "
                    Sql = Sql & " WHERE jr_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jr_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then
                        Sql = Sql & " AND jr_chart = '" & EscapeSqlValue(Chart) & "' "
                    End If
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                ' The c-prefixed tables use the same column prefixes as their plain counterparts
                ' (jn_chart, jc_ymd and so on), so the same filters are reused for them.
                If TableExist(myCon, "", dbName, jnKey, False) = True Then
                    Sql = " DELETE FROM " & jnKey & " "
                    If Trim(Chart) <> "" Then Sql = Sql & " WHERE jn_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jcKey, False) = True Then
                    Sql = " DELETE FROM " & jcKey & " "
                    Sql = Sql & " WHERE jc_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jc_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND jc_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jsKey, False) = True Then
                    Sql = " DELETE FROM " & jsKey & " "
                    Sql = Sql & " WHERE js_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND js_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND js_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, jyKey, False) = True Then
                    Sql = " DELETE FROM " & jyKey & " "
                    Sql = Sql & " WHERE jy_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jy_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND jy_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                If TableExist(myCon, "", dbName, kbKey, False) = True Then
                    Sql = " DELETE FROM " & kbKey & " "
                    Sql = Sql & " WHERE kb_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND kb_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND kb_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If

                ' hkTbl is built as "cjr" plus the suffix and is filtered on jr_ columns; it is
                ' the last table cleared for each month.
                If TableExist(myCon, "", dbName, hkTbl, False) = True Then
                    Sql = " DELETE FROM " & hkTbl & " "
                    Sql = Sql & " WHERE jr_ymd >= '" & EscapeSqlValue(Symd) & "' "
                    Sql = Sql & " AND jr_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                    If Trim(Chart) <> "" Then Sql = Sql & " AND jr_chart = '" & EscapeSqlValue(Chart) & "' "
                    My_EXECUTE(myCon, Sql, dbName)
                End If
            End If
            ' cnt / totCnt is a floating-point division, so one table done out of three gives 33.3
            ' before the value is stored, and the bar reaches 100 on the last jr table.
            Bar.Value = (cnt / totCnt) * 100
        Next
        dt.Dispose()

        dt = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Chooses a table-name prefix, lists the matching tables in cs2002, keeps only names of an
    ''' exact shape, and deletes the dd_ rows in range from each. There is no month filter here, so
    ''' every kept table is scanned.
    ''' </summary>
    Private Function historyDataDestruction(ByVal Symd As String _
                                            , ByVal Eymd As String _
                                            , Optional ByVal Chart As String = "" _
                                            , Optional ByVal Hanbang As Boolean = False) As Boolean
        Dim Sql As String
        Dim tbl As String
        ' The "hd" prefix is used for the Hanbang family and "d" for the rest.
        Dim ftbl As String = IIf(Hanbang, "hd", "d")
        Dim htbl As String = ""


        ' With a chart, historyTableNameSeek can narrow the prefix; if it returns an empty string,
        ' the general prefix below is used instead.
        If Trim(Chart) <> "" Then htbl = historyTableNameSeek(Chart, Hanbang)

        ' The tables are listed from the fixed cs2002 schema but deleted through WSREC.DBDir, so
        ' the two match only when that database is cs2002; rows are read by position r(0).
        Sql = " SELECT table_name as Tables_in_cs2002 FROM information_schema.tables "
        If Trim(htbl) <> "" Then
            Sql = Sql & " WHERE table_schema = 'cs2002' AND table_name LIKE '" & htbl & "%' ORDER BY table_name asc "
        Else
            Sql = Sql & " WHERE table_schema = 'cs2002' AND table_name LIKE '" & ftbl & "%' ORDER BY table_name asc "
        End If

        Dim dt As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)

        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return False
        End If

        For Each r As DataRow In dt.Rows
            tbl = Trim(r(0) & "")
            ' The shape test removes other tables that share the prefix: Hanbang names must be
            ' "hd" plus eight digits (10 characters), others "d" plus eight digits (9 characters),
            ' so a table such as doctor is skipped.
            If Hanbang = True Then
                If Not (Len(tbl) = 10 And IsNumeric(Mid(tbl, 3, 8))) Then Continue For
            Else
                If Not (Len(tbl) = 9 And IsNumeric(Mid(tbl, 2, 8))) Then Continue For
            End If

            Sql = " DELETE FROM " & tbl & " "
            Sql = Sql & " WHERE dd_ymd >= '" & EscapeSqlValue(Symd) & "' "
            Sql = Sql & " AND dd_ymd <= '" & EscapeSqlValue(Eymd) & "' "
            If Trim(Chart) <> "" Then Sql = Sql & " AND dd_chart = '" & EscapeSqlValue(Chart) & "' "
            My_EXECUTE(myCon, Sql, WSREC.DBDir)
        Next
        dt = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Lists the sn tables in cs2002 with a four-character numeric suffix and keeps those between
    ''' the first four characters of Symd and Eymd. For each kept table it clears the st and sl
    ''' children, then the tt table, then the sn rows. Returns True once any sn table exists, even
    ''' if all are filtered out.
    ''' </summary>
    Private Function sunapDataDestruction(ByVal Symd As String _
                                            , ByVal Eymd As String _
                                            , Optional ByVal Chart As String = "") As Boolean
        Dim Sql As String
        Dim tb As String
        Dim stTbl As String
        Dim slTbl As String
        Dim tiTbl As String
        Dim vf As String

        Sql = " SELECT table_name as Tables_in_cs2002 FROM information_schema.tables "
        Sql = Sql & " WHERE table_schema = 'cs2002' AND table_name LIKE 'sn%' ORDER BY table_name asc "

        Dim dt As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)

        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return False
        End If

        For Each r As DataRow In dt.Rows
            tb = Trim(r(0) & "")
            ' For "sn2023", vf is "2023"; the length test below rejects names with extra
            ' characters after the suffix.
            vf = Mid(tb, 3, 4)

            If Not (Len(tb) = 6 And IsNumeric(vf)) Then Continue For
            ' Worked example: Symd "20230115" and Eymd "20240310" give "2023" and "2024", so
            ' sn2023 and sn2024 are processed and sn2022 is skipped.
            If Trim(vf) < Microsoft.VisualBasic.Left(Symd, 4) Or Trim(vf) > Microsoft.VisualBasic.Left(Eymd, 4) Then
                Continue For
            End If

            stTbl = "st" & vf
            slTbl = "sl" & vf
            tiTbl = "tt" & vf
            ' The children must go first, because snSubTableDestruction finds them through the
            ' sn_auto values still in tb; clearing tb first would leave nothing to look up. Its
            ' return value is ignored.
            snSubTableDestruction(tb, stTbl, slTbl, Symd, Eymd, Chart)

            If TableExist(myCon, "", WSREC.DBDir, tiTbl, False) = True Then
                Sql = " DELETE FROM " & tiTbl & " "
                ' The tt table is matched on tt_snymd rather than a plain _ymd column.
                Sql = Sql & " WHERE tt_snymd >= '" & EscapeSqlValue(Symd) & "' "
                Sql = Sql & " AND tt_snymd <= '" & EscapeSqlValue(Eymd) & "' "
                If Trim(Chart) <> "" Then Sql = Sql & " AND tt_chart = '" & EscapeSqlValue(Chart) & "' "
                My_EXECUTE(myCon, Sql, WSREC.DBDir)
            End If

            If TableExist(myCon, "", WSREC.DBDir, tb, False) = True Then
                ' The sn rows are deleted last, with the same range and chart filter used to pick
                ' their children.
                Sql = " DELETE FROM " & tb & " "
                Sql = Sql & " WHERE sn_ymd >= '" & EscapeSqlValue(Symd) & "' "
                Sql = Sql & " AND sn_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                If Trim(Chart) <> "" Then Sql = Sql & " AND sn_chart = '" & EscapeSqlValue(Chart) & "' "
                My_EXECUTE(myCon, Sql, WSREC.DBDir)
            End If
        Next
        dt = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Selects the sn_auto of the parent rows that match the range and chart, then deletes the st
    ''' and sl rows that point to each one. Returns False when no parent row matches.
    ''' </summary>
    Private Function snSubTableDestruction(ByVal snTbl As String _
                                            , ByVal stTbl As String _
                                            , ByVal slTbl As String _
                                            , ByVal Symd As String _
                                            , ByVal Eymd As String _
                                            , Optional ByVal Chart As String = "") As Boolean
        Dim Sql As String
        Dim snAuto As Double

        Sql = " SELECT sn_auto FROM " & snTbl & " "
        Sql = Sql & " WHERE sn_ymd >= '" & EscapeSqlValue(Symd) & "' "
        Sql = Sql & " AND sn_ymd <= '" & EscapeSqlValue(Eymd) & "' "
        If Trim(Chart) <> "" Then Sql = Sql & " AND sn_chart = '" & EscapeSqlValue(Chart) & "' "

        Dim dt As DataTable = My_SELECT(myCon, Sql, WSREC.DBDir)

        If dt.Rows.Count = 0 Then
            dt = Nothing
            Return False
        End If

        For Each r As DataRow In dt.Rows
            ' Each parent row costs one DELETE on st and one on sl, so n matching sn rows issue 2n
            ' statements.
            snAuto = r("sn_auto")
            Sql = " DELETE FROM " & stTbl & " "
            Sql = Sql & " WHERE st_snauto = " & snAuto & " "
            My_EXECUTE(myCon, Sql, WSREC.DBDir)

            Sql = " DELETE FROM " & slTbl & " "
            Sql = Sql & " WHERE sl_snauto = " & snAuto & " "
            My_EXECUTE(myCon, Sql, WSREC.DBDir)
        Next
        dt = Nothing

        Return True
    End Function


End Class
