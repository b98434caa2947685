' Shows one stock item's prices of many kinds and lets the user pick one of them. DOLDUR fills
' ListBox1 with fixed-width rows, each holding a label and a price from FIYAT_BUL. The price
' depends on the item code in S_KODU, the account code in C_KODU and Label2's text, which Load
' sets from TTAR.TARIH(). Selecting a row copies its label and price into FIYAT_ADI and FIYAT by
' character position. Enter or double-click hides the form and keeps that choice, while Escape
' clears both fields before hiding.
Imports eyaz.eyazdll4
Public Class STOKFIYAT
    ''' <summary>
    ''' Stock-card lookup object kept on the form; DOLDUR calls its BUL with S_KODU and then reads
    ''' the found card's SKART fields for the price-list rows.
    ''' </summary>
    Public ST_KART2 As New STOK_BILGI()
    Sub DOLDUR()
        Dim FIY_ALIS As Double = 0
        Dim FIY_SATIS As Double = 0
        ' Clearing first means calling DOLDUR again rebuilds the list instead of appending a
        ' second copy of every row.
        ListBox1.Items.Clear()

        ' Every row has the same shape: the label passed to Yasla with width 30, one space, then
        ' the price formatted and passed to Yasla with width 15. The selection handler relies on
        ' the label filling the first 30 characters. The format gives a price such as 1234.5 as
        ' 1,234.5000, with separators following the current culture, and gives zero as .0000.
        ListBox1.Items.Add(Yasla(("0 Kart Satış fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("0", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("1 Kart Alış fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("1", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("2 Son Satış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("2", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("3 Son Alış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("3", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("4 Bu cariye Son Satış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("4", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("5 Bu Cariden Son Alış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("5", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("6 Ortalama Satış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("6", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("7 Ortalama Alış Fiyatı"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("7", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))

        ListBox1.Items.Add(Yasla(("8 Krt.Sat.Fiy  + %FÇ"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("8", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("9 Krt.Al.Fiy   + %FÇ"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("9", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("10 Son.Sat.Fiy + %FÇ"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("10", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("11 Son.Al.Fiy  + %FÇ"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("11", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))

        ListBox1.Items.Add(Yasla(("12 Son Satış Net Fiyat"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("12", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("13 Son Alış Net Fiyat"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("13", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("14 Bu cariye Son Satış Net Fiyat"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("14", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("15 Bu Cariden Son Alış Net Fiyat"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("15", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))

        ListBox1.Items.Add(Yasla(("16 Özel Fiyat 1"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("16", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("17 Özel Fiyat 2"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("17", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("18 Özel Fiyat 3"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("18", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("19 Özel Fiyat 4"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("19", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))

        ListBox1.Items.Add(Yasla(("20 Özel Fiyat 5"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("20", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("21 Özel Fiyat 6"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("21", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("22 Ortalama Alış Birim Fiyat Kdvsiz "), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("22", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("23 Ortalama Satış Birim Fiyat Kdvsiz"), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("23", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("24 Ortalama Alış Birim Fiyat Kdvli  "), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("24", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))
        ListBox1.Items.Add(Yasla(("25 Ortalama Satış Birim Fiyat Kdvli "), 30, "SOL") + " " + Yasla(Format(FIYAT_BUL("25", S_KODU.Text, C_KODU.Text, Label2.Text, True), "###,###.0000"), 15, "SAG"))

        ' The two price-list rows appear only when BUL finds the card and S16_fliste is "E". The
        ' list ids are converted with Val and then CLng, so text that is not numeric becomes 0.
        If ST_KART2.BUL(S_KODU.Text) Then
            If ST_KART2.SKART.S16_fliste = "E" Then
                FIY_SATIS = FIYAT_BUL_Liste(CLng(Val(ST_KART2.SKART.S18_sfliste)), CLng(Val(ST_KART2.SKART.S00_id)), "S")
                FIY_ALIS = FIYAT_BUL_Liste(CLng(Val(ST_KART2.SKART.S17_afliste)), CLng(Val(ST_KART2.SKART.S00_id)), "A")
                ListBox1.Items.Add(Yasla(("Fiyat Listesi Alış "), 30, "SOL") + " " + Yasla(Format(FIY_ALIS, "###,###.0000"), 15, "SAG"))
                ListBox1.Items.Add(Yasla(("Fiyat Listesi Satış"), 30, "SOL") + " " + Yasla(Format(FIY_SATIS, "###,###.0000"), 15, "SAG"))
            End If
        End If

    End Sub

    Private Sub BFis_Kaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BFis_Kaydet.Click
        ' Escape clears both result fields before hiding, so code reading them afterwards sees no
        ' selection.
        FIYAT_ADI.Text = ""
        FIYAT.Text = ""
        Me.Visible = False
    End Sub

    Private Sub STOKFIYAT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DOLDUR passes this label's text to FIYAT_BUL as an argument for every row.
        Label2.Text = eyaz.eyazdll4.TTAR.TARIH()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' Double-click takes the same path as Enter, hiding the form with the current selection
        ' kept.
        Button1.PerformClick()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, for example after the list is cleared, and
        ' indexing Items with it would throw.
        If ListBox1.SelectedIndex < 0 Then Exit Sub

        ' Mid is 1-based, so characters 1 to 30 are exactly the label column that DOLDUR built.
        FIYAT_ADI.Text = Mid(ListBox1.Items(ListBox1.SelectedIndex), 1, 30)
        ' Starting at 31 also takes the separator space, and Trim removes it along with any
        ' padding. A row like "0 Kart Satış fiyatı…" followed by "   12.5000" therefore gives
        ' FIYAT the text 12.5000.
        FIYAT.Text = Trim(Mid(ListBox1.Items(ListBox1.SelectedIndex), 31, 20))
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The form is only hidden, not closed, so FIYAT_ADI and FIYAT stay readable after it
        ' disappears.
        Me.Visible = False
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            ' Marking the key handled stops the ListBox from also processing Enter.
            e.Handled = True
            Button1_Click(sender, e)
        Else
            ' Escape is recognised by comparing the character code with Keys.Escape, which is 27.
            If (AscW(e.KeyChar) = Keys.Escape) Then
                e.Handled = True
                BFis_Kaydet_Click(sender, e)
            Else
            End If
        End If
    End Sub
End Class
