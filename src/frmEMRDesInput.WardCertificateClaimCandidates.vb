Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar
Imports pelnodexModCommon

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Walks every kind configured under _gubunRecords(3). Kind codes are trimmed before matching,
    ''' so " 01" still matches "01". A code not listed here is skipped without any query. The result
    ''' is True when at least one kind inserted at least one row.
    ''' </summary>
    Private Function desGubun03RecordSetting(ByVal edlR As emrDesListRecord) As Boolean
        Dim flg As Boolean = False
        For i = 0 To UBound(_gubunRecords(3).KindRecords)
            Select Case Trim(_gubunRecords(3).KindRecords(i).Kind)
                Case "01" '01.포괄진료
                    ' A kind whose table is absent from WSREC.DBDir is skipped, so wardToDesSub
                    ' only queries tables that exist.
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ns", False) = True Then
                        ' flg is only ever set to True, so a later kind that finds nothing cannot
                        ' clear an earlier success.
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ns") = True Then flg = True
                    End If
                Case "02" '02.의무기록지
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "md", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "md") = True Then flg = True
                    End If
                Case "03" '03.활력증후
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "vs", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "vs") = True Then flg = True
                    End If
                Case "04" 'NTP
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ntp", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ntp") = True Then flg = True
                    End If
                Case "05" 'NTP-ROOM
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "nstpr", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "nstpr") = True Then flg = True
                    End If
                Case "06" 'NST-IOSHEET
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "nsiosheet", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "nsiosheet") = True Then flg = True
                    End If
                Case "21" 'INS
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ins", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ins") = True Then flg = True
                    End If
                Case "22" '수술마취동의서
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ssaad", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ssaad") = True Then flg = True
                    End If
                Case "23" '수혈동의
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ssgan", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ssgan") = True Then flg = True
                    End If
                Case "24" 'NURSING-NOTE
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "nsnh", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "nsnh") = True Then flg = True
                    End If
                Case "31" 'health Medication
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "hmd", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "hmd") = True Then flg = True
                    End If
                Case "51" '장기요양
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "ltcdrglist", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "ltcdrglist") = True Then flg = True
                    End If
                Case "52" '투석환자
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "pnelist", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "pnelist") = True Then flg = True
                    End If
                Case "53" '가족부양가입자
                    If modCommon.TableExist(myCon, "", WSREC.DBDir, "seplist", False) = True Then
                        If wardToDesSub(edlR, _gubunRecords(3).KindRecords(i).Kind, _gubunRecords(3).KindRecords(i).kindName, "seplist") = True Then flg = True
                    End If
            End Select
        Next
        ' Stays False when no kind matched, no table existed, or no insert succeeded.
        desGubun03RecordSetting = flg
    End Function

    ''' <summary>
    ''' Kind alone picks the SQL. tableName is only copied into each record, so the kind-to-table
    ''' pairs here must stay the same as in desGubun03RecordSetting.
    ''' </summary>
    Private Function wardToDesSub(ByVal edlR As emrDesListRecord, ByVal Kind As String, ByVal KindName As String, ByVal tableName As String) As Boolean
        Dim sql As String = ""
        Dim Dt As DataTable = Nothing
        Dim DtR As DataRow = Nothing
        Dim ICount As Integer
        Dim intRow As Integer
        Dim FlgOK As Boolean
        Dim edslR As New emrDesSubListRecord

        ' Bar restarts at zero for each kind, so it shows progress within one table only.
        Bar.Value = 0

        Select Case Trim(Kind)
            Case "01" '01.포괄진료
                ' Every branch aliases its columns to chart, count, symd and eymd, which are the
                ' names the loop below reads. The dates are compared as strings, inclusive at both
                ' ends, so the stored dates and edlR's dates must share one fixed-width format.
                sql = " SELECT ns_chart AS chart, COUNT(*) AS count, MIN(ns_ymd) AS symd, MAX(ns_ymd) AS eymd FROM ns "
                sql = sql & " WHERE ns_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND ns_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY ns_chart "
            Case "02" '02.의무기록지
                sql = " SELECT md_chart AS chart, COUNT(*) AS count, MIN(md_ymd) AS symd, MAX(md_ymd) AS eymd FROM md "
                sql = sql & " WHERE md_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND md_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY md_chart "
            Case "03" '03.활력증후
                sql = " SELECT vs_chart AS chart, COUNT(*) AS count, MIN(vs_ymd) AS symd, MAX(vs_ymd) AS eymd FROM vs "
                sql = sql & " WHERE vs_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND vs_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY vs_chart "
            Case "04" 'NTP
                sql = " SELECT ntp_chart AS chart, COUNT(*) AS count, MIN(ntp_ymd) AS symd, MAX(ntp_ymd) AS eymd FROM ntp "
                sql = sql & " WHERE ntp_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND ntp_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY ntp_chart "
            Case "05" 'NTP-ROOM
                ' Table nstpr uses the column prefix ntpr_, not the table name.
                sql = " SELECT ntpr_chart AS chart, COUNT(*) AS count, MIN(ntpr_ymd) AS symd, MAX(ntpr_ymd) AS eymd FROM nstpr "
                sql = sql & " WHERE ntpr_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND ntpr_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY ntpr_chart "
            Case "06" 'NST-IOSHEET
                sql = " SELECT io_chart AS chart, COUNT(*) AS count, MIN(io_ymd) AS symd, MAX(io_ymd) AS eymd FROM nsiosheet "
                sql = sql & " WHERE io_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND io_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY io_chart "
            Case "21" 'INS
                sql = " SELECT ins_chart AS chart, COUNT(*) AS count, MIN(ins_ymd) AS symd, MAX(ins_ymd) AS eymd FROM ins "
                sql = sql & " WHERE ins_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND ins_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY ins_chart "
            Case "22" '수술마취동의서
                sql = " SELECT aad_chart AS chart, COUNT(*) AS count, MIN(aad_ymd) AS symd, MAX(aad_ymd) AS eymd FROM ssaad "
                sql = sql & " WHERE aad_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND aad_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY aad_chart "
            Case "23" '수혈동의
                sql = " SELECT gan_chart AS chart, COUNT(*) AS count, MIN(gan_ymd) AS symd, MAX(gan_ymd) AS eymd FROM ssgan "
                sql = sql & " WHERE gan_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND gan_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY gan_chart "
            Case "24" 'NURSING-NOTE
                sql = " SELECT nnh_chart AS chart, COUNT(*) AS count, MIN(nnh_ymd) AS symd, MAX(nnh_ymd) AS eymd FROM nsnh "
                sql = sql & " WHERE nnh_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND nnh_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY nnh_chart "
            Case "31" 'health Medication
                ' Table hmd uses the same md_ column prefix as table md.
                sql = " SELECT md_chart AS chart, COUNT(*) AS count, MIN(md_ymd) AS symd, MAX(md_ymd) AS eymd FROM hmd "
                sql = sql & " WHERE md_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND md_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY md_chart "
            Case "51" '장기요양
                sql = " SELECT ldl_chart AS chart, COUNT(*) AS count, MIN(ldl_ymd) AS symd, MAX(ldl_ymd) AS eymd FROM ltcdrglist "
                sql = sql & " WHERE ldl_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND ldl_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY ldl_chart "
            Case "52" '투석환자
                sql = " SELECT pne_chart AS chart, COUNT(*) AS count, MIN(pne_ymd) AS symd, MAX(pne_ymd) AS eymd FROM pnelist "
                sql = sql & " WHERE pne_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND pne_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY pne_chart "
            Case "53" '가족부양가입자
                sql = " SELECT sep_chart AS chart, COUNT(*) AS count, MIN(sep_ymd) AS symd, MAX(sep_ymd) AS eymd FROM seplist "
                sql = sql & " WHERE sep_ymd >= '" & EscapeSqlValue(edlR.Symd) & "' "
                sql = sql & " AND sep_ymd <= '" & EscapeSqlValue(edlR.Eymd) & "' "
                sql = sql & " GROUP BY sep_chart "
            ' An unknown kind returns False before any database call.
            Case Else
                wardToDesSub = False
                Exit Function
        End Select
        Dt = modCommon.My_SELECT(myCon, sql, WSREC.DBDir)
        ' No chart had rows in the period, so nothing is inserted and the result is False.
        If Dt.Rows.Count = 0 Then
            Dt = Nothing
            wardToDesSub = False
            Exit Function
        End If

        FlgOK = False
        intRow = 0
        ICount = Dt.Rows.Count
        ' Each result row is one chart. Its count is that chart's row total, and its symd and eymd
        ' are the first and last date found for that chart within the period.
        For Each DtR In Dt.Rows
            ' The same edslR object is reused for every row, so it is cleared first to keep values
            ' from the previous chart out of this insert.
            Call modEMRDesType.edslRecordClear(edslR)
            intRow = intRow + 1
            edslR.edlAuto = edlR.Auto
            ' Appending "" turns a DBNull chart into an empty string before Trim.
            edslR.Chart = Trim(DtR("Chart") & "")
            edslR.Gubun = edlR.Gubun
            edslR.Kind = Kind
            edslR.Symd = Trim(DtR("symd") & "")
            edslR.Eymd = Trim(DtR("eymd") & "")
            ' COUNT(*) is never NULL, so it is assigned without a DBNull guard.
            edslR.Count = DtR("Count")
            edslR.gubunName = edlR.gubunName
            edslR.kindName = KindName
            edslR.databaseName = WSREC.DBDir
            edslR.tableName = tableName
            edslR.Suname = wjSunameSeek(edslR.Chart, edslR.Sex, edslR.birthDay)
            edslR.Etc1 = ""
            edslR.Etc2 = ""
            edslR.Etc3 = ""
            edslR.Etc4 = ""
            edslR.Etc5 = ""
            ' SSymd and SEymd keep the requested period, while Symd and Eymd hold the dates
            ' actually found for this chart.
            edslR.SSymd = edlR.Symd
            edslR.SEymd = edlR.Eymd
            ' A group with a blank chart is not inserted, but it still counts toward the progress
            ' bar.
            If Trim(edslR.Chart) <> "" Then
                ' One successful insert is enough for the whole kind to report True.
                If edslTableInsert(myCon, "emrdessublist" & COMNAME, edslR, "test") = True Then FlgOK = True
            End If
            ' Floating division gives the percentage. For example, row 3 of 8 gives 37.5, and the
            ' last row always gives 100.
            Bar.Value = (intRow / ICount) * 100
        Next
        Dt = Nothing
        wardToDesSub = FlgOK
    End Function

    ''' <summary>
    ''' Summarises issued certificates for the period. Unlike wardToDesSub, the kind of each row
    ''' comes from the data, not from a fixed code.
    ''' </summary>
    Private Function desGubun04RecordSetting(ByVal edlR As emrDesListRecord) As Boolean
        Dim sql As String = ""
        Dim Dt As DataTable = Nothing
        Dim DtR As DataRow = Nothing
        Dim FlgOK As Boolean
        Dim clR As New emrDesSubListRecord

        Bar.Value = 0
        ' Grouping by chart, form and cl_dc means one chart and form can produce two rows, one for
        ' each cl_dc value. The issue dates are compared as strings, inclusive at both ends.
        sql = " SELECT cl_chart, cl_dc, cl_form, cl_formname, COUNT(*) as cl_count, MIN(cl_balhang) AS cl_symd, MAX(cl_balhang) AS cl_eymd "
        sql = sql & " FROM certificatelist "
        sql = sql & " where cl_balhang >= '" & EscapeSqlValue(edlR.Symd) & "' AND cl_balhang <= '" & EscapeSqlValue(edlR.Eymd) & "' "
        sql = sql & " group by cl_chart, cl_form, cl_dc "
        Dt = modCommon.My_SELECT(myCon, sql, WSREC.DBDir)
        ' No certificates were issued in the period, so the result is False and nothing is
        ' inserted.
        If Dt.Rows.Count = 0 Then
            Dt = Nothing
            desGubun04RecordSetting = False
            Exit Function
        End If
        Dim ICount As Integer
        Dim intRow As Integer

        FlgOK = False
        intRow = 0
        ICount = Dt.Rows.Count
        For Each DtR In Dt.Rows
            ' Processes pending window messages between inserts so the form can repaint during a
            ' long list.
            System.Windows.Forms.Application.DoEvents()
            intRow = intRow + 1
            Call modEMRDesType.edslRecordClear(clR)
            ' Auto is reset to 0 on every row after the clear, before the record is filled.
            clR.Auto = 0
            clR.edlAuto = edlR.Auto
            clR.Chart = Trim(DtR("cl_chart") & "")
            clR.Gubun = edlR.Gubun
            ' Kind holds the certificate's form code. Its display name comes from
            ' jindanKindNameSeek rather than from a configured kind record.
            clR.Kind = Trim(DtR("cl_form") & "")
            clR.Symd = Trim(DtR("cl_symd") & "")
            clR.Eymd = Trim(DtR("cl_eymd") & "")
            clR.Count = DtR("cl_count")
            clR.gubunName = edlR.gubunName
            clR.kindName = jindanKindNameSeek(clR.Kind)
            clR.databaseName = WSREC.DBDir
            clR.tableName = "certificatelist"
            clR.Suname = wjSunameSeek(clR.Chart, clR.Sex, clR.birthDay)
            ' Only the exact value "0" leaves Etc1 blank. Every other cl_dc value marks the row as
            ' "DC".
            If DtR("cl_dc") = "0" Then
                clR.Etc1 = ""
            Else
                clR.Etc1 = "DC"
            End If
            clR.Etc2 = ""
            clR.Etc3 = ""
            clR.Etc4 = ""
            clR.Etc5 = ""
            clR.SSymd = edlR.Symd
            clR.SEymd = edlR.Eymd
            ' Rows with a blank chart are skipped, and FlgOK becomes True on the first successful
            ' insert.
            If Trim(clR.Chart) <> "" Then
                If edslTableInsert(myCon, "emrdessublist" & COMNAME, clR, "test") = True Then FlgOK = True
            End If
            ' The percentage is the share of processed rows out of all rows, as in wardToDesSub.
            Bar.Value = (intRow / ICount) * 100
        Next
        Dt = Nothing
        desGubun04RecordSetting = FlgOK
    End Function

    ''' <summary>
    ''' Lists the distinct doctor_saup values together with a flag and checks two folder names per
    ''' pair through chungDatabaseCheck. The result is True if any check returned True.
    ''' </summary>
    Private Function desGubun10RecordSetting(ByVal edlR As emrDesListRecord) As Boolean
        Dim sql As String
        Dim Dt As DataTable = Nothing
        Dim DtR As DataRow = Nothing
        Dim saup As String
        Dim fname As String
        Dim FlgOK As Boolean

        ' The flag is the string comparison doctor_kwamok >= '80'. DISTINCT works on the
        ' saup-and-flag pair, so a saup that has doctors on both sides of '80' appears twice and
        ' is checked under both branches.
        sql = " SELECT DISTINCT doctor_saup, IF ( doctor_kwamok >= '80', '1', '0' ) AS doctor_hanbang FROM doctor "
        sql = sql & " ORDER BY doctor_saup ASC "
        Dt = modCommon.My_SELECT(myCon, sql, WSREC.DBDir)
        ' An empty doctor table means nothing is checked, and the result is False.
        If Dt.Rows.Count = 0 Then
            Dt = Nothing
            desGubun10RecordSetting = False
            Exit Function
        End If
        FlgOK = False
        For Each DtR In Dt.Rows
            saup = Trim(DtR("doctor_saup") & "")
            ' For flag "1", the folder names are WSREC.Setup38 and WSREC.Setup39 joined to saup,
            ' with True as the last argument. For any other flag, they are WSREC.GdiskDir and
            ' WSREC.DiskDir joined to saup, with False.
            If Trim(DtR("doctor_hanbang") & "") = "1" Then 'hanbang
                fname = WSREC.Setup38 & saup
                ' Both folder names are checked even if the first succeeds, because FlgOK is only
                ' raised and never short-circuits the loop.
                If chungDatabaseCheck(edlR, fname, saup, True) = True Then FlgOK = True
                fname = WSREC.Setup39 & saup
                If chungDatabaseCheck(edlR, fname, saup, True) = True Then FlgOK = True
            Else
                fname = WSREC.GdiskDir & saup
                If chungDatabaseCheck(edlR, fname, saup, False) = True Then FlgOK = True
                fname = WSREC.DiskDir & saup
                If chungDatabaseCheck(edlR, fname, saup, False) = True Then FlgOK = True
            End If
        Next
        ' FlgOK stays False unless at least one chungDatabaseCheck call returned True.
        Dt = Nothing
        desGubun10RecordSetting = FlgOK
    End Function

End Class
