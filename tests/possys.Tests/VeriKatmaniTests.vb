' Tests of the eyaz data layer's T-SQL translation (stubs/eyaz/TSQL.vb) on the statements the program's
' SQL relies on, and of the message-box test hook.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class VeriKatmaniTests
    Public Sub New()
        SQL_BAGLAN("Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "possys_veri_" & Guid.NewGuid().ToString("N") & ".db"))
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
    End Sub

    ' genel.db_create.vb's DDL: brackets, COLLATE Turkish_CI_AS, PRIMARY KEY CLUSTERED, ON [PRIMARY], named DEFAULT.
    <Fact>
    Public Sub Create_table_in_TSQL_form_runs_and_compares_Turkish_case_insensitively()
        Assert.True(SQL_KOS("CREATE TABLE [x_flisted] ( [a_fid] [int] NOT NULL , [a_adi] [nvarchar] (100) COLLATE Turkish_CI_AS NULL , " &
                            "[a_afiyat] [float] NULL CONSTRAINT [DF_x_a_afiyat] DEFAULT (0), CONSTRAINT [PK_x_flisted] PRIMARY KEY  CLUSTERED  ( [a_fid] )  ON [PRIMARY]  ) ON [PRIMARY]", False))
        Assert.True(SQL_KOS("INSERT INTO x_flisted (a_fid, a_adi) VALUES (1, N'TERAZİ')", False))
        Dim dt = SQL_TABLO("SELECT a_fid, a_afiyat FROM x_flisted WHERE a_adi = N'terazi'")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(0.0, NULD(dt, 0, "a_afiyat"))
        Assert.Equal(1, SQL_TABLO("SELECT a_fid FROM x_flisted WHERE a_adi Like N'terazi%'").Rows.Count)
    End Sub

    ' genel.db_create.vb: ALTER TABLE dbo.t ADD c1 .., c2 .. ; a column that exists makes the whole ADD fail.
    <Fact>
    Public Sub Multi_column_alter_add_is_all_or_nothing()
        SQL_KOS("CREATE TABLE t1 (a_id int)", False)
        Assert.True(SQL_KOS("ALTER TABLE dbo.t1 ADD [a_not] [nvarchar] (100) COLLATE Turkish_CI_AS NULL , [a_btarih] [smalldatetime] NULL", False))
        Assert.False(SQL_KOS("ALTER TABLE dbo.t1 ADD [a_x] [int] NULL , [a_not] [nvarchar] (10) NULL", False))
        Dim dt = SQL_TABLO("SELECT * FROM t1")
        Assert.Equal({"a_id", "a_not", "a_btarih"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        Assert.True(SQL_KOS("ALTER TABLE dbo.t1 ALTER COLUMN  [a_not] [nvarchar] (100) COLLATE Turkish_CI_AS NULL", False))
    End Sub

    ' genel.FIYAT_BUL.vb: SELECT TOP 1 ... ORDER BY ... DESC
    <Fact>
    Public Sub Select_top_1_returns_the_first_row_of_the_order()
        SQL_KOS("CREATE TABLE t2 (a_tarih smalldatetime, a_fiy float)", False)
        SQL_KOS("INSERT INTO t2 VALUES ('" & TTAR.TR2UK("05.03.2024") & "', 1)", False)
        SQL_KOS("INSERT INTO t2 VALUES ('" & TTAR.TR2UK("12.11.2023") & "', 2)", False)
        Dim dt = SQL_TABLO("SELECT TOP 1 t2.a_tarih AS TARIH, a_fiy FROM t2 ORDER BY t2.a_tarih DESC")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(1.0, NULD(dt, 0, "a_fiy"))
        Assert.Equal("05.03.2024", TTAR.KTAR(NULA(dt, 0, "TARIH")))
    End Sub

    ' Cihaz.Load.vb / Fr_Rapor.vb: text + ' - ' + text; genel.db_create.vb: a_starih = a_starih + ' 23:59:00'.
    <Fact>
    Public Sub Plus_with_a_text_literal_concatenates_and_a_time_literal_adds_the_time()
        SQL_KOS("CREATE TABLE t3 (a_kod nvarchar(10), a_adi nvarchar(30), a_starih smalldatetime)", False)
        SQL_KOS("INSERT INTO t3 VALUES ('K1', 'Kasa', '2024-03-05')", False)
        Assert.Equal("K1 - Kasa", NULA(SQL_TABLO("SELECT a_kod + ' - ' + a_adi AS a_adi FROM t3"), 0, "a_adi"))
        Assert.Equal("Kopya Kasa", NULA(SQL_TABLO("SELECT 'Kopya ' + a_adi As a_adi FROM t3"), 0, "a_adi"))
        Assert.True(SQL_KOS("UPDATE t3 SET  a_starih = a_starih + ' 23:59:00'", False))
        Assert.Equal("2024-03-05 23:59:00", NULA(SQL_TABLO("SELECT a_starih FROM t3"), 0, "a_starih"))
        ' FListe.vb's search: a list ending 23:59 of the last day is in (SQL Server compares the dates)
        Assert.Equal(1, SQL_TABLO("SELECT a_kod FROM t3 WHERE a_starih Between '2024-03-01 00:00' and '2024-03-05 23:59'").Rows.Count)
    End Sub

    ' Rapor_Olustur.vb: USE <db> / IF EXISTS (... <db>.dbo.sysobjects ...) BEGIN DROP VIEW .. END, then CREATE VIEW dbo.VIEW1 AS SELECT TOP 100 PERCENT.
    <Fact>
    Public Sub View_is_dropped_through_sysobjects_and_recreated()
        SQL_KOS("CREATE TABLE t4 (a_id int)", False)
        Dim rapor As New RAPOR_YARAT
        rapor.OLUSTUR("CREATE VIEW dbo.VIEW1 AS SELECT TOP 100 PERCENT a_id FROM t4 ORDER BY a_id")
        rapor.OLUSTUR("CREATE VIEW dbo.VIEW1 AS SELECT TOP 100 PERCENT a_id, a_id AS b FROM t4")
        Assert.Equal(2, SQL_TABLO("SELECT * FROM VIEW1").Columns.Count)
        Assert.Empty(MesajKutusu.Gosterilenler)
    End Sub

    ' A failing statement is recorded for genel.SQL_Hatalarini_Yakala and shown only when asked.
    <Fact>
    Public Sub Sql_error_fills_X_SQL_HATASI_and_shows_a_message_when_asked()
        X_SQL_HATASI.Temizle()
        Assert.False(SQL_KOS("DELETE FROM yok_tablo", False))
        Assert.Empty(MesajKutusu.Gosterilenler)
        Assert.Equal("DELETE FROM yok_tablo", X_SQL_HATASI.Hata_SQL_Cumlesi)
        Assert.NotEqual("", X_SQL_HATASI.Hata_SQL_Hata_SYNC)
        Assert.False(SQL_KOS("DELETE FROM yok_tablo", True))
        Assert.StartsWith("SQL Hatası", MesajKutusu.SonMetin)
        Assert.Equal(0, SQL_TABLO("SELECT * FROM yok_tablo").Rows.Count)
    End Sub
End Class
