' Creates or upgrades the database schema the program works on by building each SQL statement as a
' string and sending it through SQL_KOS; most table names start with the KUL.tfrm prefix and a few
' are fixed. Every CREATE TABLE and ALTER TABLE ADD is sent whether or not it can succeed, and its
' outcome is never checked. On an older database the creates fail and the alters add the missing
' columns, while on a new database the creates succeed and the alters fail. After the schema steps
' it refills the device-type lookup, moves price lists out of sys_sfiymas and sys_sfiydet into
' flistem and flisted, and deletes each list once it is copied. Last it backfills new columns from
' older ones, so each column must exist before the UPDATE that fills it, which fixes the order of
' the steps.
Imports eyaz.eyazdll4

Partial Module genel

    ''' <summary>
    ''' Can run again on the same database. The schema statements only change something when a table
    ''' or column is missing, but the lookup refill, the migration of any lists still left in
    ''' sys_sfiymas, and the closing UPDATE statements act on the data again on each call.
    ''' </summary>
    Public Sub db_create()
        ' One buffer serves every statement. Each block assigns it afresh with = before appending,
        ' so no text carries over from the block before.
        Dim Sorgu$ = ""

        ' The KUL.tfrm prefix is placed straight inside the bracketed name, so a prefix of tbl_01_
        ' gives [tbl_01_sys_onent]. The same prefix goes into the PK_ constraint name, which keeps
        ' constraint names distinct per prefix, since SQL Server needs them unique within a
        ' schema.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_onent] ("
        Sorgu$ = Sorgu$ & " [a_id]         [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]      [datetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_kullanici]  [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_ip]         [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_makina]     [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_onent] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_id] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        ' The Boolean from SQL_KOS is dropped here. If the table already exists the CREATE fails
        ' and the method simply moves on to the next table.
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' tbl_sys_gstok has a fixed name without KUL.tfrm, so every prefix uses this one table.
        ' Rows are told apart by the clustered key (a_user, a_sira), so one a_user can hold many
        ' numbered rows.
        Sorgu$ = "CREATE TABLE [tbl_sys_gstok] ("
        Sorgu$ = Sorgu$ & " [a_user]       [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]       [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_id]         [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bar]        [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]        [nvarchar] (100) COLLATE Turkish_CI_AS NULL, "
        ' a_fiy plus a_ofiyat1 to a_ofiyat6 give seven nullable float price columns per row.
        Sorgu$ = Sorgu$ & " [a_fiy]        [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_sakdvor]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat1]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat2]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat3]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat4]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat5]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ofiyat6]    [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_dep]        [nvarchar] (10) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " [a_brm]        [nvarchar] (50) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " [a_bartip]     [nvarchar] (20) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_sys_gstok] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_user], "
        Sorgu$ = Sorgu$ & " [a_sira] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        ' tbl_psraserver has no primary key, so the table accepts duplicate rows. Its char columns
        ' are fixed-length, so SQL Server pads shorter values with trailing spaces; a 9-character
        ' a_ip is stored as 20 characters.
        Sorgu$ = "CREATE TABLE [tbl_psraserver] ("
        Sorgu$ = Sorgu$ & " [a_ip]       [char] (20) " & " NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_user]     [char] (10) " & " NULL ,"
        Sorgu$ = Sorgu$ & " [a_pas]      [char] (50) " & " NULL ,"
        Sorgu$ = Sorgu$ & " [a_dataname] [char] (50) " & " NULL ,"
        Sorgu$ = Sorgu$ & " [a_rapyol]   [nvarchar] (200) " & " NULL "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)


        Sorgu$ = ""
        ' sys_kdvkisim is keyed on (a_cihaz, a_oran, a_kisim), so one device can carry several
        ' rows as long as each rate and a_kisim pair differs. All three are NOT NULL because
        ' primary key columns must be.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_kdvkisim] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_oran]   [float] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_kisim]  [nvarchar] (30) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_ack]    [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_kdvkisim] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_oran], "
        Sorgu$ = Sorgu$ & " [a_kisim] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' Keyed on a_cihaz alone, sys_okuma holds at most one row per device.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_okuma] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_byte]   [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_zaman]  [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_okuma] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' sys_hrmas is keyed on (a_cihaz, a_tarih, a_saat), with the time kept as text of up to 10
        ' characters beside a smalldatetime date. Two headers for one device only collide when
        ' both the date and the a_saat text match exactly.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrmas] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]   [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]    [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_fistur]  [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_fisno]   [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_carikod] [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_kasiyer] [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]   [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_indirim] [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_entegre] [nvarchar] (1) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrmas] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' sys_hrsdet repeats the sys_hrmas key and adds a_sira, so its rows line up under a header
        ' through (a_cihaz, a_tarih, a_saat) and are numbered by a_sira. No foreign key ties the
        ' two tables, so the database itself does not require a matching header.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrsdet] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]  [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]   [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tur]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_skod]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_sbar]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_sid]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_miktar] [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_fiyat]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_perid]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_perkod] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_inyuz]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_intut]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_nettut] [float] NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrsdet] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat], "
        Sorgu$ = Sorgu$ & " [a_sira] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' sys_hrndet uses the same four-column key as sys_hrsdet but holds a_nkod, a_nid, a_tutar
        ' and a_taksay instead of the stock and price columns.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrndet] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]  [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]   [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tur]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_nkod]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_nid]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_taksay]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrndet] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat], "
        Sorgu$ = Sorgu$ & " [a_sira] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' sys_hrimas has exactly the columns and key of sys_hrmas, and sys_hrisdet and sys_hrindet
        ' below mirror sys_hrsdet and sys_hrndet column for column. A change to one of these
        ' layouts therefore has a twin to keep in step.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrimas] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]   [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]    [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_fistur]  [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_fisno]   [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_carikod] [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_kasiyer] [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]   [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_indirim] [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_entegre] [nvarchar] (1) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrimas] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrisdet] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]  [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]   [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tur]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_skod]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_sbar]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_sid]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_miktar] [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_fiyat]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_perid]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_perkod] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_inyuz]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_intut]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_nettut] [float] NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrisdet] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat], "
        Sorgu$ = Sorgu$ & " [a_sira] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_hrindet] ("
        Sorgu$ = Sorgu$ & " [a_cihaz]  [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tarih]  [smalldatetime] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_saat]   [nvarchar] (10) COLLATE Turkish_CI_AS NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tur]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_nkod]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_nid]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_tutar]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_taksay]    [int] NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_hrindet] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_cihaz], "
        Sorgu$ = Sorgu$ & " [a_tarih], "
        Sorgu$ = Sorgu$ & " [a_saat], "
        Sorgu$ = Sorgu$ & " [a_sira] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' tbl_sys_stok is unprefixed and keyed on (a_user, a_id), with a_sira as a plain nullable
        ' column. In tbl_sys_gstok, by contrast, a_sira is part of the key.
        Sorgu$ = "CREATE TABLE [tbl_sys_stok] ("
        Sorgu$ = Sorgu$ & " [a_user]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_id]     [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_kod]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_bar]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " [a_bartip] [nvarchar] (20) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_sys_stok] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_user], "
        Sorgu$ = Sorgu$ & " [a_id] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' Same layout and key as tbl_sys_stok, without a_bartip.
        Sorgu$ = "CREATE TABLE [tbl_sys_cari] ("
        Sorgu$ = Sorgu$ & " [a_user]   [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_id]     [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sira]   [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_kod]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_bar]    [nvarchar] (30) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_sys_cari] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_user], "
        Sorgu$ = Sorgu$ & " [a_id] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' tbl_sys_cihaztur is a lookup keyed on a_id, and its rows are replaced on every run
        ' below.
        Sorgu$ = "CREATE TABLE [tbl_sys_cihaztur] ("
        Sorgu$ = Sorgu$ & " [a_id]     [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_tur]    [nvarchar] (20) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL, "
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_sys_cihaztur] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_id] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        ' Emptying the table first lets the fixed INSERTs below run on every call without breaking
        ' the a_id primary key. The table ends up holding only rows inserted by this method, and
        ' any row added by other means is removed.
        Sorgu$ = "DELETE FROM tbl_sys_cihaztur"
        SQL_KOS(Sorgu$, False)

        ' The a_id values written here follow a_tur: the 100s carry 'Yazar Kasa', the 200s
        ' 'Terazi' and the 300s 'Pos'.
        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 100, "
        Sorgu$ = Sorgu$ & " 'Yazar Kasa' ,"
        Sorgu$ = Sorgu$ & " 'Olivetti OL7000' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 101, "
        Sorgu$ = Sorgu$ & " 'Yazar Kasa' ,"
        Sorgu$ = Sorgu$ & " 'IBM Entry 01' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 102, "
        Sorgu$ = Sorgu$ & " 'Yazar Kasa' ,"
        Sorgu$ = Sorgu$ & " 'XXXX' "
        Sorgu$ = Sorgu$ & " ) "

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 103, "
        Sorgu$ = Sorgu$ & " 'Yazar Kasa' ,"
        Sorgu$ = Sorgu$ & " 'Sharp Er-A495T' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 104, "
        Sorgu$ = Sorgu$ & " 'Yazar Kasa' ,"
        Sorgu$ = Sorgu$ & " 'Hugin Air425TX' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 200, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'CasLp1' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 201, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'Batu' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 202, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'Ishida Astra' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 203, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'Avery Berkel' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 204, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'Densi NETS' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 205, "
        Sorgu$ = Sorgu$ & " 'Terazi' ,"
        Sorgu$ = Sorgu$ & " 'Digi RM-60' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 300, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'Inter MPOS200' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 301, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'Wincor Nixdorf' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 302, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'EsPos 4000' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 303, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'Wincor NPOS' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 304, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'NCR POS (Dos-Tera)' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = "INSERT INTO tbl_sys_cihaztur (a_id, a_tur, a_adi)"
        Sorgu$ = Sorgu$ & " Values "
        Sorgu$ = Sorgu$ & " ( "
        Sorgu$ = Sorgu$ & " 305, "
        Sorgu$ = Sorgu$ & " 'Pos' ,"
        Sorgu$ = Sorgu$ & " 'IBM Genius' "
        Sorgu$ = Sorgu$ & " ) "
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' sys_cihaz is created with its full column set, including every column the ALTER
        ' statements below add. On a fresh database each of those ALTERs therefore fails on a
        ' duplicate column and changes nothing.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "sys_cihaz] ("
        Sorgu$ = Sorgu$ & " [a_id]     [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_kod]    [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL ,"

        Sorgu$ = Sorgu$ & " [a_chztur] [int] NULL ,"

        Sorgu$ = Sorgu$ & " [a_magaza] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_depo]   [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_port]   [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_hiz]    [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_limtut] [float] NULL ,"

        Sorgu$ = Sorgu$ & " [a_cklas]  [nvarchar] (250) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_vklas]  [nvarchar] (250) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_carid]  [int] NULL ,"

        Sorgu$ = Sorgu$ & " [a_kasid]  [int] NULL ,"
        ' Twenty nullable int columns, a_bank1 to a_bank20, follow a_kasid. The ALTERs below add
        ' them to older tables in two groups: 1 to 10 together with a_kasid, and 11 to 20 on their
        ' own.
        Sorgu$ = Sorgu$ & " [a_bank1]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank2]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank3]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank4]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank5]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank6]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank7]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank8]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank9]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank10] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank11] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank12] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank13] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank14] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank15] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank16] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank17] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank18] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank19] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank20] [int] NULL ,"

        Sorgu$ = Sorgu$ & " [a_fiyon]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_oe_mik] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_oe_klo] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_enton]  [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_entyen] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ipadres] [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_ipport]  [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_eknot]   [nvarchar] (100) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_" & KUL.tfrm & "sys_cihaz] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_id] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        SQL_KOS(Sorgu$, False)

        Sorgu$ = ""
        ' SQL Server runs a multi-column ALTER TABLE ADD as one statement. If any one of a_bank11
        ' to a_bank20 already exists, none of the ten is added, so each group is added all or
        ' nothing.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " [a_bank11] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank12] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank13] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank14] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank15] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank16] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank17] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank18] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank19] [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bank20] [int] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' Adds a_enton and a_entyen together. The UPDATE further down fills them for rows that
        ' were already there when the columns appeared.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " [a_enton]  [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_entyen] [int] NULL"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' a_ipadres, a_ipport and a_eknot are added as one group, all nullable, so existing rows
        ' get NULL in each.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " [a_ipadres]  [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_ipport]   [nvarchar] (50) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_eknot]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' Adding a nullable column with no default leaves every existing row NULL in a_fiyon, and
        ' nothing later in this method fills it.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " a_fiyon int NULL"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' a_carid is added in its own statement, so it goes in even when other columns of
        ' sys_cihaz already exist.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " a_carid int NULL"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' a_kasid and a_bank1 to a_bank10 form one group. On a table that already has a_kasid,
        ' this statement does not add a_bank1 to a_bank10 either.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"
        Sorgu$ = Sorgu$ & " a_kasid  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank1  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank2  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank3  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank4  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank5  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank6  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank7  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank8  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank9  [int] NULL ,"
        Sorgu$ = Sorgu$ & " a_bank10 [int] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If


        Sorgu$ = ""
        ' a_oe_mik and a_oe_klo are added together, both nvarchar(10) with the Turkish_CI_AS
        ' collation that the CREATE gives them.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_cihaz ADD"

        Sorgu$ = Sorgu$ & " [a_oe_mik] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_oe_klo] [nvarchar] (10) COLLATE Turkish_CI_AS NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' This statement names the dbo schema explicitly and gives a_bartip no COLLATE clause.
        ' When added here, the column takes the database default collation, whereas a freshly
        ' created tbl_sys_stok gets Turkish_CI_AS.
        Sorgu$ = "ALTER TABLE dbo.tbl_sys_stok ADD "
        Sorgu$ = Sorgu$ & " a_bartip nvarchar(20) NULL"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' a_entegre is a one-character flag. Rows that exist when the column is added get NULL,
        ' which the UPDATE below turns into 'H'.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_hrmas ADD"
        Sorgu$ = Sorgu$ & " [a_entegre] [nvarchar] (1) COLLATE Turkish_CI_AS NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' Only NULL flags are backfilled, so values already set are kept, and rerunning changes
        ' nothing once every row has a flag.
        Sorgu$ = "" & " UPDATE " & KUL.tfrm & "sys_hrmas"
        Sorgu$ = Sorgu$ & " SET a_entegre = '" & "H" & "'"
        Sorgu$ = Sorgu$ & " WHERE(a_entegre IS NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' Rows where a_enton is NULL get 'HAYIR' and a_entyen 0 together. A row whose a_enton is
        ' already set keeps its a_entyen as it is, even if that is NULL.
        Sorgu$ = "" & " UPDATE " & KUL.tfrm & "sys_cihaz"
        Sorgu$ = Sorgu$ & " SET "
        Sorgu$ = Sorgu$ & " a_enton  = '" & "HAYIR" & "',"
        Sorgu$ = Sorgu$ & " a_entyen = " & 0 & " "
        Sorgu$ = Sorgu$ & " WHERE(a_enton IS NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' flisted is keyed on (a_fid, a_sid), and its default constraints are named DF_tbl_ plus
        ' the prefix. a_afiyat and a_sfiyat default to 0 only when an INSERT leaves them out, and
        ' the migration below always supplies them.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "flisted] ("
        Sorgu$ = Sorgu$ & " [a_fid]    [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_sid]    [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_id]     [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_fiyat]  [float] NULL ,"

        Sorgu$ = Sorgu$ & " [a_cuser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_cdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ctime]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_muser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_mdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_mtime]  [smalldatetime] NULL ,"

        Sorgu$ = Sorgu$ & " [a_afiyat] [float] NULL CONSTRAINT [DF_tbl_" & KUL.tfrm & "flisted_a_afiyat] DEFAULT (0),"
        Sorgu$ = Sorgu$ & " [a_sfiyat] [float] NULL CONSTRAINT [DF_tbl_" & KUL.tfrm & "flisted_a_sfiyat] DEFAULT (0),"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_" & KUL.tfrm & "flisted] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_fid],"
        Sorgu$ = Sorgu$ & " [a_sid]"
        Sorgu$ = Sorgu$ & " )  ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' flistem has the single key a_id and keeps two date pairs, a_btarih/a_starih and
        ' a_bastar/a_bittar, plus two status columns, a_durum and a_aktif. The migration writes
        ' both columns of each pair, and the backfills below fill a_btarih, a_starih and a_durum
        ' from their partners when they are NULL.
        Sorgu$ = "CREATE TABLE [" & KUL.tfrm & "flistem] ("
        Sorgu$ = Sorgu$ & " [a_id]     [int] NOT NULL ,"
        Sorgu$ = Sorgu$ & " [a_kod]    [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_adi]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_not]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_durum]  [nvarchar] (1) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_btarih] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_starih] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_cuser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_cdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ctime]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_muser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_mdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_mtime]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bastar] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_bittar] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_aktif]  [nvarchar] (1) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_subeid] [int] NULL ,"
        Sorgu$ = Sorgu$ & " CONSTRAINT [PK_tbl_" & KUL.tfrm & "flistem] PRIMARY KEY  CLUSTERED "
        Sorgu$ = Sorgu$ & " ("
        Sorgu$ = Sorgu$ & " [a_id]"
        Sorgu$ = Sorgu$ & " )  ON [PRIMARY] "
        Sorgu$ = Sorgu$ & " ) ON [PRIMARY]"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' MTB1 holds the old price list headers and MTB2 the detail rows of the header being
        ' copied. Rec is the new list id, and Rec2 and Rec3 index the two tables.
        Dim MTB1 As New DataTable : Dim MTB2 As New DataTable
        Dim Rec As Int64 = 0 : Dim Rec2 As Int64 = 0 : Dim Rec3 As Int64 = 0

        Sorgu$ = ""
        ' Runs on every call and brings a_adi to nvarchar(100) NULL, whatever definition it had
        ' before, ahead of the migration that writes list names into it.
        Sorgu$ = "ALTER TABLE dbo." & KUL.tfrm & "flistem ALTER COLUMN "
        Sorgu$ = Sorgu$ & " [a_adi]     [nvarchar] (100) COLLATE Turkish_CI_AS NULL "
        Call SQL_KOS(Sorgu$, False)

        ' Adds the note, status, date and audit columns to an flistem that lacks them. As one
        ' statement, it adds all ten or none.
        Sorgu$ = "ALTER TABLE dbo." & KUL.tfrm & "flistem ADD "
        Sorgu$ = Sorgu$ & " [a_not]    [nvarchar] (100) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_durum]  [nvarchar] (1) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_btarih] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_starih] [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_cuser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_cdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ctime]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_muser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_mdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_mtime]  [smalldatetime] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' The CREATE above has no a_hgrp, so this ALTER is what gives every flistem the column, on
        ' new and old databases alike.
        Sorgu$ = "ALTER TABLE dbo." & KUL.tfrm & "flistem ADD "
        Sorgu$ = Sorgu$ & " [a_hgrp]   [nvarchar] (100) COLLATE Turkish_CI_AS NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' On flisted tables that lacked them, a_id and a_fiyat arrive NULL. The UPDATEs after the
        ' migration fill them from a_fid and a_sfiyat.
        Sorgu$ = "ALTER TABLE dbo." & KUL.tfrm & "flisted ADD "
        Sorgu$ = Sorgu$ & " [a_id]     [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_fiyat]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_cuser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_cdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_ctime]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_muser]  [int]  NULL ,"
        Sorgu$ = Sorgu$ & " [a_mdate]  [smalldatetime] NULL ,"
        Sorgu$ = Sorgu$ & " [a_mtime]  [smalldatetime] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If


        Dim eksfltur$ = ""
        ' Aktarildi tracks whether the current list copied completely. It is set from the master
        ' insert, cleared by any failed detail insert, and never set back to True within the same
        ' list.
        Dim Aktarildi As Boolean
        '-----------------------------------------------------------------------------
        '-----------------------------------------------------------------------------

        Sorgu$ = ""
        ' The old audit columns are read but not written; the new rows get user 1 and the current
        ' date and time instead.
        Sorgu$ = "SELECT a_id, a_subeid, a_adi, a_not, a_btarih, a_starih, a_durum, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime"
        Sorgu$ = Sorgu$ & " FROM " & KUL.tfrm & "sys_sfiymas"
        MTB1 = SQL_TABLO(B_SQL, Sorgu$, False)

        ' With no old headers the loop runs zero times, since the upper bound is -1, and control
        ' goes straight to the backfills.
        For Rec2 = 0 To MTB1.Rows.Count - 1
            ' A fresh id is fetched from TSAY.MAX_FListe(1) once per old list. It becomes the new
            ' flistem.a_id, its a_kod text, and the a_fid and a_id of every copied detail row. The
            ' old a_id is used only to find and delete the old rows.
            Rec = TSAY.MAX_FListe(1)

            Sorgu$ = "INSERT INTO " & KUL.tfrm & "flistem "
            Sorgu$ = Sorgu$ & " ("
            Sorgu$ = Sorgu$ & " a_id, a_kod, a_adi, a_bastar, a_bittar, a_aktif, a_subeid, a_not, a_durum, "
            Sorgu$ = Sorgu$ & " a_btarih, a_starih, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime"
            Sorgu$ = Sorgu$ & " )"
            Sorgu$ = Sorgu$ & " VALUES "
            Sorgu$ = Sorgu$ & " ("
            Sorgu$ = Sorgu$ & " " & Rec & ","
            ' a_kod gets the same number quoted as text, so Rec 12 gives a_kod '12'.
            Sorgu$ = Sorgu$ & " '" & Rec & "',"
            ' Doubling single quotes keeps a name such as A'B inside the SQL literal as 'A''B'
            ' instead of ending the string early.
            Sorgu$ = Sorgu$ & " '" & Replace(NULA(MTB1, Rec2, "a_adi"), "'", "''") & "',"
            ' The old a_btarih goes through TTAR.TR2UK into a_bastar here and again into a_btarih
            ' further down. The old a_starih likewise fills a_bittar and a_starih, so both date
            ' pairs of the new row start equal.
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(NULA(MTB1, Rec2, "a_btarih")) & "',"
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(NULA(MTB1, Rec2, "a_starih")) & "',"
            ' a_aktif is derived from the old status: 'A' gives 'E' and every other value gives
            ' 'H'. The old status is still copied as-is into a_durum below, so a list with status
            ' 'P' gets a_aktif 'H' and a_durum 'P'.
            If NULA(MTB1, Rec2, "a_durum") = "A" Then
                Sorgu$ = Sorgu$ & " 'E',"
            Else
                Sorgu$ = Sorgu$ & " 'H',"
            End If
            ' The branch id is written without quotes, as a numeric literal.
            Sorgu$ = Sorgu$ & " " & NULN(MTB1, Rec2, "a_subeid") & ","
            Sorgu$ = Sorgu$ & " '" & Replace(NULA(MTB1, Rec2, "a_not"), "'", "''") & "',"
            Sorgu$ = Sorgu$ & " '" & Replace(NULA(MTB1, Rec2, "a_durum"), "'", "''") & "',"
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(NULA(MTB1, Rec2, "a_btarih")) & "',"
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(NULA(MTB1, Rec2, "a_starih")) & "',"

            ' Creator and modifier are both written as user 1 and both dates as today, so the
            ' copied list reads as created and last changed by this run.
            Sorgu$ = Sorgu$ & " " & 1 & ","
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & "',"
            ' The time columns take today's date from TTAR.TR2UK(TTAR.TARIH()) followed by
            ' Now.ToShortTimeString, whose format follows the current culture; a 24-hour culture
            ' appends text like 14:05 after the date.
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & " " & Now.ToShortTimeString & "',"
            Sorgu$ = Sorgu$ & " " & 1 & ","
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & "',"
            Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & " " & Now.ToShortTimeString & "'"
            Sorgu$ = Sorgu$ & " )"
            ' Aktarildi starts from the master insert. If that insert fails, the detail inserts
            ' below still run with the same Rec, but the old list then stays in sys_sfiymas.
            Aktarildi = SQL_KOS(Sorgu$, False)

            '-------------------------------------------------------
            Sorgu$ = "SELECT a_id, a_sid, a_fiyat, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime"
            ' Details are selected by the old header's a_id, before any old row of this list is
            ' deleted.
            Sorgu$ = Sorgu$ & " FROM " & KUL.tfrm & "sys_sfiydet"
            Sorgu$ = Sorgu$ & " WHERE a_id = " & NULN(MTB1, Rec2, "a_id") & " "
            MTB2 = SQL_TABLO(Sorgu$, "T", False, False, False)
            ' An old list with no detail rows skips this loop, so Aktarildi rests on the master
            ' insert alone, and the empty list is deleted once its header copies.
            For Rec3 = 0 To MTB2.Rows.Count - 1
                Sorgu$ = "INSERT INTO " & KUL.tfrm & "flisted "
                Sorgu$ = Sorgu$ & " ("
                Sorgu$ = Sorgu$ & " a_fid, a_sid, a_afiyat, a_sfiyat, a_id, a_fiyat, a_cuser, a_cdate, a_ctime, a_muser, a_mdate, a_mtime "
                Sorgu$ = Sorgu$ & " )"
                Sorgu$ = Sorgu$ & " VALUES "
                Sorgu$ = Sorgu$ & " ("
                ' a_fid ties each copied row to the new header through its fresh id, not the old
                ' one.
                Sorgu$ = Sorgu$ & " " & Rec & ","
                ' flisted is keyed on (a_fid, a_sid). If an old list holds the same a_sid twice,
                ' the second insert hits the primary key, that row is not copied and the old list
                ' is kept.
                Sorgu$ = Sorgu$ & " " & NULN(MTB2, Rec3, "a_sid") & ","
                ' The single old a_fiyat fills three columns, a_afiyat, a_sfiyat and a_fiyat, so
                ' an old price of 9.5 is written as 9.5 in all three.
                Sorgu$ = Sorgu$ & " " & NULD(MTB2, Rec3, "a_fiyat") & ","
                Sorgu$ = Sorgu$ & " " & NULD(MTB2, Rec3, "a_fiyat") & ","
                ' a_id is also set to the new list id, the same value as a_fid, matching what the
                ' backfill after the loop does for older rows.
                Sorgu$ = Sorgu$ & " " & Rec & ","
                Sorgu$ = Sorgu$ & " " & NULD(MTB2, Rec3, "a_fiyat") & ","
                ' The audit values match those written to the header above.
                Sorgu$ = Sorgu$ & " " & 1 & ","
                Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & "',"
                Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & " " & Now.ToShortTimeString & "',"
                Sorgu$ = Sorgu$ & " " & 1 & ","
                Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & "',"
                Sorgu$ = Sorgu$ & " '" & TTAR.TR2UK(TTAR.TARIH()) & " " & Now.ToShortTimeString & "'"
                Sorgu$ = Sorgu$ & " )"
                '---------------------------------
                If Not SQL_KOS(Sorgu$, False) Then Aktarildi = False

            Next Rec3
            '-------------------------------------------------------
            ' The old list is deleted only when its master and every detail row were copied.
            If Aktarildi Then
                ' Detail rows are deleted before the header, using the old a_id read into MTB1.
                Sorgu$ = "DELETE FROM " & KUL.tfrm & "sys_sfiydet WHERE a_id = " & NULN(MTB1, Rec2, "a_id") & " "
                If SQL_KOS(Sorgu$, False) Then

                End If
                ' Deleting the migrated master and its detail rows is what stops the next run from
                ' copying the same list again. The loop only sees rows still left in sys_sfiymas,
                ' so a list kept after a failed copy is copied again on the next run.
                Sorgu$ = "DELETE FROM " & KUL.tfrm & "sys_sfiymas WHERE a_id = " & NULN(MTB1, Rec2, "a_id") & " "
                If SQL_KOS(Sorgu$, False) Then

                End If
            End If
        Next Rec2

        Sorgu$ = ""
        ' Rows that existed before a_id was added to flisted got NULL there. Setting a_id to a_fid
        ' makes every row carry the list id in both columns, matching what the migration writes.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flisted"
        Sorgu$ = Sorgu$ & " SET a_id = a_fid"
        Sorgu$ = Sorgu$ & " WHERE(a_id Is NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' The two price backfills run in this order so that a row with only one price set ends
        ' with both. A row with a_sfiyat 5 and a_fiyat NULL gets a_fiyat 5 here, and a row with
        ' a_fiyat 7 and a_sfiyat NULL gets a_sfiyat 7 in the next statement. A row with both NULL
        ' stays NULL.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flisted"
        Sorgu$ = Sorgu$ & " SET a_fiyat = a_sfiyat"
        Sorgu$ = Sorgu$ & " WHERE(a_fiyat Is NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        Sorgu$ = "UPDATE " & KUL.tfrm & "flisted"
        Sorgu$ = Sorgu$ & " SET a_sfiyat = a_fiyat "
        Sorgu$ = Sorgu$ & " WHERE(a_sfiyat Is NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' a_id is an int and a_kod is nvarchar, so SQL Server converts the number to text; a_id 42
        ' gives a_kod '42', the same form the migration writes.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_kod = a_id"
        Sorgu$ = Sorgu$ & " WHERE (a_kod IS NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' Missing statuses are derived from a_aktif, 'E' to 'A' here and 'H' to 'P' next, the
        ' reverse of the migration, which turns status 'A' into a_aktif 'E'. Rows with any other
        ' a_aktif value, or NULL, keep a NULL status.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_durum = 'A'"
        Sorgu$ = Sorgu$ & " WHERE  (a_durum IS NULL) AND (a_aktif = N'E')"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_durum = 'P'"
        Sorgu$ = Sorgu$ & " WHERE  (a_durum IS NULL) AND (a_aktif = N'H')"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' Each newer date column is filled from its older partner only where it is still NULL:
        ' a_btarih from a_bastar here, and a_starih from a_bittar next.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_btarih = a_bastar"
        Sorgu$ = Sorgu$ & " WHERE (a_btarih IS NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_starih = a_bittar"
        Sorgu$ = Sorgu$ & " WHERE (a_starih IS NULL)"
        If SQL_KOS(Sorgu$, False) Then

        End If

        ' These four statements have no WHERE clause, so whenever db_create runs, each one applies
        ' its time-of-day literal to the named date column in every row of flistem.
        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_btarih = a_btarih + ' 00:00:00'"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_starih = a_starih + ' 23:59:00'"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_bastar = a_bastar + ' 00:00:00'"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = "UPDATE " & KUL.tfrm & "flistem"
        Sorgu$ = Sorgu$ & " SET  a_bittar = a_bittar + ' 23:59:00'"
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' a_indirim is already in the CREATE of sys_hrmas, so this ALTER only succeeds on a
        ' sys_hrmas that lacks the column.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_hrmas ADD"
        Sorgu$ = Sorgu$ & " [a_indirim] [float] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' These columns are split over two statements, a_perkod/a_inyuz/a_intut here and
        ' a_perid/a_nettut next, so each group is added even when the other group already exists.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_hrsdet ADD"
        Sorgu$ = Sorgu$ & " [a_perkod] [nvarchar] (10) COLLATE Turkish_CI_AS NULL ,"
        Sorgu$ = Sorgu$ & " [a_inyuz]  [float] NULL ,"
        Sorgu$ = Sorgu$ & " [a_intut]  [float] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_hrsdet ADD"
        Sorgu$ = Sorgu$ & " [a_perid]  [int] NULL ,"
        Sorgu$ = Sorgu$ & " [a_nettut] [float] NULL "
        If SQL_KOS(Sorgu$, False) Then

        End If

        Sorgu$ = ""
        ' sys_hrndet gains a_taksay in a statement of its own, and its existing rows get NULL in
        ' the new column.
        Sorgu$ = "ALTER TABLE " & KUL.tfrm & "sys_hrndet ADD"
        Sorgu$ = Sorgu$ & " a_taksay int NULL"
        If SQL_KOS(Sorgu$, False) Then

        End If
    End Sub

End Module
