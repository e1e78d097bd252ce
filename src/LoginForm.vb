Imports System.Runtime.InteropServices.UnmanagedType
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient
Imports System.IO
''' <summary>
''' Holds the login screen's connection settings, read by konek_database and reused by createDSN and
''' the Menu_Utama tag, so they keep the values from the last successful konek_database call.
''' </summary>
Public Class LoginForm

    Private Const vbAPINull As Int32 = 0
    ''' <summary>
    ''' Request codes passed as the fRequest argument of SQLConfigDataSource: under ODBC, 3 removes
    ''' a data source, 1 adds one and 2 reconfigures an existing one.
    ''' </summary>
    Private Const ODBC_REMOVE_SYS_DSN = 3
    Private Const ODBC_ADD_SYS_DSN = 1
    Private Const ODBC_EDIT_SYS_DSN = 2
    'API ryte ODBC
    Private Declare Function SQLConfigDataSource Lib "ODBCCP32.DLL" (ByVal hwndParent As Int32, ByVal ByValfRequest As Int32, ByVal lpszDriver As String, ByVal lpszAttributes As String) As Int32
    ''' <summary>
    ''' Filled from fields 1 to 4 of the connection file in konek_database, then reused by createDSN
    ''' to build the ODBC attribute strings.
    ''' </summary>
    Dim server, username1, password1, port1 As String
    ''' <summary>
    ''' The temp directory, set on load, where the logo bitmaps are written and the ds*.BMP files
    ''' are removed.
    ''' </summary>
    Dim path_temp As String = ""
    ''' <summary>
    ''' Overwritten in tampil_login from master_login's deposit_check column and passed on as the
    ''' last field of Menu_Utama.Tag; stays "0" when master_login has no rows.
    ''' </summary>
    Dim check_deposit As Char = "0"
    ''' <summary>
    ''' Returns False when cek_file_koneksi reports the file missing or its content equals "rusak";
    ''' otherwise splits the content on "|" and passes fields 1 to 4 to connect_database1, so field
    ''' 0 is ignored and at least five fields are needed. For example "x|srv|usr|pw|3306" gives
    ''' server "srv" and port "3306".
    ''' </summary>
    Public Function konek_database() As Boolean
        If cek_file_koneksi("vndlnx.dll") = True Then
            If baca_file_koneksi("vndlnx.dll") = "rusak" Then
                konek_database = False
            Else
                'membaca data koneksi
                server = Split(baca_file_koneksi("vndlnx.dll"), "|")(1)
                username1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(2)
                password1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(3)
                port1 = Split(baca_file_koneksi("vndlnx.dll"), "|")(4)
                If connect_database1(server, username1, password1, port1) = True Then
                    konek_database = True
                Else
                    konek_database = False
                End If

            End If
        Else
            konek_database = False
        End If
    End Function
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Dim str, str_kode_provinsi, str_kode_kabupaten, str_group_system, cabang As String
        str_kode_provinsi = ""
        str_kode_kabupaten = ""
        str_group_system = ""
        cabang = ""
        ' Closed first because conn is opened again below and opening a connection that is already
        ' open raises an exception.
        conn.Close()

        If konek_database() Then
            conn.Open()


            'Check user login in database or  not
            str = "select count(*) from master_karyawan where username = @username and password1 = password(@password) "
            Dim cmd As MySqlCommand = New MySqlCommand(str, conn)
            cmd.Parameters.AddWithValue("@username", UsernameTextBox.Text)
            cmd.Parameters.AddWithValue("@password", PasswordTextBox.Text)
            Dim dr11 As MySqlDataReader
            ' The count comes back from MySQL as a number and is converted to Integer; zero means
            ' no row matched both the username and the password(...) hash.
            Dim val As Integer = cmd.ExecuteScalar

            ' Any non-zero count converts to True, so one or more matching rows counts as a valid
            ' login.
            If val Then

                str = "select * from master_karyawan where username = @username and password1 = password(@password) "
                cmd = New MySqlCommand(str, conn)
                cmd.Parameters.AddWithValue("@username", UsernameTextBox.Text)
                cmd.Parameters.AddWithValue("@password", PasswordTextBox.Text)
                dr11 = cmd.ExecuteReader
                ' If several rows match, each pass overwrites the four values, so the last row
                ' read wins.
                While dr11.Read
                    str_kode_provinsi = dr11.GetString("kode_provinsi")
                    str_kode_kabupaten = dr11.GetString("kode_kabupaten")
                    str_group_system = dr11.GetString("group1")
                    cabang = dr11.GetString("branch")
                End While
                cmd.Dispose()
                conn.Close()

                '' Update Login Terakhir
                str = "update master_karyawan set login_terakhir = '" & toSQLDate(Now) & "' where username = @username and password1 = password(@password) "
                conn.Open()
                cmd = New MySqlCommand(str, conn)
                cmd.Parameters.AddWithValue("@username", UsernameTextBox.Text)
                cmd.Parameters.AddWithValue("@password", PasswordTextBox.Text)
                ' ExecuteReader runs the UPDATE; the reader is closed at once so the connection
                ' can be closed on the next lines.
                dr11 = cmd.ExecuteReader
                dr11.Close()
                cmd.Dispose()
                conn.Close()


                ' Tag is set to "" at the end of LoginForm_Load, so on this form the cleanup runs
                ' unless other code has changed Tag.
                If Me.Tag = "" Then
                    Dim exit_while As Boolean = True
                    Dim i As Integer = 1
                    While exit_while = True
                        ' Deletes ds1.BMP, ds2.BMP and so on from the temp directory and stops at
                        ' the first missing number; with ds1, ds2 and ds4 present, only ds1 and
                        ' ds2 are removed.
                        If System.IO.File.Exists(path_temp + "/ds" + CStr(i) + ".BMP") Then
                            System.IO.File.Delete(path_temp + "/ds" + CStr(i) + ".BMP")
                            i = i + 1
                        Else
                            exit_while = False
                        End If
                    End While
                End If
                ' Packs eight "|"-separated fields for the main menu in this order: username,
                ' password, server, kode_provinsi, kode_kabupaten, group1, branch, deposit check.
                ' Code that splits the tag depends on this order.
                Menu_Utama.Tag = UsernameTextBox.Text + "|" + PasswordTextBox.Text + "|" + server + "|" + str_kode_provinsi + "|" + str_kode_kabupaten + "|" + str_group_system + "|" + cabang + "|" + check_deposit
                Menu_Utama.Show()
                ' Removes any existing direct_selling data source before adding it again, so it
                ' points at the server, user and port just read from the connection file.
                deleteDSN()
                createDSN()
                ' Hidden rather than closed, so the form instance and its fields stay alive while
                ' Menu_Utama runs.
                Me.Visible = False


            Else
                MsgBox("Sorry, Access Denied", MsgBoxStyle.Information, "Information")
                UsernameTextBox.Text = ""
                PasswordTextBox.Text = ""
                UsernameTextBox.Focus()
            End If


        Else
            MsgBox("Sorry, Database Have not Connected", MsgBoxStyle.Information, "Information")
            ' The default instance of connect_database is shown here; unlike in LoginForm_Load,
            ' its result is not checked, so the user must press OK again afterwards.
            connect_database.ShowDialog()
        End If
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Closes the form if user clicked Cancel
        Me.Close()
    End Sub
    Public Function app_path()
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    Private Sub LoginForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
' GoTo target for the retry path: when the connection dialog returns "0", loading starts over from
' this point, including a new konek_database attempt.
connect:
        path_temp = System.IO.Path.GetTempPath
        If konek_database() = True Then
            tampil_login()
        Else
            MsgBox("Sorry, Database Have not Connected", MsgBoxStyle.Information, "Information")
            Dim frm_connect As connect_database = New connect_database
            frm_connect.ShowDialog()
            ' hasil_koneksi "0" retries the connection, "2" closes the form, and "1" or any other
            ' value goes on to tampil_login.
            If frm_connect.hasil_koneksi = "0" Then
                GoTo connect
            ElseIf frm_connect.hasil_koneksi = "1" Then
                tampil_login()
            ElseIf frm_connect.hasil_koneksi = "2" Then
                Me.Close()
            Else
                tampil_login()
            End If


        End If


        ' Each control is reparented onto the picture box so that its Transparent background shows
        ' the logo image behind it instead of the form.
        GroupBox1.Parent = LogoPictureBox
        GroupBox1.BackColor = Color.Transparent
        GroupBox1.BringToFront()

        UsernameLabel.Parent = LogoPictureBox
        UsernameLabel.BackColor = Color.Transparent
        UsernameLabel.BringToFront()
        UsernameLabel.ForeColor = Color.Black

        PasswordLabel.Parent = LogoPictureBox
        PasswordLabel.BackColor = Color.Transparent
        PasswordLabel.BringToFront()
        PasswordLabel.ForeColor = Color.Black

        path_temp = System.IO.Path.GetTempPath
        ' Empty Tag is the condition OK_Click checks before deleting the temporary ds*.BMP files.
        Me.Tag = ""

    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Pressing Enter logs in
        If e.KeyChar = Chr(13) Then
            ' Calls the OK handler directly with Nothing for sender and e, which is fine because
            ' OK_Click uses neither.
            OK_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Tries to add the direct_selling data source with up to five MySQL ODBC driver names in turn:
    ''' 3.51, 5.3 Unicode, 5.8, 5.4 Unicode and 5.1. Each later driver is tried only when
    ''' SQLConfigDataSource returned 0 for the one before, and the first non-zero result returns
    ''' True.
    ''' </summary>
    Function createDSN() As Boolean
        Dim strExpression As Integer
        Dim sDriver As String = "MySQL ODBC 3.51 Driver"
        ' The attribute block is a sequence of KEY=value pairs, each ended by a null character, as
        ' SQLConfigDataSource expects; the values come from the fields filled by konek_database.
        Dim sAttributes As String = "SERVER=" & server & vbNullChar
        sAttributes = sAttributes & "DESCRIPTION=Direct Selling" & vbNullChar
        sAttributes = sAttributes & "DSN=direct_selling" & vbNullChar
        sAttributes = sAttributes & "USER=" & username1 & vbNullChar
        sAttributes = sAttributes & "PASSWORD=" & password1 & vbNullChar
        sAttributes = sAttributes & "DATABASE=direct_selling" & vbNullChar
        sAttributes = sAttributes & "PORT=" & port1 & vbNullChar
        ' A parent window handle of 0 means the driver shows no dialog, and a non-zero return
        ' means the driver accepted the request.
        strExpression = SQLConfigDataSource(0, ODBC_ADD_SYS_DSN, sDriver, sAttributes)
        If strExpression Then
            createDSN = True
        Else

            Dim sDriver_3 As String = "MySQL ODBC 5.3 Unicode Driver"
            Dim sAttributes3 As String = "SERVER=" & server & vbNullChar
            sAttributes3 = sAttributes3 & "DESCRIPTION=Direct Selling" & vbNullChar
            sAttributes3 = sAttributes3 & "DSN=direct_selling" & vbNullChar
            sAttributes3 = sAttributes3 & "USER=" & username1 & vbNullChar
            sAttributes3 = sAttributes3 & "PASSWORD=" & password1 & vbNullChar
            sAttributes3 = sAttributes3 & "DATABASE=direct_selling" & vbNullChar
            sAttributes3 = sAttributes3 & "PORT=" & port1 & vbNullChar
            strExpression = SQLConfigDataSource(0, ODBC_ADD_SYS_DSN, sDriver_3, sAttributes3)
            If strExpression Then
                createDSN = True
            Else

                Dim sDriver_5_8 As String = "MySQL ODBC 5.8 Driver"
                Dim sAttributes5_8 As String = "SERVER=" & server & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "DESCRIPTION=Direct Selling" & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "DSN=direct_selling" & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "USER=" & username1 & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "PASSWORD=" & password1 & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "DATABASE=direct_selling" & vbNullChar
                sAttributes5_8 = sAttributes5_8 & "PORT=" & port1 & vbNullChar
                strExpression = SQLConfigDataSource(0, ODBC_ADD_SYS_DSN, sDriver_5_8, sAttributes5_8)
                If strExpression Then
                    createDSN = True
                Else

                    Dim sDriver_5_4 As String = "MySQL ODBC 5.4 Unicode Driver"
                    Dim sAttributes5_4 As String = "SERVER=" & server & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "DESCRIPTION=Direct Selling" & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "DSN=direct_selling" & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "USER=" & username1 & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "PASSWORD=" & password1 & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "DATABASE=direct_selling" & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "PORT=" & port1 & vbNullChar
                    strExpression = SQLConfigDataSource(0, ODBC_ADD_SYS_DSN, sDriver_5_4, sAttributes5_4)
                    If strExpression Then
                        createDSN = True
                    Else
                        Dim sDriver_5_1 As String = "MySQL ODBC 5.1 Driver"
                        Dim sAttributes5_1 As String = "SERVER=" & server & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "DESCRIPTION=Direct Selling" & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "DSN=direct_selling" & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "USER=" & username1 & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "PASSWORD=" & password1 & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "DATABASE=direct_selling" & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "PORT=" & port1 & vbNullChar
                        strExpression = SQLConfigDataSource(0, ODBC_ADD_SYS_DSN, sDriver_5_1, sAttributes5_1)
                        createDSN = False
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Removes the direct_selling data source by trying the same five driver names in the same
    ''' order as createDSN, returning True at the first driver that accepts the removal and False if
    ''' none does. Only the DSN name and database are sent, because nothing else is needed to
    ''' identify the entry. The caller ignores the result.
    ''' </summary>
    Function deleteDSN() As Boolean
        Dim strExpression As Integer
        Dim sDriver As String = "MySQL ODBC 3.51 Driver"
        Dim sAttributes As String = "DSN=direct_selling" & vbNullChar
        sAttributes = sAttributes & "DATABASE=direct_selling" & vbNullChar
        strExpression = SQLConfigDataSource(0, ODBC_REMOVE_SYS_DSN, sDriver, sAttributes)
        If strExpression Then
            deleteDSN = True
            Exit Function
        Else
            Dim sDriver_3 As String = "MySQL ODBC 5.3 Unicode Driver"
            Dim sAttributes3 As String = "DSN=direct_selling" & vbNullChar
            sAttributes3 = sAttributes3 & "DATABASE=direct_selling" & vbNullChar
            strExpression = SQLConfigDataSource(0, ODBC_REMOVE_SYS_DSN, sDriver_3, sAttributes3)
            If strExpression Then
                deleteDSN = True
                Exit Function
            Else
                Dim sDriver_58 As String = "MySQL ODBC 5.8 Driver"
                Dim sAttributes58 As String = "DSN=direct_selling" & vbNullChar
                sAttributes58 = sAttributes58 & "DATABASE=direct_selling" & vbNullChar
                strExpression = SQLConfigDataSource(0, ODBC_REMOVE_SYS_DSN, sDriver_58, sAttributes58)
                If strExpression Then
                    deleteDSN = True
                    Exit Function
                Else
                    Dim sDriver_5_4 As String = "MySQL ODBC 5.4 Unicode Driver"
                    Dim sAttributes5_4 As String = "DSN=direct_selling" & vbNullChar
                    sAttributes5_4 = sAttributes5_4 & "DATABASE=direct_selling" & vbNullChar
                    strExpression = SQLConfigDataSource(0, ODBC_REMOVE_SYS_DSN, sDriver_5_4, sAttributes5_4)
                    If strExpression Then
                        deleteDSN = True
                        Exit Function
                    Else
                        Dim sDriver_5_1 As String = "MySQL ODBC 5.1 Driver"
                        Dim sAttributes5_1 As String = "DSN=direct_selling" & vbNullChar
                        sAttributes5_1 = sAttributes5_1 & "DATABASE=direct_selling" & vbNullChar
                        strExpression = SQLConfigDataSource(0, ODBC_REMOVE_SYS_DSN, sDriver_5_1, sAttributes5_1)
                        If strExpression Then
                            deleteDSN = True
                            Exit Function

                        Else
                            deleteDSN = False
                            Exit Function
                        End If
                    End If
                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Reconfigures the data source with request code 2, using only the 3.51 driver and fixed
    ''' attribute values rather than the fields read from the connection file; the return value
    ''' reports whether the driver accepted the change.
    ''' </summary>
    Function editDSN() As Boolean
        Dim strExpression As Integer
        Dim sDriver As String = "MySQL ODBC 3.51 Driver"
        Dim sAttributes As String = "SERVER=localhost" & vbNullChar
        sAttributes = sAttributes & "DESCRIPTION=Direct Selling" & vbNullChar
        sAttributes = sAttributes & "DSN=direct_selling" & vbNullChar
        sAttributes = sAttributes & "USER=direct" & vbNullChar
        sAttributes = sAttributes & "PASSWORD=<db-password>" & vbNullChar
        sAttributes = sAttributes & "DATABASE=direct_selling" & vbNullChar
        strExpression = SQLConfigDataSource(0, ODBC_EDIT_SYS_DSN, sDriver, sAttributes)
        If strExpression Then
            editDSN = True
        Else
            editDSN = False
        End If
    End Function

    Private Sub PasswordTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to the password box; an apostrophe is rejected with a beep, because
    ''' setting KeyChar to Chr(0) cancels the keystroke.
    ''' </summary>
    Private Sub UsernameTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UsernameTextBox.KeyPress
        If e.KeyChar = Chr(13) Then
            PasswordTextBox.Focus()
        ElseIf e.KeyChar = "'" Then
            Beep()
            e.KeyChar = Chr(0)
        End If
    End Sub

    ''' <summary>
    ''' Reads the master_login table to set check_deposit and the login background. When rows exist,
    ''' the image bytes from the first row's login column are written to a new temp bitmap that the
    ''' picture box then loads; when the table is empty, the background is cleared.
    ''' </summary>
    Private Sub tampil_login()
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        Dim ad_count As Integer = 0
        Dim str As String = "select count(*) from master_login "
        conn.Open()
        cmd = New MySqlCommand(str, conn)
        ' The row count decides below whether an image is loaded, and guarantees that Rows(0)
        ' exists when it is read.
        ad_count = cmd.ExecuteScalar
        cmd.Dispose()

        str = "select * from master_login limit 1"
        cmd = New MySqlCommand(str, conn)
        dr = cmd.ExecuteReader
        While dr.Read

            ' Assigning a String to a Char keeps only its first character, so a longer
            ' deposit_check value is cut down to one character.
            check_deposit = dr.GetString("deposit_check")


        End While
        cmd.Dispose()


        If ad_count <> 0 Then

            ' Closed here and reopened through konek_database, which also closes the reader opened
            ' above on this connection.
            conn.Close()
            Dim adaptor As MySqlDataAdapter
            Dim datset As DataSet
            Dim comandBuild As MySqlCommandBuilder
            Dim Rowz As DataRow
            Dim imageByte() As Byte
            Dim fs As FileStream
            If konek_database() Then

                LogoPictureBox.BackgroundImage = Nothing
                LogoPictureBox.Refresh()
                ' display image from database 
                conn.Open()
                adaptor = New MySqlDataAdapter("select * from master_login", conn)
                comandBuild = New MySqlCommandBuilder(adaptor)
                datset = New DataSet()
                adaptor.Fill(datset, "MyImages")
                Rowz = datset.Tables("MyImages").Rows(0)
                imageByte = Rowz("login")
                Dim x As Long
                ' UBound gives the last index, so adding 1 gives the byte count; a 1024-byte image
                ' has UBound 1023 and x = 1024.
                x = UBound(imageByte) + 1 ' Get the size of the file
                Dim exit_while As Boolean = True
                Dim r As Integer = 1
                ' Looks for the first unused index: if log1.BMP and log2.BMP already exist, the
                ' image goes to log3.BMP. Using a new name avoids writing over a file that an
                ' earlier Image.FromFile may still hold open.
                Do While exit_while = True
                    If System.IO.File.Exists(path_temp + "\log" + CStr(r) + ".BMP") = True Then
                        r = r + 1
                    Else
                        fs = New FileStream(path_temp + "\log" + CStr(r) + ".BMP", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        fs.Write(imageByte, 0, x) ' Write the file to disk
                        fs.Close()
                        fs = Nothing

                        ' Windows treats "/" and "\" alike, so this opens the same file that was
                        ' just written with a backslash path.
                        LogoPictureBox.BackgroundImage = System.Drawing.Image.FromFile(path_temp + "/log" + CStr(r) + ".BMP")
                        LogoPictureBox.Refresh()
                        exit_while = False
                    End If
                Loop
                comandBuild = Nothing
                datset = Nothing
                adaptor = Nothing
                conn.Close()
            Else
                LogoPictureBox.BackgroundImage = Nothing
                LogoPictureBox.Refresh()
                conn.Close()
            End If
        Else

            LogoPictureBox.BackgroundImage = Nothing
            LogoPictureBox.Refresh()
            conn.Close()
        End If

    End Sub
End Class
