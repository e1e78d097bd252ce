' Shared test plumbing: the CI database (.ci/run loads db/ and seeds it), the settings file the program reads
' (vndlnx.dll, fields 0 unused | host | user | password | port), and answering MsgBoxes the code shows.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestDb
    ' The forms' own App_Path copies return the base folder as it is, which ends in a separator when the program
    ' runs but not in the runner's test domain (App_Path & "mysqldump.exe" ...): give it the program's form.
    Sub New()
        Dim setup = CType(GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(AppDomain.CurrentDomain), AppDomainSetup)
        setup.ApplicationBase = ZalneLia.connect.App_Path()
    End Sub

    Public ReadOnly Host As String = If(Environment.GetEnvironmentVariable("ZL_DB_HOST"), "127.0.0.1")
    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("ZL_DB_PORT"), "3306")
    Public ReadOnly User As String = If(Environment.GetEnvironmentVariable("ZL_DB_USER"), "zl")
    Public ReadOnly Pass As String = If(Environment.GetEnvironmentVariable("ZL_DB_PASS"), "zlpass")

    ' writes the settings file where the program looks for it, and connects the program's module
    Public Sub Connect()
        For Each d In {AppDomain.CurrentDomain.BaseDirectory, Application.StartupPath}
            IO.File.WriteAllText(IO.Path.Combine(d, "vndlnx.dll"), "x|" & Host & "|" & User & "|" & Pass & "|" & Port)
        Next
        ZalneLia.connect.connect_database1(Host, User, Pass, Port)
    End Sub

    ' raises a control's event as the user's key, click, double-click or leaving does
    Public Sub Raise(c As Control, onEvent As String, e As EventArgs)
        c.GetType().GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Public Function Scalar(sql As String, ParamArray args() As Object) As Object
        Using c As New MySqlConnection("server=" & Host & ";port=" & Port & ";user id=" & User & ";password=" & Pass & ";database=direct_selling;Allow Zero Datetime=True")
            c.Open()
            Using cmd As New MySqlCommand(sql, c)
                For i = 0 To args.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, args(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Exec(sql As String, ParamArray args() As Object)
        Scalar(sql, args)
    End Sub

    ' clicks a ribbon ButtonItem the way the ribbon does (the stand-in raises Click from PerformClick)
    Public Sub ClickItem(item As Object)
        item.GetType().GetMethod("PerformClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(item, Nothing)
    End Sub

    ' signs in through the program's own LoginForm, as a user does
    Public Sub SignIn(user As String, password As String, mb As MsgBoxCatcher)
        Connect()
        For Each open In Application.OpenForms.OfType(Of ZalneLia.Menu_Utama)().ToList()
            If open.Visible Then ClickItem(open.ButtonItem38)   ' Switch User first, as a user would
        Next
        mb.CloseForms.Add("early_kwitansi_list")
        Dim login = ZalneLia.My.Forms.LoginForm
        If Not login.Visible Then login.Show()
        Application.DoEvents()
        login.UsernameTextBox.Text = user
        login.PasswordTextBox.Text = password
        login.OK.PerformClick()
        Application.DoEvents()
    End Sub

    ' the main menu signed in as the seeded admin (every permission), signing in once when needed
    Public Function AdminMenu() As ZalneLia.Menu_Utama
        Dim menu = ZalneLia.My.Forms.Menu_Utama
        If Not menu.Visible OrElse Not CStr(menu.Tag).StartsWith("admin|") Then
            If menu.Visible Then ClickItem(menu.ButtonItem38)
            Using mb As New MsgBoxCatcher()
                SignIn("admin", "admin", mb)
            End Using
            menu = ZalneLia.My.Forms.Menu_Utama
        End If
        Return menu
    End Function

    ' clicks a menu button as the user does and returns the screen it embedded in Panel1
    Public Function OpenFromMenu(Of T As Form)(item As Object) As T
        Dim menu = AdminMenu()
        ClickItem(item)
        Application.DoEvents()
        Return menu.Panel1.Controls.OfType(Of T)().First()
    End Function
End Module

' Answers every MessageBox the code under test shows (Mono's MessageBoxForm), and keeps their texts;
' closes the modal forms named in CloseForms (e.g. the early-warning list Menu_Utama shows at every sign-in).
Public NotInheritable Class MsgBoxCatcher : Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly CloseForms As New List(Of String)
    Private ReadOnly _answer As DialogResult
    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Public Sub New(Optional answer As DialogResult = DialogResult.Yes)
        _answer = answer : AddHandler _timer.Tick, AddressOf Tick : _timer.Start()
    End Sub
    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm" Then
                Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Seen.Add(CStr(f.GetType().GetField("msgbox_text", bf).GetValue(f)))
                Dim btns = CType(f.GetType().GetField("msgbox_buttons", bf).GetValue(f), MessageBoxButtons)
                f.DialogResult = If(btns = MessageBoxButtons.OK, DialogResult.OK, _answer) : f.Close()
            ElseIf CloseForms.Contains(f.GetType().Name) AndAlso f.Modal Then
                f.Close()
            End If
        Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop() : _timer.Dispose()
    End Sub
End Class
