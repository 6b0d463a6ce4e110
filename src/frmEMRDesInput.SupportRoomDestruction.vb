' Deletes stored records whose date lies between a start and an end value, optionally limited to
' one chart value, for the kind codes listed in `_gubunRecords(2)`. `desGubun02Destruction` maps
' each kind code to a gd table and, if that table exists, passes it to `gdDestruction`. It then
' calls `jiwonDestruction` in every case. `jiwonDestruction` finds the ch-prefixed tables whose
' six-character suffix falls in the range and clears matching rows from them, from their hch and
' la companions, and then from breport, fd and besiklist. Every statement runs through
' `My_EXECUTE` on the shared `myCon` connection, with each value passed through `EscapeSqlValue`.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports DevComponents.DotNetBar
Imports pelnodexModCommon

Partial Public Class frmEMRDesInput
    Inherits DevComponents.DotNetBar.OfficeForm
    ''' <summary>
    ''' Returns True if at least one existing gd table was processed or `jiwonDestruction` found ch
    ''' tables. An empty Chart leaves the chart filter off, so rows of every chart in the range are
    ''' deleted.
    ''' </summary>
    Private Function desGubun02Destruction(ByVal Symd As String, ByVal Eymd As String, Optional ByVal Chart As String = "") As Boolean
        Dim result As Boolean = False

        ' `UBound` requires `KindRecords` to be a filled array. Kinds that match no case fall
        ' through and delete nothing.
        For xi As Integer = 0 To UBound(_gubunRecords(2).KindRecords)
            Select Case Trim(_gubunRecords(2).KindRecords(xi).Kind)
                Case "10"
                    If TableExist(myCon, "", WSREC.DBDir, "gd01", False) Then
                        If gdDestruction("gd01", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "16"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd01", False) Then
                        If gdDestruction("hgd01", Symd, Eymd, Chart) = True Then result = True
                    End If
                ' Kind "17" is matched but, like an unlisted kind, deletes nothing.
                Case "17"

                Case "20"
                    If TableExist(myCon, "", WSREC.DBDir, "gd02", False) Then
                        If gdDestruction("gd02", Symd, Eymd, Chart) = True Then result = True
                    End If

                Case "30"
                    If TableExist(myCon, "", WSREC.DBDir, "gd03", False) Then
                        If gdDestruction("gd03", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "36"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd03", False) Then
                        If gdDestruction("hgd03", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "40"
                    If TableExist(myCon, "", WSREC.DBDir, "gd04", False) Then
                        If gdDestruction("gd04", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "46"
                    If TableExist(myCon, "", WSREC.DBDir, "hgd02", False) Then
                        If gdDestruction("hgd02", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "50"
                    If TableExist(myCon, "", WSREC.DBDir, "gd05", False) Then
                        If gdDestruction("gd05", Symd, Eymd, Chart) = True Then result = True
                    End If
                Case "90"
                    If TableExist(myCon, "", WSREC.DBDir, "gd09", False) Then
                        If gdDestruction("gd09", Symd, Eymd, Chart) = True Then result = True
                    End If
            End Select
        Next

        ' Runs whatever kinds are listed, passing `WSREC.DBDir` as the schema to search.
        If jiwonDestruction(Symd, Eymd, WSREC.DBDir, Chart) = True Then result = True

        Return result
    End Function
    Private Function gdDestruction(ByVal gdTbl As String, ByVal Symd As String, ByVal Eymd As String, Optional ByVal Chart As String = "") As Boolean
        ' Both bounds are inclusive and are compared as text, so Symd and Eymd must share the
        ' fixed-width form stored in gd_ymd for the range to order correctly.
        Dim SQL As String = " DELETE FROM " & gdTbl & " "
        SQL = SQL & " WHERE gd_ymd >= '" & EscapeSqlValue(Symd) & "' "
        SQL = SQL & " AND gd_ymd <= '" & EscapeSqlValue(Eymd) & "' "

        If Trim(Chart) <> "" Then
            SQL = SQL & "AND gd_chart = '" & EscapeSqlValue(Chart) & "' "
        End If

        My_EXECUTE(myCon, SQL, WSREC.DBDir)

        ' Returns True whether or not any row matched, and the outcome of `My_EXECUTE` is not
        ' examined.
        Return True
    End Function
    Private Function jiwonDestruction(ByVal Symd As String, ByVal Eymd As String, ByVal dbName As String, Optional ByVal Chart As String = "") As Boolean
        ' The alias is built from the schema name; rows are read by position, not by this name.
        Dim colName As String = "tables_in_" & dbName
        Dim SQL As String = " SELECT table_name as " & colName & " FROM information_schema.tables "
        SQL = SQL & " WHERE table_schema = '" & EscapeSqlValue(dbName) & "' AND table_name LIKE 'ch%' ORDER BY table_name asc "

        Dim dt As DataTable = My_SELECT(myCon, SQL, WSREC.DBDir)

        ' With no ch tables, the method returns False before breport, fd and besiklist are
        ' touched, so those tables keep their rows.
        If dt.Rows.Count = 0 Then
            dt = Nothing

            Return False
        End If

        Dim tbl As String
        For Each tblrow As DataRow In dt.Rows
            tbl = Trim(tblrow(0) & "")

            ' The table's last six characters are compared as text with the first six of each
            ' bound. For example, with bounds starting "100001" and "100003", a suffix "100002" is
            ' kept and "100004" is skipped.
            If Microsoft.VisualBasic.Right(tbl, 6) < Microsoft.VisualBasic.Left(Symd, 6) Or _
               Microsoft.VisualBasic.Right(tbl, 6) > Microsoft.VisualBasic.Left(Eymd, 6) Then
                Continue For
            End If

            Dim subTbl As String = Microsoft.VisualBasic.Right(tbl, 6)

            ' The hch and la companions share the suffix. Each one is checked on its own, so if
            ' one is absent only that delete is skipped.
            Dim dchart As String = "hch" & subTbl
            Dim dlabo As String = "la" & subTbl

            If TableExist(myCon, "", dbName, tbl, False) Then
                SQL = " DELETE FROM " & tbl & " "
                SQL = SQL & " WHERE ch_ymd >= '" & EscapeSqlValue(Symd) & "' "
                SQL = SQL & " AND ch_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                If Trim(Chart) <> "" Then
                    SQL = SQL & " AND ch_chart = '" & EscapeSqlValue(Chart) & "' "
                End If
                My_EXECUTE(myCon, SQL, dbName)
            End If

            If TableExist(myCon, "", dbName, dchart, False) Then
                SQL = " DELETE FROM " & dchart & " "
                SQL = SQL & " WHERE ch_ymd >= '" & EscapeSqlValue(Symd) & "' "
                SQL = SQL & " AND ch_ymd <= '" & EscapeSqlValue(Eymd) & "' "
                If Trim(Chart) <> "" Then
                    SQL = SQL & " AND ch_chart = '" & EscapeSqlValue(Chart) & "' "
                End If
                My_EXECUTE(myCon, SQL, dbName)
            End If

            If TableExist(myCon, "", dbName, dlabo, False) Then
                SQL = " DELETE FROM " & dlabo & " "
                ' The la tables are filtered on slices of la_key: SQL `MID` is 1-based, so
                ' characters 21–28 are compared as the date and characters 6–13 as the chart.
                SQL = SQL & " WHERE MID(la_key, 21, 8) >= '" & EscapeSqlValue(Symd) & "' "
                SQL = SQL & " AND mid(la_key, 21, 8) <= '" & EscapeSqlValue(Eymd) & "' "
                If Trim(Chart) <> "" Then
                    SQL = SQL & " AND MID(la_key, 6, 8) = '" & EscapeSqlValue(Chart) & "' "
                End If
                My_EXECUTE(myCon, SQL, dbName)
            End If
        Next

        dt = Nothing

        ' These three deletes run only after at least one ch table was found. They target
        ' `WSREC.DBDir` rather than dbName, which the caller sets to the same value.
        If TableExist(myCon, "", WSREC.DBDir, "breport", False) Then
            SQL = " DELETE FROM breport "
            SQL = SQL & " WHERE bre_ymd >= '" & EscapeSqlValue(Symd) & "' "
            SQL = SQL & " AND bre_ymd <= '" & EscapeSqlValue(Eymd) & "' "
            If Trim(Chart) <> "" Then
                SQL = SQL & " AND bre_chart = '" & EscapeSqlValue(Chart) & "' "
            End If
            My_EXECUTE(myCon, SQL, WSREC.DBDir)
        End If

        If TableExist(myCon, "", WSREC.DBDir, "fd", False) Then
            SQL = " DELETE FROM fd "
            SQL = SQL & " WHERE fd_ymd >= '" & EscapeSqlValue(Symd) & "' "
            SQL = SQL & " AND fd_ymd <= '" & EscapeSqlValue(Eymd) & "' "
            If Trim(Chart) <> "" Then
                SQL = SQL & " AND fd_chart = '" & EscapeSqlValue(Chart) & "' "
            End If
            My_EXECUTE(myCon, SQL, WSREC.DBDir)
        End If

        If TableExist(myCon, "", WSREC.DBDir, "besiklist", False) Then
            SQL = " DELETE FROM besiklist "
            SQL = SQL & " WHERE bl_ymd >= '" & EscapeSqlValue(Symd) & "' "
            SQL = SQL & " AND bl_ymd <= '" & EscapeSqlValue(Eymd) & "' "
            If Trim(Chart) <> "" Then
                SQL = SQL & " AND bl_chart = '" & EscapeSqlValue(Chart) & "' "
            End If
            My_EXECUTE(myCon, SQL, WSREC.DBDir)
        End If

        ' Returns True once ch tables exist, even if every suffix lay outside the range.
        Return True
    End Function

End Class
