Imports System.IO
Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins the program as Sub Main does (settings, connection, computer name, ledger tables, the
''' sample user), answers Msg and the modal dialogs, and sets up rows for the tests.
''' </summary>
Public Class TestSupport
    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared Answer As DialogResult = DialogResult.Yes

    Shared Sub New()
        Environment.SetEnvironmentVariable("SPREAD_PRINT_DIR", Path.Combine(Path.GetTempPath(), "galbeVan-print"))
        dbConnect()
        comNameSeeks()
        baseTableCreate()
        MsgAnswer = Function(text, buttons)
                        Messages.Add(text)
                        Return If(buttons = MessageBoxButtons.OK, DialogResult.OK, Answer)
                    End Function
    End Sub

    ''' <summary>Signs the sample user in and clears the messages.</summary>
    Public Shared Sub SignIn(Optional ByVal userId As String = "emr01")
        Username = userId
        Messages.Clear()
        Answer = DialogResult.Yes
        Assert.True(userCheck(PROGRAM))
    End Sub

    ''' <summary>Runs a statement in the named database, values given as @0, @1, ...</summary>
    Public Shared Sub Exec(ByVal db As String, ByVal sql As String, ParamArray values() As Object)
        Scalar(db, sql, values)
    End Sub

    Public Shared Function Scalar(ByVal db As String, ByVal sql As String, ParamArray values() As Object) As Object
        myCon.ChangeDatabase(db)
        Using cmd As New MySqlCommand(sql, myCon)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Shared Sub Empty(ByVal db As String, ParamArray tables() As String)
        For Each t As String In tables
            Exec(db, "DELETE FROM " & t)
        Next
    End Sub

    ''' <summary>Empties the table, then inserts the rows, each row's values split by "|".</summary>
    Public Shared Sub Fill(ByVal db As String, ByVal table As String, ByVal columns As String, ParamArray rows() As String)
        Empty(db, table)
        For Each r As String In rows
            Dim values() As String = r.Split("|"c)
            Exec(db, $"INSERT INTO {table} ({columns}) VALUES ({String.Join(", ", values.Select(Function(v, i) "@" & i))})", values)
        Next
    End Sub

    Public Shared Sub CloseForms()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Runs action, which opens a modal dialog, and hands the dialog to answer once it shows.
    ''' Returns whether a dialog showed.
    ''' </summary>
    Public Shared Function WithDialog(ByVal answer As Action(Of Form), ByVal action As Action) As Boolean
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim shown As Boolean = False
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not before.Contains(f) AndAlso f.Visible)
                               If dlg Is Nothing Then Exit Sub
                               t.Stop()
                               shown = True
                               answer(dlg)
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return shown
    End Function

    Public Shared SuggestedName As String

    ''' <summary>Answers a save dialog: notes the name it suggests, types the path and presses Save.</summary>
    Public Shared Function SaveTo(ByVal fileName As String) As Action(Of Form)
        If File.Exists(fileName) Then File.Delete(fileName)
        Return Sub(dlg)
                   Dim box As ComboBox = dlg.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".xlsx"))
                   SuggestedName = box.Text
                   box.Text = fileName
                   dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>The rows of an .xlsx file, the first being the column labels.</summary>
    Public Shared Function ExcelRows(ByVal fileName As String) As List(Of String())
        Return MiniExcelLibs.MiniExcel.QueryAsDataTable(fileName, useHeaderRow:=False).Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray.Select(Function(v) Convert.ToString(v)).ToArray()).ToList()
    End Function

    Public Shared Function PrintCount() As Integer
        Dim folder As String = Path.Combine(Path.GetTempPath(), "galbeVan-print")
        Return If(Directory.Exists(folder), Directory.GetFiles(folder).Length, 0)
    End Function

    ''' <summary>The text file that the last print wrote.</summary>
    Public Shared Function LastPrint() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "galbeVan-print")
        Return File.ReadAllText(Directory.GetFiles(folder).OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).Last())
    End Function
End Class
