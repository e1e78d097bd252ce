' Terbilang1: an amount in Indonesian words, as billing_detail.terbilang / installment_text and the kwitansi hold them.
' The rules below are binding for the SQL function f_terbilang too (process_approve_kwitansi.vb writes
' concat(f_terbilang(balance),' Rupiah') into the same column): both must give exactly the same words.
' - Only the whole part is spelled (the fraction is dropped, as Fix does). 0 gives "Nol".
' - Every word starts with a capital letter, the rest lower case; one space between words, none at either end.
'   (Callers write "Minus " & Terbilang(-x) & " Rupiah", e.g. process_credit_notes_posting.vb:405-413.)
' - No "Rupiah". A negative amount gives "Minus " followed by the words of its absolute value.
' - Units: Satu Dua Tiga Empat Lima Enam Tujuh Delapan Sembilan; 10 Sepuluh, 11 Sebelas, 12-19 "Dua Belas" .. "Sembilan Belas";
'   20-99 "Dua Puluh", "Dua Puluh Satu"; 100-199 "Seratus", "Seratus Lima"; 200 "Dua Ratus";
'   1.000-1.999 "Seribu", "Seribu Dua Ratus"; 2.000 "Dua Ribu"; 100.000 "Seratus Ribu";
'   10^6 "Satu Juta", 10^9 "Satu Miliar", 10^12 "Satu Triliun" (these always take "Satu").
' - A group that is zero is left out: 1.000.005 = "Satu Juta Lima"; 1.001.000 = "Satu Juta Seribu";
'   1.500.000 = "Satu Juta Lima Ratus Ribu".
Public Class Terbilang1
    Private ReadOnly angka() As String = {"", "Satu", "Dua", "Tiga", "Empat", "Lima", "Enam", "Tujuh", "Delapan", "Sembilan", "Sepuluh", "Sebelas"}

    Public Function Terbilang(ByVal n As Double) As String
        n = Fix(n)
        If n < 0 Then Return "Minus " & Terbilang(-n)
        If n = 0 Then Return "Nol"
        Return eja(n)
    End Function

    Private Function eja(ByVal n As Double) As String
        If n < 12 Then Return angka(CInt(n))
        If n < 20 Then Return eja(n - 10) & " Belas"
        If n < 100 Then Return gabung(eja(Fix(n / 10)) & " Puluh", n Mod 10)
        If n < 200 Then Return gabung("Seratus", n - 100)
        If n < 1000 Then Return gabung(eja(Fix(n / 100)) & " Ratus", n Mod 100)
        If n < 2000 Then Return gabung("Seribu", n - 1000)
        If n < 1000000.0 Then Return gabung(eja(Fix(n / 1000)) & " Ribu", n Mod 1000)
        If n < 1000000000.0 Then Return gabung(eja(Fix(n / 1000000.0)) & " Juta", n Mod 1000000.0)
        If n < 1000000000000.0 Then Return gabung(eja(Fix(n / 1000000000.0)) & " Miliar", n Mod 1000000000.0)
        Return gabung(eja(Fix(n / 1000000000000.0)) & " Triliun", n Mod 1000000000000.0)
    End Function

    Private Function gabung(ByVal depan As String, ByVal sisa As Double) As String
        If sisa = 0 Then Return depan
        Return depan & " " & eja(sisa)
    End Function
End Class
