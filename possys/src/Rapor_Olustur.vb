' Builds cascading product-category filters and rebuilds report views. In SGruplar, G1 lists
' top-level groups, and each of G2, G3 and G4 is refilled from the level above it. Each visible
' list Gn is paired with a hidden list Gn_1 that holds the ids at the same indexes. Nothing runs
' until Calistir sets Calis. Birlikte chooses between sub-lists filtered by the chosen parent ids
' and one flat list of distinct names. RAPOR_YARAT drops a named view in the report database if it
' exists, then runs the caller's SQL.
Imports eyaz.eyazdll4
Partial Public Class SGruplar

    ''' <summary>
    ''' When True (the default), sub-lists show every distinct name whatever the parent, and every
    ''' hidden id is "0"; when False, they are filtered by the ids chosen above.
    ''' </summary>
    Public Birlikte As Boolean = True
    ''' <summary>
    ''' Starts False, so Load and every selection handler return at once until Calistir runs.
    ''' </summary>
    Public Calis As Boolean = False
    ''' <summary>
    ''' The entry point: the flag must be set before grup_doldur, or the fill exits without
    ''' querying.
    ''' </summary>
    Public Sub Calistir()
        Calis = True
        grup_doldur(G1)
        
    End Sub
    ''' <summary>
    ''' Reads stoktur sorted by name and passes the id and adi column names, with the pair
    ''' "0"/"Tümü", to LCD_doldur for the given combo box.
    ''' </summary>
    Public Sub grup_doldur(ByRef cb As System.Windows.Forms.ComboBox)
        If Calis = False Then Exit Sub

        Dim komut As String = ""
        Dim TABLO As New DataTable


        komut = ""

        komut = "SELECT a_id AS id, a_adi AS adi"
        komut = komut & " FROM " & KUL.tfrm() & "stoktur"
        komut = komut & " ORDER BY a_adi"
        TABLO = SQL_TABLO(komut)

        LCD_doldur(TABLO, "id", "adi", cb, "0", "Tümü")


    End Sub
    ''' <summary>
    ''' Rebuilds G2 and G2_1 in step, so index i of the visible name always matches index i of its
    ''' id; index 0 is always "Tümü" with "0".
    ''' </summary>
    Public Sub alttur_doldur()
        If Calis = False Then Exit Sub

        Dim komut As String = ""
        Dim TABLO As DataTable
        Dim SAYAC As Integer = 0

        G2.Items.Clear()
        G2_1.Items.Clear()
        G2.Items.Add("Tümü")
        G2_1.Items.Add("0")

        If Birlikte = False Then
            komut = ""
            komut = "SELECT a_id, a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur1"
            ' The selected G1 id goes straight into the text; for example, a selected id of 5
            ' gives "WHERE a_gid = 5".
            komut = komut & " WHERE a_gid = " & G1.SelectedValue & ""
            komut = komut & " ORDER BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G2.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G2_1.Items.Add(NULN(TABLO, SAYAC, "a_id"))
                Next
            End If
        Else
            ' GROUP BY a_adi merges same-named subtypes under different parents; for example, "X"
            ' under groups 1 and 2 appears once, with id "0".
            komut = "Select a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur1"
            komut = komut & " GROUP BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G2.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G2_1.Items.Add("0")
                Next
            End If
        End If
        ' Puts the visible choice back to "Tümü" after each rebuild.
        G2.Text = "Tümü"
    End Sub
    Public Sub alttur1_doldur()
        If Calis = False Then Exit Sub
        Dim komut As String = ""
        Dim TABLO As DataTable
        Dim SAYAC As Integer = 0

        G3.Items.Clear()
        G3_1.Items.Clear()
        G3.Items.Add("Tümü")
        G3_1.Items.Add("0")
        If Birlikte = False Then


            komut = ""
            komut = "SELECT a_id, a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur2"
            ' G2_1.Text is the id matching G2's choice; for example, G1 = 5 and G2_1 = "12" give
            ' "WHERE a_gid = 5 AND a_gid1 = 12".
            komut = komut & " WHERE a_gid = " & G1.SelectedValue & " AND a_gid1 = " & G2_1.Text & ""
            komut = komut & " ORDER BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G3.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G3_1.Items.Add(NULN(TABLO, SAYAC, "a_id"))
                Next
            End If
        Else
            komut = "Select a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur2"
            komut = komut & " GROUP BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G3.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G3_1.Items.Add("0")
                Next
            End If

        End If
        G3.Text = "Tümü"
    End Sub
    Public Sub alttur2_doldur()
        If Calis = False Then Exit Sub
        Dim komut As String = ""
        Dim TABLO As DataTable
        Dim SAYAC As Integer = 0

        G4.Items.Clear()
        G4_1.Items.Clear()
        G4.Items.Add("Tümü")
        G4_1.Items.Add("0")
        If Birlikte = False Then
            komut = ""
            komut = "SELECT a_id, a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur3"
            ' Filters by all three parent ids, so G1, G2_1 and G3_1 must already reflect the
            ' current choices.
            komut = komut & " WHERE a_gid = " & G1.SelectedValue & " AND a_gid1 = " & G2_1.Text & " AND a_gid2 = " & G3_1.Text & ""
            komut = komut & " ORDER BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G4.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G4_1.Items.Add(NULN(TABLO, SAYAC, "a_id"))
                Next
            End If
        Else
            komut = "Select a_adi"
            komut = komut & " FROM " & KUL.tfrm() & "stoktur3"
            komut = komut & " GROUP BY a_adi"
            TABLO = SQL_TABLO(B_SQL, komut)
            If TABLO.Rows.Count > 0 Then
                For SAYAC = 0 To TABLO.Rows.Count - 1
                    G4.Items.Add(NULA(TABLO, SAYAC, "a_adi"))
                    G4_1.Items.Add("0")
                Next
            End If
        End If
        G4.Text = "Tümü"
    End Sub
    Private Sub SGruplar_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Calis = False Then Exit Sub
        grup_doldur(G1)
    End Sub
    ''' <summary>
    ''' Refreshes the levels top-down, because each deeper query reads the ids chosen at the levels
    ''' above it.
    ''' </summary>
    Private Sub G1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles G1.SelectedIndexChanged
        If Calis = False Then Exit Sub
        alttur_doldur()
        alttur1_doldur()
        alttur2_doldur()
    End Sub
    Private Sub G2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles G2.SelectedIndexChanged
        If Calis = False Then Exit Sub
        ' Mirrors the index into G2_1 so that G2_1.Text holds the matching id before
        ' alttur1_doldur reads it.
        G2_1.SelectedIndex = G2.SelectedIndex
        alttur1_doldur()
        alttur2_doldur()
    End Sub
    Private Sub G3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles G3.SelectedIndexChanged
        If Calis = False Then Exit Sub

        ' Same index mirroring for level three, done before G4 is rebuilt.
        G3_1.SelectedIndex = G3.SelectedIndex
        alttur2_doldur()
    End Sub
    ''' <summary>
    ''' Enter moves focus G1→G2→G3→G4; marking it Handled stops the key's default processing.
    ''' </summary>
    Private Sub G1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles G1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            G2.Focus()
        End If
    End Sub
    Private Sub G2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles G2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            G3.Focus()
        End If
    End Sub
    Private Sub G3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles G3.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            G4.Focus()
        End If
    End Sub

