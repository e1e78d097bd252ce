''' <summary>
''' What the LHI entry (entry_lembar_hasil_inkaso_item) and the collection entry
''' (entry_collection_item) share: the sheet's header (LHI number and date, SPV, coordinator,
''' verificator and collector codes) and, in ListView1, the printed kwitansi still open
''' (billing_detail balance above 0) of the sheet's collector. Panel1 (bank number and date, note,
''' pay) is the collection's.
''' </summary>
Public Class lembar_kwitansi

    ''' <summary>
    ''' Reads the header of sheet nomor from tabel (entry_lembar_hasil_inkaso or entry_collection).
    ''' </summary>
    Protected Sub baca_kepala(ByVal tabel As String, ByVal nomor As String)
        conn.Close()
        If konek_pelengkap() = False Then Exit Sub
        conn.Open()
        Dim cmd As New MySqlCommand("select * from " & tabel & " where nomor = @k0", conn)
        cmd.Parameters.AddWithValue("@k0", nomor)
        Dim rd As MySqlDataReader = cmd.ExecuteReader
        If rd.Read Then
            TextBox1.Text = rd("nomor_lhi") & ""
            DateTimePicker1.Value = rd("lhi_date")
            TextBox2.Text = rd("spv_code") & ""
            TextBox3.Text = rd("coordinator_code") & ""
            TextBox4.Text = rd("verificator_code") & ""
            TextBox5.Text = rd("collector_code") & ""
            If tabel = "entry_collection" Then
                ComboBox1.Text = rd("bank_number") & ""
                DateTimePicker2.Value = rd("bank_date")
                TextBox6.Text = rd("note") & ""
            End If
        End If
        rd.Close()
        cmd.Dispose()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Lists the collector's open kwitansi: 0 kwitansi, 1 invoice, 2 customer, 3 installment,
    ''' 4 due date, 5 outstanding, then the columns in tambahan, which may read @k1 = nomor.
    ''' </summary>
    Protected Sub isi_kwitansi(ByVal tambahan As String, ByVal nomor As String)
        isi_listview(ListView1, "select b.kuitansi_number as `Kwitansi Number`, b.invoice_number as `Invoice Number`, b.customer_code as `Customer Code`, b.installment as `Installment`, b.due_date as `Due Date`, b.balance as `Outstanding`" & tambahan & " from billing_detail b where b.collector_code = @k0 and b.kuitansi_number <> '' and b.balance > 0 order by b.due_date, b.kuitansi_number", {TextBox5.Text, nomor})
        Label7.Text = Split(collector_detail2(TextBox5.Text), "|")(1)
    End Sub

    Private Sub lembar_kwitansi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each t As TextBox In {TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
            t.Text = ""
        Next
        Label7.Text = ""
        ComboBox1.Text = ""
        ComboBox1.Items.Clear()
        ListView1.Items.Clear()
        DateTimePicker1.Value = Now
        DateTimePicker2.Value = Now
    End Sub

End Class
