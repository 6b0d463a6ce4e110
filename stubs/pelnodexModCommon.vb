' Stand-in for the maker's pelnodexModCommon library: the shared connection and database names,
' queries run in a named database, table checks and creation, messages, and the sign-in
' permission service (authReadFromID), a plain stand-in reading table userauth.
Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Namespace pelnodexModCommon

    Public Structure wsRecord
        Dim DBDir As String
        Dim JinryoDir As String
        Dim MisDir As String
        Dim GdiskDir As String
        Dim DiskDir As String
        Dim Setup38 As String
        Dim Setup39 As String
    End Structure

    Public Module modCommon
        Public myCon As MySqlConnection
        Public WSREC As wsRecord
        Public gDatabaseName As String
        Public LogoutTimerMessage As String = ""
        Public LogoutTimerMessageList As New List(Of String)

        ''' <summary>
        ''' When set (by a test), Msg gives it the text and buttons and returns its answer instead
        ''' of showing the MessageBox.
        ''' </summary>
        Public MsgAnswer As Func(Of String, MessageBoxButtons, DialogResult)

        Private Sub UseDatabase(ByVal con As MySqlConnection, ByVal dbName As String)
            If con.State <> ConnectionState.Open Then con.Open()
            If dbName <> "" AndAlso con.Database <> dbName Then con.ChangeDatabase(dbName)
        End Sub

        ''' <summary>Runs the query in the named database and returns its rows.</summary>
        Public Function My_SELECT(ByVal con As MySqlConnection, ByVal SQL As String, ByVal dbName As String) As DataTable
            UseDatabase(con, dbName)
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter(SQL, con)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>Runs the statement in the named database and returns the rows it touched.</summary>
        Public Function My_EXECUTE(ByVal con As MySqlConnection, ByVal SQL As String, ByVal dbName As String) As Integer
            UseDatabase(con, dbName)
            Using cmd As New MySqlCommand(SQL, con)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>True when the server has the table in the database. The kind names the layout
        ''' for TableCreate and plays no part here.</summary>
        Public Function TableExist(ByVal con As MySqlConnection, ByVal kind As String, ByVal dbName As String, ByVal tableName As String, Optional ByVal showMessage As Boolean = True) As Boolean
            UseDatabase(con, dbName)
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema = @db AND table_name = @tbl", con)
                cmd.Parameters.AddWithValue("@db", dbName)
                cmd.Parameters.AddWithValue("@tbl", tableName)
                Return Convert.ToInt32(cmd.ExecuteScalar()) > 0
            End Using
        End Function

        ''' <summary>
        ''' Creates the table from the program's schema folder: the file named by the longest
        ''' schema name that begins the table name (emrdeslist for emrdeslistPC1, jr for jr201001),
        ''' with the table's own name put in.
        ''' </summary>
        Public Sub TableCreate(ByVal con As MySqlConnection, ByVal kind As String, ByVal dbName As String, ByVal tableName As String)
            Dim schema As String = ""
            For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema"), "*.sql")
                Dim name As String = Path.GetFileNameWithoutExtension(f)
                If tableName.StartsWith(name) AndAlso name.Length > Path.GetFileNameWithoutExtension(schema).Length Then schema = f
            Next
            If schema = "" Then Throw New ArgumentException("No schema for table " & tableName)
            Dim SQL As String = File.ReadAllText(schema).Replace("CREATE TABLE " & Path.GetFileNameWithoutExtension(schema) & " ", "CREATE TABLE " & tableName & " ")
            My_EXECUTE(con, SQL, dbName)
        End Sub

        Public Function Msg(ByVal text As String, ByVal buttons As MessageBoxButtons, ByVal icon As Integer, ByVal caption As String) As DialogResult
            If MsgAnswer IsNot Nothing Then Return MsgAnswer(text, buttons)
            Return MessageBox.Show(text, caption, buttons, If(icon = 1, MessageBoxIcon.Information, MessageBoxIcon.None))
        End Function

        ''' <summary>Mode 0: the text as it is stored, trimmed; the inserts escape it themselves.</summary>
        Public Function SqlStr(ByVal text As String, ByVal mode As Integer) As String
            Return Trim(text & "")
        End Function

        ''' <summary>True when a form of that name is open.</summary>
        Public Function FormActing(ByVal formName As String) As Boolean
            For Each f As Form In Application.OpenForms
                If f.Name = formName Then Return True
            Next
            Return False
        End Function

        ''' <summary>The days of the month, two digits.</summary>
        Public Function NalsuGaesan2(ByVal year As String, ByVal month As String) As String
            Return Format(Date.DaysInMonth(CInt(Val(year)), CInt(Val(month))), "00")
        End Function

        ''' <summary>A number put in the pattern (20190515 with 0000-00-00); other text as it is.</summary>
        Public Function sFormat(ByVal value As String, ByVal pattern As String) As String
            If IsNumeric(value) Then Return Format(Val(value), pattern)
            Return value & ""
        End Function

        <System.Runtime.CompilerServices.Extension()>
        Public Sub SafePrint(ByVal owner As Control, ByVal spr As FarPoint.Win.Spread.FpSpread, ByVal sheetIndex As Integer)
            spr.PrintSheet(sheetIndex)
        End Sub

        ''' <summary>
        ''' Sign-in/permission stand-in: reads the six-digit permission string of (user, program)
        ''' from userauth into All, aSelect, aInsert, aUpdate, aDelete, aPrint and authIndex. No
        ''' row: the message (when asked) and False.
        ''' </summary>
        Public Function authReadFromID(ByVal user As pelnodexVarSetup.clsVarSetup.userRecord, ByVal program As String, ByVal showMessage As Boolean) As Boolean
            UseDatabase(myCon, WSREC.DBDir)
            Dim index As String
            Using cmd As New MySqlCommand("SELECT ua_index FROM userauth WHERE ua_id = @id AND ua_program = @program", myCon)
                cmd.Parameters.AddWithValue("@id", user.ID)
                cmd.Parameters.AddWithValue("@program", program)
                index = Trim(cmd.ExecuteScalar() & "")
            End Using
            If index = "" Then
                If showMessage Then Msg("사용자'" & user.Name & "'는 " & program & " 사용권한이 없습니다.!!", MessageBoxButtons.OK, 1, "")
                Return False
            End If
            index = index.PadRight(6, "0"c)
            user.All = index.Substring(0, 1)
            user.aSelect = index.Substring(1, 1)
            user.aInsert = index.Substring(2, 1)
            user.aUpdate = index.Substring(3, 1)
            user.aDelete = index.Substring(4, 1)
            user.aPrint = index.Substring(5, 1)
            user.authIndex = index.Substring(0, 6)
            Return True
        End Function

    End Module

End Namespace
