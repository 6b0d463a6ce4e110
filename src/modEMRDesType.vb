' Defines the in-memory shapes of the edl list rows and edsl sub-list rows, with helpers that
' reset them, fill them from a DataRow and write them back with MySQL REPLACE statements through
' My_EXECUTE. It also builds the fixed lookup tables of gubun and kind codes. desGubunSetting
' calls one desKindSetting routine per gubun, so each gubun entry carries its own kind array.
' edlAutoSeek finds the newest edl_auto for a date and gubun, and the sub-list record's edlAuto
' field holds a value of that same kind. All SQL values pass through SqlText before being quoted
' into the statement text.
Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon

Module modEMRDesType

    ''' <summary>
    ''' Code/name pair stored in sparse arrays whose index equals the numeric value of Kind, so
    ''' dkndR(11).Kind is "11"; slots that no setting routine fills keep Nothing in both fields.
    ''' </summary>
    Public Structure desKindRecord
        Dim Kind As String
        Dim kindName As String
    End Structure

    ''' <summary>
    ''' One record category with its own kind table; kind codes repeat across categories with
    ''' different names ("16" appears under both "01" and "02"), so a Kind is only meaningful
    ''' together with its Gubun.
    ''' </summary>
    Public Structure desGubunRecord
        Dim Gubun As String
        Dim gubunName As String
        Dim KindRecords() As desKindRecord
    End Structure

    Public Structure emrDesListRecord
        Dim Auto As Double
        Dim Ymd As String
        Dim Gubun As String               '내부보관의무기간
        Dim Symd As String
        Dim Eymd As String
        Dim gubunName As String
        Dim Count As Integer
        Dim Reason As String
        Dim aOperator As String
        Dim Username As String
        Dim desDate As String
        Dim Computer As String
        Dim Etc1 As String
        Dim Etc2 As String
        Dim Etc3 As String
        Dim Etc4 As String
        Dim Etc5 As String
    End Structure

    Public Structure emrDesSubListRecord
        Dim Auto As Double
        Dim edlAuto As Double
        Dim Chart As String
        Dim Gubun As String
        Dim Kind As String
        Dim Symd As String
        Dim Eymd As String
        Dim Count As Integer
        Dim gubunName As String
        Dim kindName As String
        Dim tableName As String
        Dim databaseName As String
        Dim Suname As String
        Dim Sex As String
        Dim birthDay As String
        Dim Etc1 As String
        Dim Etc2 As String
        Dim Etc3 As String
        Dim Etc4 As String
        Dim Etc5 As String
        Dim SSymd As String
        Dim SEymd As String
    End Structure

    ''' <summary>
    ''' Appending "" turns Nothing into an empty string before escaping; the result has no
    ''' surrounding quotes, so every caller wraps it in single quotes itself.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        SqlText = MySqlHelper.EscapeString(value & "")
    End Function

    ''' <summary>
    ''' Resets the caller's record in place to empty strings and zeros rather than Nothing, so later
    ''' Trim and string concatenation see ordinary values.
    ''' </summary>
    Public Sub edlRecordClear(ByRef edlR As emrDesListRecord)
        edlR.Auto = 0
        edlR.Ymd = ""
        edlR.Gubun = ""
        edlR.Symd = ""
        edlR.Eymd = ""
        edlR.gubunName = ""
        edlR.Count = 0
        edlR.Reason = ""
        edlR.aOperator = ""
        edlR.Username = ""
        edlR.desDate = ""
        edlR.Computer = ""
        edlR.Etc1 = ""
        edlR.Etc2 = ""
        edlR.Etc3 = ""
        edlR.Etc4 = ""
        edlR.Etc5 = ""
    End Sub

    ''' <summary>
    ''' Same reset for a sub-list record, including the SSymd and SEymd fields.
    ''' </summary>
    Public Sub edslRecordClear(ByRef edslR As emrDesSubListRecord)
        edslR.Auto = 0
        edslR.edlAuto = 0
        edslR.Chart = ""
        edslR.Gubun = ""
        edslR.Kind = ""
        edslR.Symd = ""
        edslR.Eymd = ""
        edslR.Count = 0
        edslR.gubunName = ""
        edslR.kindName = ""
        edslR.databaseName = ""
        edslR.tableName = ""
        edslR.Suname = ""
        edslR.Sex = ""
        edslR.birthDay = ""
        edslR.Etc1 = ""
        edslR.Etc2 = ""
        edslR.Etc3 = ""
        edslR.Etc4 = ""
        edslR.Etc5 = ""
        edslR.SSymd = ""
        edslR.SEymd = ""
    End Sub

    ''' <summary>
    ''' Text columns are concatenated with "" first, so a DBNull becomes "" before Trim; edl_auto
    ''' and edl_count are assigned directly, so a DBNull in either raises a conversion error instead
    ''' of giving 0.
    ''' </summary>
    Public Function edlReadFromdR(ByVal dR As DataRow) As emrDesListRecord
        edlReadFromdR = New emrDesListRecord()
        edlReadFromdR.Auto = dR!edl_auto
        edlReadFromdR.Ymd = Trim(dR!edl_ymd & "")
        edlReadFromdR.Gubun = Trim(dR!edl_gubun & "")
        edlReadFromdR.Symd = Trim(dR!edl_symd & "")
        edlReadFromdR.Eymd = Trim(dR!edl_eymd & "")
        edlReadFromdR.gubunName = Trim(dR!edl_gubunname & "")
        edlReadFromdR.Count = dR!edl_count
        edlReadFromdR.Reason = Trim(dR!edl_reason & "")
        edlReadFromdR.aOperator = Trim(dR!edl_operator & "")
        edlReadFromdR.Username = Trim(dR!edl_username & "")
        edlReadFromdR.desDate = Trim(dR!edl_desdate & "")
        edlReadFromdR.Computer = Trim(dR!edl_computer & "")
        edlReadFromdR.Etc1 = Trim(dR!edl_etc1 & "")
        edlReadFromdR.Etc2 = Trim(dR!edl_etc2 & "")
        edlReadFromdR.Etc3 = Trim(dR!edl_etc3 & "")
        edlReadFromdR.Etc4 = Trim(dR!edl_etc4 & "")
        edlReadFromdR.Etc5 = Trim(dR!edl_etc5 & "")
    End Function

    ''' <summary>
    ''' Follows the same rules as edlReadFromdR: trimmed text with DBNull read as "", and direct
    ''' numeric assignment for edsl_auto, edsl_edlauto and edsl_count; no column is read into SSymd
    ''' or SEymd, so they keep their default.
    ''' </summary>
    Public Function edslReadFromdR(ByVal dR As DataRow) As emrDesSubListRecord
        edslReadFromdR = New emrDesSubListRecord()
        edslReadFromdR.Auto = dR!edsl_auto
        edslReadFromdR.edlAuto = dR!edsl_edlauto
        edslReadFromdR.Chart = Trim(dR!edsl_chart & "")
        edslReadFromdR.Gubun = Trim(dR!edsl_gubun & "")
        edslReadFromdR.Kind = Trim(dR!edsl_kind & "")
        edslReadFromdR.Symd = Trim(dR!edsl_symd & "")
        edslReadFromdR.Eymd = Trim(dR!edsl_eymd & "")
        edslReadFromdR.Count = dR!edsl_count
        edslReadFromdR.gubunName = Trim(dR!edsl_gubunname & "")
        edslReadFromdR.kindName = Trim(dR!edsl_kindname & "")
        edslReadFromdR.databaseName = Trim(dR!edsl_databasename & "")
        edslReadFromdR.tableName = Trim(dR!edsl_tablename & "")
        edslReadFromdR.Suname = Trim(dR!edsl_suname & "")
        edslReadFromdR.Sex = Trim(dR!edsl_sex & "")
        edslReadFromdR.birthDay = Trim(dR!edsl_birthday & "")
        edslReadFromdR.Etc1 = Trim(dR!edsl_etc1 & "")
        edslReadFromdR.Etc2 = Trim(dR!edsl_etc2 & "")
        edslReadFromdR.Etc3 = Trim(dR!edsl_etc3 & "")
        edslReadFromdR.Etc4 = Trim(dR!edsl_etc4 & "")
        edslReadFromdR.Etc5 = Trim(dR!edsl_etc5 & "")
    End Function

    Public Sub desKindSetting01(ByRef dkndR() As desKindRecord)
        ' Upper bound 16 matches the highest code set below; ReDim Preserve keeps any entries
        ' already present, and indices 0, 8 to 10, 14 and 15 stay empty.
        ReDim Preserve dkndR(16)
        With dkndR(1)
            .Kind = "01"
            .kindName = "진료기록"
        End With
        With dkndR(2)
            .Kind = "02"
            .kindName = "경과기록"
        End With
        With dkndR(3)
            .Kind = "03"
            .kindName = "의사지시기록"
        End With
        With dkndR(4)
            .Kind = "04"
            .kindName = "PRN"
        End With
        With dkndR(5)
            .Kind = "05"
            .kindName = "협진기록"
        End With
        With dkndR(6)
            .Kind = "06"
            .kindName = "과거내역"
        End With
        With dkndR(7)
            .Kind = "07"
            .kindName = "수납내역"
        End With
        ' Codes 11 to 16 are the 한방 (Korean medicine) counterparts of codes 01, 02, 03 and 06
        ' above, placed ten higher.
        With dkndR(11)
            .Kind = "11"
            .kindName = "한방진료기록"
        End With
        With dkndR(12)
            .Kind = "12"
            .kindName = "한방경과기록"
        End With
        With dkndR(13)
            .Kind = "13"
            .kindName = "한방의사지시기록"
        End With
        With dkndR(16)
            .Kind = "16"
            .kindName = "한방과거내역"
        End With
    End Sub

    Public Sub desKindSetting02(ByRef dtypR() As desKindRecord)
        ' Bound 90 is the largest code used, so the array has 91 slots of which only eleven are
        ' filled.
        ReDim Preserve dtypR(90)
        With dtypR(10)
            .Kind = "10"
            .kindName = "약국처리기록"
        End With
        With dtypR(16)
            .Kind = "16"
            .kindName = "탕제실기록"
        End With
        With dtypR(17)
            .Kind = "17"
            .kindName = "탕약처방전"
        End With
        With dtypR(20)
            .Kind = "20"
            .kindName = "주사실처리기록"
        End With
        With dtypR(30)
            .Kind = "30"
            .kindName = "검사실처리기록"
        End With
        With dtypR(36)
            .Kind = "36"
            .kindName = "한방검사실처리기록"
        End With
        With dtypR(40)
            .Kind = "40"
            .kindName = "물리치료실처리기록"
        End With
        With dtypR(41)
            .Kind = "41"
            .kindName = "물리치료실경과기록"
        End With
        With dtypR(46)
            .Kind = "46"
            .kindName = "한방물리치료실처리기록"
        End With
        With dtypR(50)
            .Kind = "50"
            .kindName = "방사선실처리기록"
        End With
        With dtypR(90)
            .Kind = "90"
            .kindName = "방사선판독기록"
        End With
    End Sub

    Public Sub desKindSetting03(ByRef dtypR() As desKindRecord)
        ' Bound 53 covers the highest code below; the gaps 7 to 20, 25 to 30 and 33 to 50 remain
        ' unfilled.
        ReDim Preserve dtypR(53)
        With dtypR(1)
            .Kind = "01"
            .kindName = "간호기록"
        End With
        With dtypR(2)
            .Kind = "02"
            .kindName = "투약주사기록"
        End With
        With dtypR(3)
            .Kind = "03"
            .kindName = "바이탈사인지"
        End With
        With dtypR(4)
            .Kind = "04"
            .kindName = "간호처치기록"
        End With
        With dtypR(5)
            .Kind = "05"
            .kindName = "임상관찰기록"
        End With
        With dtypR(6)
            .Kind = "06"
            .kindName = "I/O Sheet"
        End With
        With dtypR(21)
            .Kind = "21"
            .kindName = "입퇴원간호기록"
        End With
        With dtypR(22)
            .Kind = "22"
            .kindName = "입퇴원기록지"
        End With
        With dtypR(23)
            .Kind = "23"
            .kindName = "간원서"
        End With
        With dtypR(24)
            .Kind = "24"
            .kindName = "간호력(정신과)"
        End With
        With dtypR(31)
            .Kind = "31"
            .kindName = "한방투약기록"
        End With
        With dtypR(32)
            .Kind = "32"
            .kindName = "한방간호처치기록"
        End With
        With dtypR(51)
            .Kind = "51"
            .kindName = "장기요양점검표"
        End With
        With dtypR(52)
            .Kind = "52"
            .kindName = "폐렴점검표"
        End With
        With dtypR(53)
            .Kind = "53"
            .kindName = "패혈증점검표"
        End With
    End Sub

    ''' <summary>
    ''' Fills indices 1 to 3 of an array sized to 10; entries 0 and 4 to 10 keep Nothing for Gubun
    ''' and KindRecords, so callers must skip them.
    ''' </summary>
    Public Sub desGubunSetting(ByRef dgbnR() As desGubunRecord)
        ReDim Preserve dgbnR(10)

        With dgbnR(1)
            .Gubun = "01"
            ' The name carries the retention period in years (10 here, 5 for the other two),
            ' matching the field comment on emrDesListRecord.Gubun.
            .gubunName = "진료기록(10)년"
            ' KindRecords is passed ByRef, so the ReDim Preserve inside desKindSetting01 creates
            ' the array from Nothing and stores it on this gubun entry.
            desKindSetting01(.KindRecords)
        End With
        With dgbnR(2)
            .Gubun = "02"
            .gubunName = "지원실기록(5년)"
            desKindSetting02(.KindRecords)
        End With
        With dgbnR(3)
            .Gubun = "03"
            .gubunName = "병동기록(5년)"
            desKindSetting03(.KindRecords)
        End With
    End Sub

    Public Sub edlTableinsert(ByVal tCon As MySqlConnection, ByVal edlTbl As String, ByVal edlR As emrDesListRecord, ByVal dbName As String)
        Dim sql As String = ""

        ' REPLACE removes an existing row with the same primary or unique key before inserting, so
        ' writing a record again overwrites it instead of failing.
        sql = " REPLACE INTO " & edlTbl & " "
        sql = sql & " ( edl_auto, edl_ymd, edl_gubun, edl_symd, edl_eymd, edl_gubunname, edl_count, edl_reason, edl_operator, "
        sql = sql & " edl_username, edl_desdate, edl_computer, edl_etc1, edl_etc2, edl_etc3, edl_etc4, edl_etc5 ) "
        sql = sql & " VALUES ( "
        sql = sql & " " & edlR.Auto & ", '" & SqlText(edlR.Ymd) & "', '" & SqlText(edlR.Gubun) & "', '" & SqlText(edlR.Symd) & "', '" & SqlText(edlR.Eymd) & "', '" & SqlText(edlR.gubunName) & "', "
        sql = sql & " " & edlR.Count & ", '" & SqlText(edlR.Reason) & "', '" & SqlText(edlR.aOperator) & "', '" & SqlText(edlR.Username) & "', "
        ' edl_desdate always takes the server's current time as yyyyMMddHHmmss text (for example
        ' 20240101093000 style digits); edlR.desDate is never written.
        sql = sql & " DATE_FORMAT(now(),'%Y%m%d%H%i%s'), '" & SqlText(edlR.Computer) & "', '" & SqlText(edlR.Etc1) & "', '" & SqlText(edlR.Etc2) & "', '" & SqlText(edlR.Etc3) & "', '" & SqlText(edlR.Etc4) & "', '" & SqlText(edlR.Etc5) & "' ) "
        Call My_EXECUTE(tCon, sql, dbName)
    End Sub

    ''' <summary>
    ''' Returns False without writing when Eymd is non-blank and ibwonExist(Chart, Eymd) reports
    ''' true; a blank Eymd skips that check entirely. Otherwise the statement is executed and True
    ''' is returned.
    ''' </summary>
    Public Function edslTableInsert(ByVal tCon As MySqlConnection, ByVal edslTbl As String, ByVal edslR As emrDesSubListRecord, ByVal dbName As String) As Boolean
        Dim sql As String = ""

        If Trim(edslR.Eymd) <> "" Then
            If ibwonExist(edslR.Chart, edslR.Eymd) Then
                edslTableInsert = False
                Exit Function
            End If
        End If

        sql = " REPLACE INTO " & edslTbl & " "
        sql = sql & " ( edsl_auto, edsl_edlauto, edsl_chart, edsl_gubun, edsl_kind, edsl_symd, edsl_eymd, edsl_count, edsl_gubunname, edsl_kindname, edsl_databasename, edsl_tablename, edsl_suname, edsl_sex, edsl_birthday, "
        sql = sql & " edsl_etc1, edsl_etc2, edsl_etc3, edsl_etc4, edsl_etc5 ) "
        sql = sql & " VALUES ( "
        ' Auto, edlAuto and Count are written unquoted as numbers; every text field goes through
        ' SqlText and single quotes.
        sql = sql & " " & edslR.Auto & ", " & edslR.edlAuto & ", '" & SqlText(edslR.Chart) & "', '" & SqlText(edslR.Gubun) & "', '" & SqlText(edslR.Kind) & "', '" & SqlText(edslR.Symd) & "', '" & SqlText(edslR.Eymd) & "', " & edslR.Count & ", '" & SqlText(edslR.gubunName) & "', '" & SqlText(edslR.kindName) & "', "
        sql = sql & " '" & SqlText(edslR.databaseName) & "', '" & SqlText(edslR.tableName) & "', '" & SqlText(edslR.Suname) & "', '" & SqlText(edslR.Sex) & "', '" & SqlText(edslR.birthDay) & "', '" & SqlText(edslR.Etc1) & "', '" & SqlText(edslR.Etc2) & "', '" & SqlText(edslR.Etc3) & "', '" & SqlText(edslR.Etc4) & "', '" & SqlText(edslR.Etc5) & "' ) "
        Call My_EXECUTE(tCon, sql, dbName)
        edslTableInsert = True
    End Function

    ''' <summary>
    ''' Returns the edl_auto of the first row after sorting in descending order, which is the
    ''' largest key for that date and gubun. For example, with rows 5 and 9 it returns 9. It returns
    ''' 0 when no row matches.
    ''' </summary>
    Public Function edlAutoSeek(ByVal tCon As MySqlConnection, ByVal edlTbl As String, ByVal Ymd As String, ByVal edlGubun As String, ByVal dbName As String) As Double
        Dim sql As String = ""
        Dim dTbl As DataTable

        sql = " SELECT edl_auto FROM " & edlTbl & " "
        sql = sql & " WHERE edl_ymd = '" & SqlText(Ymd) & "' "
        sql = sql & " AND edl_gubun = '" & SqlText(edlGubun) & "' "
        sql = sql & " ORDER BY edl_auto DESC "
        dTbl = My_SELECT(tCon, sql, dbName)
        If dTbl.Rows.Count = 0 Then
            edlAutoSeek = 0
        Else
            edlAutoSeek = dTbl.Rows(0)!edl_auto
        End If
        ' Only the local reference is cleared; the DataTable is not disposed here.
        dTbl = Nothing
    End Function

End Module
