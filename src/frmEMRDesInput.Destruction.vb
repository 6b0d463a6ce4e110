' Deletes medical records, category by category, for charts listed in a staging table, and logs
' each deletion. firstSetting fills the category combo and sets the dates. A click on the
' destruction button disables the controls, runs emrDestructionStart, and then re-enables them.
' emrDestructionStart reads each staged header row from emrdeslist+COMNAME in the "test" database,
' copies it into emrdeslist in WSREC.DBDir, and calls the delete routine for its category on each
' chart in its sub rows. When a routine reports data, the chart's sub rows are copied and the
' header's count is refreshed.
Imports pelnodexModCommon.modCommon
Imports MySql.Data.MySqlClient

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm

    ''' <summary>
    ''' Maps a two-character category code to its display label, in which the number in parentheses
    ''' is a retention period in years. Any other code returns Nothing.
    ''' </summary>
    Private Function GetGubunName(ByVal gubun As String) As String
        Select Case gubun
            Case "00"
                Return "환자명부(인적사항)(10년)"
            Case "01"
                Return "진료기록(10년)"
            Case "02"
                Return "지원실기록(5년)"
            Case "03"
                Return "병동기록(5년)"
            Case "04"
                Return "제증명기록(3년)"
            Case "10"
                Return "청구기록(5년)"
            Case Else
                Return Nothing
        End Select
    End Function

    Private Sub AddComboGubun()
        With cmbGubun.Items
            ' Each combo item starts with its code, so gubunSetting can read the code back from
            ' the first two characters. For example, "03 병동기록(5년)" gives "03".
            For Each gubun As String In {"00", "01", "02", "03", "04", "10"}
                .Add(String.Format("{0} {1}", gubun, GetGubunName(gubun)))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets the three date pickers to today, fills the category combo and calls desGubunSetting
    ''' with _gubunRecords. It always returns True. AddComboGubun never clears the combo, so a
    ''' second call adds the items again.
    ''' </summary>
    Public Function firstSetting() As Boolean
        Dim IRt As Boolean = False
        dtpYmd.Value = Format(Date.Now, "yyyy-MM-dd")
        dtpSymd.Value = Format(Date.Now, "yyyy-MM-dd")
        dtpEymd.Value = Format(Date.Now, "yyyy-MM-dd")

        AddComboGubun()

        desGubunSetting(_gubunRecords)

        IRt = True
        Return IRt
    End Function

    Private Sub gubunSetting()
        ' Only the leading code is used. With no selection the text is empty, so the Case Else
        ' branch applies.
        Dim dGubun As String = Trim(Microsoft.VisualBasic.Left(Me.cmbGubun.Text, 2))
        Select Case dGubun

            ' Range categories show an end date under the label "inquiry period". "00" and any
            ' other value show a single reference date and hide dtpEymd.
            Case "01", "02", "03", "04", "10"
                lblKigan.Text = "조회기간"
                dtpEymd.Visible = True
            Case Else
                lblKigan.Text = "기준일자"
                dtpEymd.Visible = False
        End Select
    End Sub

    Private Sub cmbGubun_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGubun.SelectedIndexChanged
        gubunSetting()
    End Sub

    ''' <summary>
    ''' The list is rebuilt each time the drop-down opens, from the distinct nonblank reasons
    ''' already stored in emrdeslist. It offers past reasons, while a new reason can still be typed.
    ''' </summary>
    Private Sub reasonComboSet()
        Me.cmbReason.Items.Clear()
        Dim myTbl As DataTable
        Dim SQL As String = " SELECT DISTINCT edl_reason FROM emrdeslist "
        SQL = SQL + " WHERE edl_reason <> '' "
        SQL = SQL + " ORDER BY edl_reason ASC "
        myTbl = My_SELECT(myCon, SQL, WSREC.DBDir)
        If myTbl.Rows.Count = 0 Then
            ' With no stored reasons the list stays empty and a message is shown instead.
            myTbl = Nothing : Msg("조회 후 파기할 수 있습니다.!!", MessageBoxButtons.OK, 1, "") : Exit Sub
        End If

        For Each ndRow As DataRow In myTbl.Rows
            Me.cmbReason.Items.Add(Trim(ndRow.Item("edl_reason") & ""))
        Next

        myTbl = Nothing
    End Sub

    Private Sub cmbReason_DropDown(sender As Object, e As EventArgs) Handles cmbReason.DropDown
        Call reasonComboSet()
    End Sub

    ''' <summary>
    ''' While destruction runs, a fixed message is added to LogoutTimerMessageList, and the same
    ''' string is removed afterwards. Calls must pair up, because Remove deletes only one
    ''' occurrence.
    ''' </summary>
    Private Sub MainLogoutTimer(onStop As Boolean)
        Dim msg As String = "의무기록 파기 진행중 입니다.."
        If onStop Then
            LogoutTimerMessageList.Add(msg)
        Else
            LogoutTimerMessageList.Remove(msg)
        End If
    End Sub

    Private Sub buttonEnabled(ByVal nEnabled As Boolean)
        cmdDestruction.Enabled = nEnabled
        cszChild.Enabled = nEnabled
        sprList.Enabled = nEnabled
    End Sub

    ''' <summary>
    ''' All work runs on the UI thread. The controls are disabled so the DoEvents calls inside the
    ''' loops cannot start a second run. If emrDestructionStart throws, the controls stay disabled
    ''' and the message stays listed.
    ''' </summary>
    Private Sub cmdDestruction_Click(sender As Object, e As EventArgs) Handles cmdDestruction.Click
        MainLogoutTimer(True)
        buttonEnabled(False)
        emrDestructionStart()
        buttonEnabled(True)
        MainLogoutTimer(False)
    End Sub

    ''' <summary>
    ''' Copies every staged sub row of original header oedlAuto and this chart into emrdessublist,
    ''' pointing each at the new header edlR.Auto. Auto is set to 0 before the insert.
    ''' </summary>
    Private Sub emrDesSubinsert(oedlAuto As Double, ByVal edlR As emrDesListRecord, Chart As String)

        Dim emrT As DataTable, SQL As String, edslR As New emrDesSubListRecord
        SQL = " SELECT * FROM emrdessublist" + COMNAME + " "
        SQL = SQL + " WHERE edsl_edlauto = " & oedlAuto & " "
        SQL = SQL + " AND edsl_chart = '" & MySqlHelper.EscapeString(Chart & "") & "' "
        SQL = SQL + " ORDER BY edsl_auto ASC "
        emrT = My_SELECT(myCon, SQL, "test")
        If emrT.Rows.Count = 0 Then
            emrT = Nothing
            Exit Sub
        End If

        For Each eRows As DataRow In emrT.Rows

            edslR = edslReadFromdR(eRows)

            edslR.Auto = 0
            edslR.edlAuto = edlR.Auto

            edslTableInsert(myCon, "emrdessublist", edslR, WSREC.DBDir)

        Next

        emrT = Nothing

    End Sub

    ''' <summary>
    ''' Sums edsl_count over one header's sub rows. IFNULL makes a header with no rows return 0
    ''' instead of NULL.
    ''' </summary>
    Private Function emrDesCountSeek(ByVal edslTbl As String, ByVal edlAuto As Double, Optional ByVal dbName As String = "test") As Integer
        Dim nCount As Integer
        Dim SQL As String = " SELECT IFNULL(SUM(edsl_count), 0) AS count FROM " & edslTbl & " "
        SQL = SQL + " WHERE edsl_edlauto = " & edlAuto & " "
        Dim myTbl As DataTable = My_SELECT(myCon, SQL, dbName)
        If myTbl.Rows.Count = 0 Then
            nCount = 0
        Else
            ' The column is aliased "count". DataTable column lookup by name ignores case, so
            ' "Count" finds it.
            nCount = myTbl.Rows(0).Item("Count")
        End If
        myTbl.Dispose()
        myTbl = Nothing
        Return nCount
    End Function

    Private Sub emrDestructionStart()
        Dim ReasonStr As String = Trim(Me.cmbReason.Text)
        ' Order of checks: a reason is required, then the user confirms that deletion cannot be
        ' undone, then the staged table must exist and hold rows.
        If Trim(ReasonStr) = "" Then Msg("파기사유를 입력하세요.!!", MessageBoxButtons.OK, 1, "") : Exit Sub
        If Msg("의무기록(개인정보)를 파기하면 복구할 수 없습니다.!!" & vbCrLf & vbCrLf & "조회된 의무기록(개인정보)를 파기하시겠습니까?", MessageBoxButtons.YesNo, 1, "") = System.Windows.Forms.DialogResult.No Then Exit Sub

        If TableExist(myCon, "", "test", "emrdeslist" + COMNAME, False) = False Then Msg("조회 후 파기할 수 있습니다.!!", MessageBoxButtons.OK, 1, "") : Exit Sub
        Dim OrgAuto As Double
        Dim SQL As String = " SELECT * FROM emrdeslist" + COMNAME + " "
        ' Headers are processed by oldest reference date first, then by category, then by start
        ' date.
        SQL = SQL + " ORDER BY edl_ymd ASC, edl_gubun ASC, edl_symd ASC "
        Dim myTbl As DataTable = My_SELECT(myCon, SQL, "test")
        If myTbl.Rows.Count = 0 Then
            myTbl = Nothing : Msg("조회 후 파기할 수 있습니다.!!", MessageBoxButtons.OK, 1, "") : Exit Sub
        End If

        Dim edlR As emrDesListRecord
        Dim DataExists As Boolean

        For Each Who As DataRow In myTbl.Rows
            edlR = edlReadFromdR(Who)
            ' OrgAuto keeps the staged key, which is used to find the sub rows. edlR.Auto is
            ' zeroed so the copy is inserted as a new row.
            OrgAuto = edlR.Auto
            edlR.Auto = 0
            edlR.Reason = SqlStr(ReasonStr, 0)
            proBar.Value = 0

            ' Returns one row per distinct chart of this header. A header with no charts is
            ' skipped before any copy of it is inserted.
            Dim sQuery As String = $" SELECT * FROM {"emrdessublist" + COMNAME} 
                     WHERE edsl_edlauto = {OrgAuto}
                     GROUP BY edsl_chart "
            Dim desTbl As DataTable = My_SELECT(myCon, sQuery, "test")
            If desTbl.Rows.Count < 1 Then
                myTbl.Dispose()
                myTbl = Nothing
                Continue For
            End If

            edlTableinsert(myCon, "emrdeslist", edlR, WSREC.DBDir)
            ' After the insert, the new key is looked up by date and category, so later sub rows
            ' and the count update point at the copy.
            edlR.Auto = edlAutoSeek(myCon, "emrdeslist", edlR.Ymd, edlR.Gubun, WSREC.DBDir)


            Dim iPBarMax As Integer, dPBarvalue As Integer
            Dim eChart As String
            dPBarvalue = 0
            iPBarMax = desTbl.Rows.Count

            For Each eRows As DataRow In desTbl.Rows
                Application.DoEvents()

                eChart = Trim(eRows.Item("edsl_chart") & "")

                dPBarvalue += 1
                ' A category outside these six leaves DataExists as it was after the previous
                ' chart.
                Select Case Trim(edlR.Gubun)

                    Case "00"
                        DataExists = desGubun00Destruction(edlR, eChart)
                    Case "01"

                        DataExists = desGubun01Destruction(edlR.Symd, edlR.Eymd, eChart)

                    Case "02"

                        DataExists = desGubun02Destruction(edlR.Symd, edlR.Eymd, eChart)

                    Case "03"

                        DataExists = desGubun03Destruction(edlR.Symd, edlR.Eymd, eChart)

                    Case "04"

                        DataExists = desGubun04Destruction(edlR.Symd, edlR.Eymd, eChart)

                    Case "10"

                        DataExists = desGubun10Destruction(edlR.Symd, edlR.Eymd, eChart)

                End Select
                If DataExists Then

                    emrDesSubinsert(OrgAuto, edlR, eChart)
                    ' The count is recomputed over all sub rows copied so far for the new header,
                    ' so after the last chart it holds the total.
                    edlR.Count = emrDesCountSeek("emrdessublist", edlR.Auto, WSREC.DBDir)
                    Dim sSQL As String = " UPDATE emrdeslist SET "
                    sSQL = sSQL + " edl_count = " & edlR.Count & " "
                    sSQL = sSQL + " WHERE edl_auto = " & edlR.Auto & " "
                    My_EXECUTE(myCon, sSQL, WSREC.DBDir)
                End If
                ' Shows the percentage of charts finished. For example, 3 of 8 gives 37.5, which
                ' becomes 38 when assigned to the Integer Value.
                proBar.Value = (dPBarvalue / iPBarMax) * 100
            Next
        Next
        ' The form closes once every header has been processed.
        Msg("의무기록 파기가 완료되었습니다.", MessageBoxButtons.OK, 1, "")
        myTbl = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the staged sub rows for this category and chart. For each row, it runs the 01–04
    ''' routines over that row's own date range, then deletes the chart from it, ich, bsh, bh, sw
    ''' and wj. It returns False only when no staged row matches.
    ''' </summary>
    Private Function desGubun00Destruction(ByVal edlR As emrDesListRecord, Chart As String) As Boolean
        Dim SQL As String, emrT As DataTable, edslR As New emrDesSubListRecord
        Bar.Value = 0
        SQL = " SELECT * FROM emrdessublist" + COMNAME + " "
        SQL = SQL + " WHERE edsl_gubun = '" & MySqlHelper.EscapeString(edlR.Gubun & "") & "' "
        SQL = SQL + " AND edsl_chart = '" & MySqlHelper.EscapeString(Chart & "") & "' "
        SQL = SQL + " ORDER BY edsl_chart ASC "
        emrT = My_SELECT(myCon, SQL, "test")
        If emrT.Rows.Count = 0 Then
            emrT.Dispose()
            emrT = Nothing
            Return False
        Else
            Dim iPBarvalue As Integer, PBarmax As Integer
            PBarmax = emrT.Rows.Count
            iPBarvalue = 0
            For Each eRows As DataRow In emrT.Rows
                Application.DoEvents()
                iPBarvalue += 1
                edslR = edslReadFromdR(eRows)

                ' The True/False results of these four calls are not used here.
                desGubun01Destruction(edslR.Symd, edslR.Eymd, edslR.Chart)
                desGubun02Destruction(edslR.Symd, edslR.Eymd, edslR.Chart)
                desGubun03Destruction(edslR.Symd, edslR.Eymd, edslR.Chart)
                desGubun04Destruction(edslR.Symd, edslR.Eymd, edslR.Chart)

                Dim sChart As String = MySqlHelper.EscapeString(edslR.Chart & "")

                SQL = " DELETE FROM it "
                SQL = SQL + " WHERE it_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)

                SQL = " DELETE FROM ich "
                SQL = SQL + " WHERE ch_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)

                SQL = " DELETE FROM bsh "
                SQL = SQL + " WHERE bsh_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)

                SQL = " DELETE FROM bh "
                SQL = SQL + " WHERE bh_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)

                SQL = " DELETE FROM sw "
                SQL = SQL + " WHERE wj_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)

                SQL = " DELETE FROM wj "
                SQL = SQL + " WHERE wj_chart = '" & sChart & "' "
                My_EXECUTE(myCon, SQL, WSREC.DBDir)
                ' Bar tracks the staged rows within this chart, while proBar in
                ' emrDestructionStart tracks the charts.
                Bar.Value = (iPBarvalue / PBarmax) * 100
            Next

            emrT = Nothing
            Return True
        End If

    End Function

End Class
