Imports System.Data.SQLite
Imports System.Globalization
Imports System.Threading

''' <summary>
''' The start of SybeRex: the globals the forms share, the database beside the exe and the
''' single running copy.
''' </summary>
Public Module modMain

    Public cn As SQLiteConnection
    Public lang As String = "En"
    Public shutdown As Boolean
    Public PageCount As Integer
    Public transferringItemsADB As ArrayList
    Public transferringItemsHOT As ArrayList
    Public Oldname As String
    ''' <summary>
    ''' Held locked while this copy runs, so a second copy can tell that one is running.
    ''' </summary>
    Private instanceLock As FileStream

    Private ReadOnly Schema As String() = {
        "CREATE TABLE IF NOT EXISTS tbl_SearchedDevice(DeviceName TEXT, IPAddress TEXT, MacAdd TEXT)",
        "CREATE TABLE IF NOT EXISTS tbl_AutoShut(ShutType TEXT, Hours TEXT, Minutes TEXT)",
        "CREATE TABLE IF NOT EXISTS tbl_Backup(SourcePath TEXT, DestinationPath TEXT, FrequncyType TEXT, Daily TEXT, WeekDays TEXT, Monthly TEXT, AfterDay TEXT, SelectedDate TEXT, rundate TEXT, runtime TEXT, Status TEXT, ID INTEGER PRIMARY KEY AUTOINCREMENT, Suser TEXT, SPassword TEXT, Duser TEXT, DPassword TEXT)",
        "CREATE TABLE IF NOT EXISTS tbl_hotsync(SourcePath TEXT, DestinationPath TEXT, Direction TEXT, Action TEXT, FrequncyType TEXT, Daily TEXT, WeekDays TEXT, Monthly TEXT, AfterDay TEXT, SelectedDate TEXT, rundate TEXT, runtime TEXT, status TEXT, ID INTEGER PRIMARY KEY AUTOINCREMENT, Suser TEXT, SPassword TEXT, Duser TEXT, DPassword TEXT)",
        "CREATE TABLE IF NOT EXISTS tbl_DuplicateApp(mode TEXT)",
        "INSERT INTO tbl_AutoShut SELECT 'DISABLE','0','0' WHERE NOT EXISTS (SELECT 1 FROM tbl_AutoShut)",
        "INSERT INTO tbl_DuplicateApp SELECT '0' WHERE NOT EXISTS (SELECT 1 FROM tbl_DuplicateApp)"}

    Public Sub Main()
        If Not StartDatabase(Path.Combine(Application.StartupPath, "SybeRex.db")) Then Return
        Application.EnableVisualStyles()
        Application.Run(New frmNewmain)
    End Sub

    ''' <summary>
    ''' Opens the database at dbPath, making it and its tables when missing, and picks lang from
    ''' the UI culture. Returns False when another copy already runs: that copy is then asked,
    ''' through tbl_DuplicateApp, to show its window.
    ''' </summary>
    Public Function StartDatabase(ByVal dbPath As String) As Boolean
        Dim twoLetter As String = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
        lang = If(Array.IndexOf(New String() {"en", "ja", "zh", "fr", "es", "de"}, twoLetter) >= 0, StrConv(twoLetter, VbStrConv.ProperCase), "En")
        cn = New SQLiteConnection("Data Source=" & dbPath)
        Dim SC As New SQLiteCommand With {.Connection = cn}
        Try
            cn.Open()
            For Each sql As String In Schema
                SC.CommandText = sql
                SC.ExecuteNonQuery()
            Next
            Try
                instanceLock = New FileStream(dbPath & ".lock", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                instanceLock.Lock(0, 1)
            Catch ex As IOException
                instanceLock.Close()
                SC.CommandText = "update tbl_DuplicateApp set mode='1'"
                SC.ExecuteNonQuery()
                Return False
            End Try
        Finally
            cn.Close()
        End Try
        Return True
    End Function

End Module
