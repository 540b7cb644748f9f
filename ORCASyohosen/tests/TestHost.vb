' Provides the plumbing shared by the test classes. A background STA thread runs a message loop
' around a hidden form, and Ui runs every form action there through that form's Invoke. A 100 ms
' WinForms timer on the same thread closes each open frmKaniPass or MessageBoxForm and appends its
' title to Captions, which tests clear and read under SyncLock. Db runs one parameterised
' statement on a new Npgsql connection to the local orca database. The assembly attribute turns
' off parallel runs because tests share the thread, Captions, the tables and output files.
Imports System.Threading
Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One UI thread for every test, an auto-closer for message boxes and the trial dialog, and the
''' stand-in ORCA database (stubs/orca) that the tests fill.
''' </summary>
Public Module TestHost
    ''' <summary>
    ''' Written from the UI thread's timer and read by tests, so access goes through SyncLock.
    ''' </summary>
    Public ReadOnly Captions As New List(Of String)
    Private uiForm As Form

    Private Sub EnsureUi()
        If uiForm IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Dim f As New Form
                                ' Reading Handle creates the window, so Invoke works although the
                                ' form is never shown.
                                Dim h As IntPtr = f.Handle
                                Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler tm.Tick, AddressOf CloseModals
                                tm.Start()
                                uiForm = f
                                ' Signals only after uiForm is set, so the caller's WaitOne cannot
                                ' see it unset.
                                ready.Set()
                                Application.Run()
                            End Sub)
        ' WinForms and its dialogs need a single-threaded apartment, and a background thread does
        ' not keep the process alive.
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    Private Sub CloseModals(ByVal sender As Object, ByVal e As EventArgs)
        ' Forms are collected first and closed afterwards, since closing changes OpenForms while
        ' it is being enumerated.
        Dim lst As New List(Of Form)
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmKaniPass OrElse f.GetType().Name = "MessageBoxForm" Then lst.Add(f)
        Next
        For Each f As Form In lst
            SyncLock Captions
                Captions.Add(f.Text)
            End SyncLock
            f.Close()
        Next
    End Sub

    Public Sub Ui(ByVal act As Action)
        EnsureUi()
        uiForm.Invoke(act)
    End Sub

    Public Function Ui(Of T)(ByVal fn As Func(Of T)) As T
        EnsureUi()
        ' Invoke returns Object, so the delegate's result is cast back to T.
        Return CType(uiForm.Invoke(fn), T)
    End Function

    Public Sub Db(ByVal sql As String, ByVal ParamArray args() As Object)
        Using cn As New NpgsqlConnection("Host=localhost;Port=5432;Database=orca;Username=orca;Password=orca")
            cn.Open()
            Using cmd As New NpgsqlCommand(sql, cn)
                For i As Integer = 0 To args.Length - 1
                    ' Arguments bind by position to @p0, @p1 and so on in the SQL.
                    cmd.Parameters.AddWithValue("p" & i, args(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub ResetDb()
        Db("TRUNCATE tbl_ptnum, tbl_ptinf, tbl_hkncombi, tbl_pthkninf, tbl_ptkohinf, tbl_syskanri")
    End Sub

    ''' <summary>Shows frmMain as the program does: its Load runs the trial check for real.</summary>
    Public Function OpenMain() As frmMain
        Ui(Sub()
               ' Points the program's connection globals at the same database Db uses before
               ' Put_Sys_ORCA2 runs.
               strORCAIPAddress = "localhost"
               strORCAPort = "5432"
               strORCADBName = "orca"
               strORCAUser = "orca"
               strORCAPassword = "orca"
               Put_Sys_ORCA2()
           End Sub)
        Return Ui(Function()
                      Dim f As New frmMain
                      ' Show runs frmMain_Load on the UI thread, the trial check included.
                      f.Show()
                      Return f
                  End Function)
    End Function

    Public Sub CloseMain(ByVal f As frmMain)
        Ui(Sub()
               f.Close()
               f.Dispose()
               ' Closes the program's shared reader and connection after the form is disposed.
               Close_NpgsqlDataRdr()
               NpgsqlConn.Close()
           End Sub)
    End Sub
End Module