End Class

Public Class RAPOR_YARAT
    ''' <summary>
    ''' Switches to KUL.PRM_RaporDB, drops VIEW1 only if a view of that name exists, then runs the
    ''' caller's SQL as a separate SQL_KOS call.
    ''' </summary>
    Sub OLUSTUR(SQL As String)
        Dim KOMUT As String = ""
        KOMUT = ""

        KOMUT = "USE " + KUL.PRM_RaporDB + " " + vbNewLine
        KOMUT = KOMUT & "IF EXISTS ("
        KOMUT = KOMUT & "SELECT * "
        KOMUT = KOMUT & "FROM " + KUL.PRM_RaporDB + ".dbo.sysobjects "
        KOMUT = KOMUT & "WHERE Name = 'VIEW1' "
        KOMUT = KOMUT & "AND TYPE = 'v')" + vbNewLine
        KOMUT = KOMUT & "BEGIN" + vbNewLine
        KOMUT = KOMUT & "DROP VIEW VIEW1" + vbNewLine
        KOMUT = KOMUT & "END"

        SQL_KOS(KOMUT)

        KOMUT = ""
        SQL_KOS(SQL)

    End Sub
    Sub OLUSTUR(SQL As String, Goruntu_Adi As String)
        Dim KOMUT As String = ""

        KOMUT = "USE " + KUL.PRM_RaporDB + " " + vbNewLine
        KOMUT = KOMUT & "IF EXISTS ("
        KOMUT = KOMUT & "SELECT * "
        KOMUT = KOMUT & "FROM " + KUL.PRM_RaporDB + ".dbo.sysobjects "
        ' Doubling single quotes escapes the name inside the string literal, and doubling closing
        ' brackets escapes it inside the [ ] identifier below.
        KOMUT = KOMUT & "WHERE Name = '" + Replace(Goruntu_Adi, "'", "''") + "' "
        KOMUT = KOMUT & "AND TYPE = 'v')" + vbNewLine
        KOMUT = KOMUT & "BEGIN" + vbNewLine
        KOMUT = KOMUT & "DROP VIEW [" + Replace(Goruntu_Adi, "]", "]]") + "]" + vbNewLine
        KOMUT = KOMUT & "END"

        SQL_KOS(KOMUT)

        KOMUT = ""
        SQL_KOS(SQL)

    End Sub
End Class
