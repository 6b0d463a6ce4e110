' Removes stored records whose date falls between a start and end value, optionally limited to one
' chart, from three groups of tables: the tables picked by the kind codes in _gubunRecords(3), the
' certificatelist rows with their certificatelistattr children, and per-month table families held
' in databases named after each doctor_saup value. Every delete is built as SQL text with values
' passed through EscapeSqlValue and run through My_EXECUTE on the shared myCon connection. The
' certificate and per-month passes report progress on Bar. The Boolean results tell the caller
' whether anything in range was found.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon
Imports pelnodexModComSpread.modComSpread

Partial Public Class frmEMRDesInput
	Inherits DevComponents.DotNetBar.OfficeForm

	''' <summary>
	''' Appending "" turns Nothing into an empty string before MySqlHelper.EscapeString escapes
	''' quote and backslash characters, so the result can sit inside a single-quoted SQL literal.
	''' </summary>
	Private Shared Function EscapeSqlValue(ByVal value As String) As String
		Return MySqlHelper.EscapeString(value & "")
	End Function

	''' <summary>
	''' Runs one DELETE for each kind code listed in _gubunRecords(3).KindRecords. Codes that match
	''' no Case are skipped. A table that TableExist does not find is skipped too. The function
	''' returns True whatever was deleted.
	''' </summary>
	Private Function desGubun03Destruction(ByVal Symd As String, ByVal Eymd As String, Optional ByVal Chart As String = "") As Boolean
		
		Dim SQL As String
		Dim I As Integer
		Dim dKind As String
		
		' UBound makes the loop inclusive, so an array with three entries runs for I = 0, 1 and 2.
		For I = 0 To UBound(_gubunRecords(3).KindRecords)
			dKind = Trim(_gubunRecords(3).KindRecords(I).Kind)
			Select Case dKind
				Case "01"
					If TableExist(myCon, "", WSREC.DBDir, "ns", False) = True Then
						SQL = " DELETE FROM ns "
						' Dates are compared as strings, so both bounds are inclusive and the
						' order is only chronological when the stored values and Symd/Eymd share
						' one fixed-width digit format.
						SQL = SQL & " WHERE ns_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND ns_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						' A blank or all-space Chart drops the chart filter, which clears every
						' row in the date range.
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND ns_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "02"
					If TableExist(myCon, "", WSREC.DBDir, "md", False) = True Then
						SQL = " DELETE FROM md "
						SQL = SQL & " WHERE md_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND md_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND md_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "03"
					'vs, vs_chart, vs_grade, vs_division, vs_ymd, vs_drug
					If TableExist(myCon, "", WSREC.DBDir, "vs", False) = True Then
						SQL = " DELETE FROM vs "
						SQL = SQL & " WHERE vs_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND vs_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND vs_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "04"
					If TableExist(myCon, "", WSREC.DBDir, "ntp", False) = True Then
						SQL = " DELETE FROM ntp "
						SQL = SQL & " WHERE ntp_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " And ntp_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND ntp_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "05"
					If TableExist(myCon, "", WSREC.DBDir, "nstpr", False) = True Then
						SQL = " DELETE FROM nstpr "
						' This table is named nstpr, but its date and chart columns use the ntpr_
						' prefix.
						SQL = SQL & " WHERE ntpr_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND ntpr_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND ntpr_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "06"
					If TableExist(myCon, "", WSREC.DBDir, "nsiosheet", False) = True Then
						SQL = " DELETE FROM nsiosheet "
						SQL = SQL & " WHERE io_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND io_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND io_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "21"
					If TableExist(myCon, "", WSREC.DBDir, "ins", False) = True Then
						SQL = " DELETE FROM ins "
						SQL = SQL & " WHERE ins_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND ins_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND ins_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "22"
					If TableExist(myCon, "", WSREC.DBDir, "ssaad", False) = True Then
						' ssaad, aad_chart, aad_grade, aad_division, aad_ymd, aad_drug
						SQL = " DELETE FROM ssaad "
						SQL = SQL & " WHERE aad_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND aad_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND aad_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "23"
					If TableExist(myCon, "", WSREC.DBDir, "ssgan", False) = True Then
						' ssgan, gan_chart, gan_grade, gan_division, gan_ymd, gan_drug
						SQL = " DELETE FROM ssgan "
						SQL = SQL & " WHERE gan_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND gan_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND gan_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "24"
					If TableExist(myCon, "", WSREC.DBDir, "nsnh", False) = True Then
						SQL = " DELETE FROM nsnh "
						SQL = SQL & " WHERE nnh_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND nnh_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND nnh_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "31"
					'헤더 md
					If TableExist(myCon, "", WSREC.DBDir, "hmd", False) = True Then
						SQL = " DELETE FROM hmd "
						' hmd is filtered on the same md_ymd and md_chart column names as the md
						' table in case "02".
						SQL = SQL & " WHERE md_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND md_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND md_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "51"
					If TableExist(myCon, "", WSREC.DBDir, "ltcdrglist", False) = True Then
						'ldl_ymd
						SQL = " DELETE FROM ltcdrglist "
						SQL = SQL & " WHERE ldl_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND ldl_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND ldl_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "52" ' 몰아주기 부분 파괴(혈당체크) 2022-3-10
					'pne_chart, pne_grade, pne_division, pne_ymd
					If TableExist(myCon, "", WSREC.DBDir, "pnelist", False) = True Then
						SQL = " DELETE FROM pnelist "
						SQL = SQL & " WHERE pne_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND pne_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND pne_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If
				Case "53" '분만(새생명) 임신부정보 파괴 #4323 (2022-08-30)
					'sep_chart, sep_grade, sep_division, sep_ymd
					If TableExist(myCon, "", WSREC.DBDir, "seplist", False) = True Then
						SQL = " DELETE FROM seplist "
						SQL = SQL & " WHERE sep_ymd >= '" & EscapeSqlValue(Symd) & "' "
						SQL = SQL & " AND sep_ymd <= '" & EscapeSqlValue(Eymd) & "' "
						If Trim(Chart) <> "" Then
							SQL = SQL & " AND sep_chart = '" & EscapeSqlValue(Chart) & "' "
						End If
						My_EXECUTE(myCon, SQL, WSREC.DBDir)
					End If

			End Select
		Next 
		
		desGubun03Destruction = True
		
	End Function
	''' <summary>
	''' Collects the distinct cl_auto keys of certificates whose cl_balhang lies in the range. It
	''' then deletes each key's rows and returns False when no certificate matches.
	''' </summary>
	Private Function desGubun04Destruction(ByVal Symd As String, ByVal Eymd As String, Optional ByVal Chart As String = "") As Boolean
		
		'진단서 및 소견서 Database Data Destruction
		Dim SQL As String
		Dim myDT As DataTable
		Dim DR As DataRow
		Dim I As Integer
		Dim K As Integer
		Dim cl_auto As String

		Bar.Value = 0
		SQL = " SELECT DISTINCT cl_auto FROM certificatelist "
		SQL = SQL & " WHERE cl_balhang >= '" & EscapeSqlValue(Symd) & "' "
		SQL = SQL & " AND cl_balhang <= '" & EscapeSqlValue(Eymd) & "' "
		If Trim(Chart) <> "" Then
			SQL = SQL & " AND cl_chart = '" & EscapeSqlValue(Chart) & "' "
		End If

		SQL = SQL & " ORDER BY cl_auto"
		myDT = My_SELECT(myCon, SQL, WSREC.DBDir)

		If myDT.Rows.Count = 0 Then
			myDT = Nothing
			desGubun04Destruction = False
			Exit Function
		End If

		K = 0
		I = myDT.Rows.Count
		For Each DR In myDT.Rows
			' DoEvents keeps the form responsive and lets Bar repaint during a long loop.
			Application.DoEvents()
			K = K + 1
			cl_auto = Trim(DR("cl_auto") & "")
			' For each key, the attribute rows are deleted before the parent certificatelist row,
			' so a parent row is removed only after its attributes.
			SQL = " DELETE FROM certificatelistattr "
			SQL = SQL & " WHERE cla_clauto = '" & EscapeSqlValue(cl_auto) & "' "
			My_EXECUTE(myCon, SQL, WSREC.DBDir)
			SQL = " DELETE FROM certificatelist "
			SQL = SQL & " WHERE cl_auto = '" & EscapeSqlValue(cl_auto) & "' "
			My_EXECUTE(myCon, SQL, WSREC.DBDir)


			' K/I is a Double that Option Strict Off converts to the Integer progress value. For
			' example, with K = 1 and I = 3 the result is 33.33, which becomes 33, and the last
			' row gives 100.
			Bar.Value = K / I * 100
		Next 
		myDT = Nothing

		desGubun04Destruction = True
		
	End Function
	
	''' <summary>
	''' Picks the target databases from the doctor table and runs chungDatabaseDestruction on each
	''' one. It returns True if any of those calls reported a month in range, and False when the
	''' doctor table is empty.
	''' </summary>
	Private Function desGubun10Destruction(ByVal Symd As String, ByVal Eymd As String, Optional ByVal Chart As String = "") As Boolean
		
		Dim SQL As String
		
		Dim Saup As String
		Dim dbNAME As String
		Dim DR As DataRow
		Dim myDT As DataTable
		Dim bRtn As Boolean
		
		' doctor_kwamok is compared with '80' as text, so the flag is '1' for any value sorting at
		' or after '80'. Because DISTINCT covers both columns, a doctor_saup value with doctors on
		' both sides of that line appears twice and goes through both branches below.
		SQL = " SELECT DISTINCT doctor_saup, IF ( doctor_kwamok >= '80', '1', '0' ) AS doctor_hanbang FROM doctor "
		SQL = SQL & " ORDER BY doctor_saup ASC "
		myDT = My_SELECT(myCon, SQL, WSREC.DBDir)

		If myDT.Rows.Count = 0 Then
			myDT = Nothing
			desGubun10Destruction = False
			Exit Function
		End If

		bRtn = False

		For Each DR In myDT.Rows
			Saup = Trim(DR("doctor_saup") & "")
			If Trim(DR("doctor_hanbang") & "") = "1" Then
				' Rows with the flag set are processed in two databases, WSREC.Setup38 & Saup and
				' WSREC.Setup39 & Saup. Other rows use WSREC.GdiskDir & Saup and WSREC.DiskDir &
				' Saup.
				dbNAME = WSREC.Setup38 & Saup
				If chungDatabaseDestruction(Symd, Eymd, dbNAME, Saup, True, Chart) = True Then
					bRtn = True
				End If
				dbNAME = WSREC.Setup39 & Saup
				If chungDatabaseDestruction(Symd, Eymd, dbNAME, Saup, True, Chart) = True Then
					bRtn = True
				End If
			Else
				'Gdisk Data Destruction
				dbNAME = WSREC.GdiskDir & Saup
				If chungDatabaseDestruction(Symd, Eymd, dbNAME, Saup, False, Chart) = True Then
					bRtn = True
				End If
				'Disk Data Destruction
				dbNAME = WSREC.DiskDir & Saup
				If chungDatabaseDestruction(Symd, Eymd, dbNAME, Saup, False, Chart) = True Then
					bRtn = True
				End If
			End If
		Next 
		myDT = Nothing
		desGubun10Destruction = bRtn
		
	End Function
	''' <summary>
	''' Lists every table in dbNAME whose name starts with "gi". For each one whose embedded month
	''' lies in the range, it clears that table and its sibling tables. The result is True if at
	''' least one gi table fell in range, and False when dbNAME has no gi tables.
	''' </summary>
	Private Function chungDatabaseDestruction(ByVal Symd As String, ByVal Eymd As String, ByVal dbNAME As String, ByVal Saup As String, Optional ByVal Hanbang As Boolean = False, Optional ByVal Chart As String = "") As Boolean
		
		Dim SQL As String
		Dim gisTableName As String
		Dim gcsTableName As String
		Dim gsrnTableName As String
		Dim gnTableName As String
		Dim getTableName As String
		Dim gttTableName As String
		Dim gyTableName As String
		Dim mySUFFIX As String
		Dim I As Integer
		Dim K As Integer
		Dim myDT As DataTable
		Dim DR As DataRow
		Dim bResult As Boolean

		Bar.Value = 0
		' The database name is placed in the SQL text as given, without escaping.
		SQL = " SHOW TABLES FROM " & dbNAME & " LIKE 'gi%' "
		myDT = My_SELECT(myCon, SQL, dbNAME)
		If myDT.Rows.Count = 0 Then
			myDT = Nothing
			chungDatabaseDestruction = False
			Exit Function
		End If

		For Each DR In myDT.Rows
			Application.DoEvents()
			K = K + 1
			I = myDT.Rows.Count
			gisTableName = Trim(DR(0) & "")
			'입원번호 or 외래접수번호에 따른 차트별(환자별) 조각조각 지우기
			'정리 Option을 이용하여 해당기간의 입원환자조각을 지우기
			If Mid(gisTableName, 6, 6) < Microsoft.VisualBasic.Left(Symd, 6) Or Mid(gisTableName, 6, 6) > Microsoft.VisualBasic.Left(Eymd, 6) Then
			Else
				' The nine characters after "gi" form the shared suffix. For example,
				' "giab1202305" yields "ab1202305", so the sibling tables are "gcab1202305",
				' "gsab1202305" and so on.
				mySUFFIX = Mid(gisTableName, 3, 9)
				gcsTableName = "gc" & mySUFFIX '컨텐츠 paragraph
				gsrnTableName = "gs" & mySUFFIX '컨텐츠 이미지 loc 정보
				gnTableName = "gn" & mySUFFIX '결과지 파일 TABLE
				getTableName = "ge" & mySUFFIX
				gttTableName = "gt" & mySUFFIX
				gyTableName = "gy" & mySUFFIX

				If TableExist(myCon, "", dbNAME, gcsTableName, False) = True Then
					' Without a chart, the whole sibling table is emptied, not just the rows in
					' the date range, because the month was already matched by the table name.
					SQL = " DELETE FROM " & gcsTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE gc_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If

				If TableExist(myCon, "", dbNAME, gsrnTableName, False) = True Then
					SQL = " DELETE FROM " & gsrnTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE gs_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If

				If TableExist(myCon, "", dbNAME, gnTableName, False) = True Then
					SQL = " DELETE FROM " & gnTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE gn_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If

				If TableExist(myCon, "", dbNAME, getTableName, False) = True Then
					SQL = " DELETE FROM " & getTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE ge_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If

				If TableExist(myCon, "", dbNAME, gyTableName, False) = True Then
					SQL = " DELETE FROM " & gyTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE gy_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If

				If TableExist(myCon, "", dbNAME, gttTableName, False) = True Then
					' The gt table has no chart filter here: it is emptied only when no chart is
					' given, and left as is for a single-chart run.
					If Trim(Chart) = "" Then
						SQL = " DELETE FROM " & gttTableName & " "
						My_EXECUTE(myCon, SQL, dbNAME)
					End If
				End If

				' The gi table itself is cleared last, after the tables that share its suffix.
				If TableExist(myCon, "", dbNAME, gisTableName, False) = True Then
					SQL = " DELETE FROM " & gisTableName & " "
					If Trim(Chart) <> "" Then
						SQL = SQL & " WHERE gi_chart = '" & EscapeSqlValue(Chart) & "' "
					End If
					My_EXECUTE(myCon, SQL, dbNAME)
				End If
				' bResult records that at least one month matched, whether or not any row was
				' actually deleted.
				bResult = True
			End If
			' K counts every gi table listed, in range or not, so the bar reaches 100 after the
			' last table.
			Bar.Value = K / I * 100
		Next 
		myDT = Nothing
		chungDatabaseDestruction = bResult
	End Function
	''' <summary>
	''' Disables the form's buttons while listLoad runs and turns them back on only after it
	''' returns, so another click cannot start an overlapping reload.
	''' </summary>
	Private Sub cmdSeek_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSeek.Click
		buttonEnabled(False)
		listLoad()
		buttonEnabled(True)
	End Sub
End Class
