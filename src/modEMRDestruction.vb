' Holds the shared state and helper routines used by the destruction screens: the application
' path, the signed-in user name and the computer name that suffixes per-computer tables. The
' lookup helpers query the main database named by WSREC.DBDir through My_SELECT. Chart numbers and
' the user name pass through SqlText before they are placed in SQL text. The remaining helpers map
' document kind codes to display names and build history table names from chart numbers.
' comNameSeeks must run before anything uses COMNAME, and Username must be set before userCheck is
' called.
Option Explicit On
Imports galbeVan.modEMRShareModule
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon

Module modEMRDestruction
    Public APPPATH As String

    Public Username As String
    ''' <summary>
    ''' Set by comNameSeeks and appended to table names such as emrdessublist, so each computer
    ''' works in its own table.
    ''' </summary>
    Public COMNAME As String 'My.Computer.Name

#Region "테이블 생성"
    ''' <summary>
    ''' Creates the two base tables in the main database only when TableExist reports them missing.
    ''' </summary>
    Public Sub baseTableCreate()
        If TableExist(myCon, "", WSREC.DBDir, "emrdeslist", False) = False Then
            TableCreate(myCon, "", WSREC.DBDir, "emrdeslist")
        End If
        If TableExist(myCon, "", WSREC.DBDir, "emrdessublist", False) = False Then
            TableCreate(myCon, "", WSREC.DBDir, "emrdessublist")
        End If
    End Sub
#End Region
#Region "기타 서브루틴"
    ''' <summary>
    ''' Escapes quotes and other special characters for use inside a MySQL string literal; Nothing
    ''' is treated as empty text.
    ''' </summary>
    Private Function SqlText(value As String) As String
        Return MySqlHelper.EscapeString(If(value, ""))
    End Function
    Public Sub comNameSeeks()
        COMNAME = My.Computer.Name
    End Sub
    ''' <summary>
    ''' Loads CurrentUser from the member row for Username, then checks that user's permission for
    ''' nProgram. A missing member shows a message and returns False. A failed permission check
    ''' clears CurrentUser, so no half-loaded user is left behind.
    ''' </summary>
    Public Function userCheck(nProgram As String) As Boolean
        Dim SQL As String
        SQL = " SELECT * FROM member "
        SQL = SQL & " WHERE user_id = '" & SqlText(Username) & "' "
        Dim myDr As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If myDr.Rows.Count = 0 Then
            myDr = Nothing
            Msg("사용자'" & Username & "'는 " & nProgram & " 사용권한이 없습니다.!!", MessageBoxButtons.OK, 1, "")
            Return False
        End If
        CurrentUser = usrReadFromdT(myDr)
        myDr = Nothing
        If authReadFromID(CurrentUser, nProgram, True) = False Then
            usrRecordClear(CurrentUser)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns the patient name for a chart and passes the sex and birth date back through the
    ''' ByRef parameters. If several rows match, the first one is used; if none match, all three
    ''' come back empty.
    ''' </summary>
    Public Function wjSunameSeek(ByVal Chart As String, Optional ByRef Sex As String = "", Optional ByRef birthDay As String = "") As String
        Dim SQL As String
        SQL = " SELECT wj_suname, wj_sex, wj_birthday FROM wj "
        SQL = SQL & " WHERE wj_chart = '" & SqlText(Chart) & "' "

        Dim myDr As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If myDr.Rows.Count = 0 Then
            Sex = ""
            birthDay = ""
            Return ""
        Else
            Sex = Trim(myDr.Rows(0).Item("wj_sex") & "")
            birthDay = Trim(myDr.Rows(0).Item("wj_birthday") & "")
            wjSunameSeek = Trim(myDr.Rows(0).Item("wj_suname") & "")
        End If
        myDr = Nothing
    End Function
    ''' <summary>
    ''' Maps a trimmed four-digit document kind code to its display name; any code not listed yields
    ''' an empty string.
    ''' </summary>
    Public Function jindanKindNameSeek(Kind As String) As String
        Select Case Trim(Kind)
            Case "0101" : jindanKindNameSeek = "일반진단서"
            Case "0102" : jindanKindNameSeek = "영문진단서"
            Case "0103" : jindanKindNameSeek = "상해진단서"
            Case "0104" : jindanKindNameSeek = "병사용진단서"
            Case "0105" : jindanKindNameSeek = "사망진단서"
            Case "0106" : jindanKindNameSeek = "후유장애진단서"
            Case "0107" : jindanKindNameSeek = "건강진단서"
            Case "0108" : jindanKindNameSeek = "장애진단서"
            Case "0109" : jindanKindNameSeek = "근로능력평가용진단서"
            Case "0111" : jindanKindNameSeek = "건강진단서 II"

            Case "0201" : jindanKindNameSeek = "진료소견서"
            Case "0202" : jindanKindNameSeek = "방사선소견서"
            Case "0203" : jindanKindNameSeek = "방사선소견서"
            Case "0205" : jindanKindNameSeek = "장기요양의사소견서"
            Case "0206" : jindanKindNameSeek = "첩약소견서"
            Case "0207" : jindanKindNameSeek = "안저소견서"
            Case "0208" : jindanKindNameSeek = "시각장애소견서"
            Case "0209" : jindanKindNameSeek = "뇌병변장애소견서"
            Case "0210" : jindanKindNameSeek = "뇌전증장애소견서"
            Case "0211" : jindanKindNameSeek = "심장장애판정기준표"
            Case "0212" : jindanKindNameSeek = "지체장애용소견서1"
            Case "0213" : jindanKindNameSeek = "지체장애용소견서2"

            Case "0301" : jindanKindNameSeek = "입원확인서"
            Case "0302" : jindanKindNameSeek = "진료확인서"
            Case "0303" : jindanKindNameSeek = "통원확인서"
            Case "0304" : jindanKindNameSeek = "수술확인서"

            Case "0401" : jindanKindNameSeek = "출생증명서"
            Case "0402" : jindanKindNameSeek = "영문출생증명서"
            Case "0403" : jindanKindNameSeek = "장애인증명서"
            Case "0404" : jindanKindNameSeek = "사산증명서"

            Case "0501" : jindanKindNameSeek = "진료의뢰서"
            Case "0502" : jindanKindNameSeek = "의료급여의뢰서"

            Case "0901" : jindanKindNameSeek = "의료급여일수 연장승인 신청서"
            Case "0902" : jindanKindNameSeek = "공무원채용신검"
            Case "0903" : jindanKindNameSeek = "일반채용신검"
            Case "0904" : jindanKindNameSeek = "장기요양5등급 예상자에 대한 치매진단 의견"
            Case Else : jindanKindNameSeek = ""
        End Select
    End Function
    ''' <summary>
    ''' Returns True when the chart has at least one it row whose it_teymd is empty.
    ''' </summary>
    Public Function ibwonExist(Chart As String, Ymd As String) As Boolean
        Dim SQL As String
        SQL = $" 
      SELECT * FROM it
      WHERE it_chart = '{SqlText(Chart)}'
      AND it_teymd = '' "
        Dim mysubDr As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)
        If mysubDr.Rows.Count < 1 Then
            Return False
        Else
            Return True
        End If
    End Function
    Public Function historyTableNameSeek(ByVal Chart As String, Optional tHanbang As Boolean = False) As String
        Dim qChart As String
        ' Numeric charts are bucketed into the next multiple of 1000 and padded to eight digits.
        ' For example, 12345 gives 12 + 1 = 13 thousands, so 00013000; an exact multiple such as
        ' 12000 also moves up to 00013000. Non-numeric charts are used unchanged.
        If IsNumeric(Chart) = True Then
            qChart = ((Val(Chart) \ 1000) + 1) * 1000
            qChart = Format(Val(qChart), "00000000")
        Else
            qChart = Chart
        End If

        Dim TblId As String

        ' tHanbang selects the hd prefix instead of d, giving names such as hd00013000 rather than
        ' d00013000.
        If tHanbang = True Then
            TblId = "hd" & qChart
        Else
            TblId = "d" & qChart
        End If

        Return TblId
    End Function
#End Region

End Module
