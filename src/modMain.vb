Imports System.Configuration
Imports MySql.Data.MySqlClient
Imports pelnodexModCommon.modCommon

Module modMain
    ''' <summary>The program name that userauth grants permissions for.</summary>
    Public PROGRAM As String

    ''' <summary>
    ''' galbeVan.exe [user id]: connects, names this computer, creates the ledger tables when
    ''' absent and checks the user before the window opens.
    ''' </summary>
    Public Sub Main(ByVal args As String())
        If args.Length > 0 Then Username = args(0)
        dbConnect()
        comNameSeeks()
        baseTableCreate()
        If userCheck(PROGRAM) = False Then Exit Sub

        Application.EnableVisualStyles()
        Dim frmMain As New frmEMRDestruction
        If frmMain.firstSetting() = True Then Application.Run(frmMain)
    End Sub

    ''' <summary>
    ''' Reads the settings beside the program (App.config), fills WSREC and opens myCon.
    ''' </summary>
    Public Sub dbConnect()
        Dim cfg As Configuration = ConfigurationManager.OpenExeConfiguration(GetType(modMain).Assembly.Location)
        With cfg.AppSettings.Settings
            WSREC.DBDir = .Item("DBDir").Value
            WSREC.JinryoDir = .Item("JinryoDir").Value
            WSREC.MisDir = .Item("MisDir").Value
            WSREC.GdiskDir = .Item("GdiskDir").Value
            WSREC.DiskDir = .Item("DiskDir").Value
            WSREC.Setup38 = .Item("Setup38").Value
            WSREC.Setup39 = .Item("Setup39").Value
            PROGRAM = .Item("Program").Value
        End With
        gDatabaseName = WSREC.DBDir
        myCon = New MySqlConnection(cfg.ConnectionStrings.ConnectionStrings("his").ConnectionString)
        myCon.Open()
    End Sub
End Module
