-- POS-SYS base schema: the tables the program reads and writes but never creates itself
-- (inventory/schema.md sections 1.3-1.6: the ERP's firm tables {tfrm}..., its period tables {tper}...,
-- the shared tbl_... tables, and the price-list tables {tfrm}flistem/flisted with the columns no DDL in
-- the program declares, a_c_id). Column types follow the program's own DDL where it has one
-- and the values the program writes otherwise. Run at every start before genel.db_create, on SQLite, with
-- {tfrm}/{tper} replaced by KUL.tfrm/KUL.tper; every statement is CREATE ... IF NOT EXISTS.

CREATE TABLE IF NOT EXISTS {tfrm}flistem (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_aktif nvarchar(1) COLLATE Turkish_CI_AS,
  a_bastar smalldatetime,
  a_bittar smalldatetime,
  a_btarih smalldatetime,
  a_c_id int,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_durum nvarchar(1) COLLATE Turkish_CI_AS,
  a_hgrp nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_kod nvarchar(10) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_not nvarchar(100) COLLATE Turkish_CI_AS,
  a_starih smalldatetime,
  a_subeid int,
  PRIMARY KEY (a_id)
);

CREATE TABLE IF NOT EXISTS {tfrm}flisted (
  a_afiyat float DEFAULT 0,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_fid int,
  a_fiyat float,
  a_id int,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_sfiyat float DEFAULT 0,
  a_sid int,
  PRIMARY KEY (a_fid,a_sid)
);

CREATE TABLE IF NOT EXISTS {tfrm}sys_sfiymas (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_btarih smalldatetime,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_durum nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_not nvarchar(100) COLLATE Turkish_CI_AS,
  a_starih smalldatetime,
  a_subeid int
);

CREATE TABLE IF NOT EXISTS {tfrm}sys_sfiydet (
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_fiyat float,
  a_id int,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_sid int
);

CREATE TABLE IF NOT EXISTS {tfrm}stok (
  a_1birim nvarchar(100) COLLATE Turkish_CI_AS,
  a_1brmbar nvarchar(100) COLLATE Turkish_CI_AS,
  a_1brmbartip nvarchar(100) COLLATE Turkish_CI_AS,
  a_1brmcar float,
  a_1brmfiy float,
  a_1brmkurid int,
  a_2birim nvarchar(100) COLLATE Turkish_CI_AS,
  a_2brmbar nvarchar(100) COLLATE Turkish_CI_AS,
  a_2brmbartip nvarchar(100) COLLATE Turkish_CI_AS,
  a_2brmcar float,
  a_2brmfiy float,
  a_2brmkurid int,
  a_aadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_acik nvarchar(255) COLLATE Turkish_CI_AS,
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_afiyat float,
  a_afkurid int,
  a_afliste int,
  a_aisk float,
  a_akpas nvarchar(100) COLLATE Turkish_CI_AS,
  a_alkdvor float,
  a_aon int,
  a_barkod nvarchar(100) COLLATE Turkish_CI_AS,
  a_bartip nvarchar(100) COLLATE Turkish_CI_AS,
  a_beden nvarchar(100) COLLATE Turkish_CI_AS,
  a_birim nvarchar(100) COLLATE Turkish_CI_AS,
  a_bloke int,
  a_bresim nvarchar(255) COLLATE Turkish_CI_AS,
  a_cdate smalldatetime,
  a_cikan float,
  a_ctime smalldatetime,
  a_cuser int,
  a_eadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_ekod nvarchar(100) COLLATE Turkish_CI_AS,
  a_fcarp float,
  a_flkul int,
  a_giren float,
  a_grup1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup3 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup4 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup5 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup6 nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_intpfiyat float,
  a_intvfiyat float,
  a_kalan float,
  a_kavala nvarchar(100) COLLATE Turkish_CI_AS,
  a_kdvdh nvarchar(100) COLLATE Turkish_CI_AS,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_kresim nvarchar(255) COLLATE Turkish_CI_AS,
  a_mailkgilkc float,
  a_mailkgilkctar smalldatetime,
  a_malim float,
  a_malim_iade float,
  a_malim_indirim float,
  a_marka nvarchar(100) COLLATE Turkish_CI_AS,
  a_masongilkc float,
  a_masongilkctar smalldatetime,
  a_mauretim float,
  a_mauretimtar smalldatetime,
  a_mayuragort float,
  a_mayuragorttar smalldatetime,
  a_mdate smalldatetime,
  a_mdiger_cikis float,
  a_mdiger_giris float,
  a_mfire float,
  a_model nvarchar(100) COLLATE Turkish_CI_AS,
  a_msarf float,
  a_msatis float,
  a_msatis_iade float,
  a_msatis_indirim float,
  a_mtime smalldatetime,
  a_muretim_giris float,
  a_muser int,
  a_ofiyat1 float,
  a_ofiyat2 float,
  a_ofiyat3 float,
  a_ofiyat4 float,
  a_ofiyat5 float,
  a_ofiyat6 float,
  a_ofkurid1 int,
  a_ofkurid2 int,
  a_ofkurid3 int,
  a_ofkurid4 int,
  a_ofkurid5 int,
  a_ofkurid6 int,
  a_oivy float,
  a_okod nvarchar(100) COLLATE Turkish_CI_AS,
  a_otvid int,
  a_pesfkurid int,
  a_puan float,
  a_raf nvarchar(100) COLLATE Turkish_CI_AS,
  a_reftip nvarchar(100) COLLATE Turkish_CI_AS,
  a_renk nvarchar(100) COLLATE Turkish_CI_AS,
  a_renkadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_resim nvarchar(255) COLLATE Turkish_CI_AS,
  a_sakdvor float,
  a_selo nvarchar(100) COLLATE Turkish_CI_AS,
  a_sfiyat float,
  a_sfkurid int,
  a_sfliste int,
  a_sisk float,
  a_son int,
  a_tplu nvarchar(100) COLLATE Turkish_CI_AS,
  a_tur nvarchar(100) COLLATE Turkish_CI_AS,
  a_vadfkurid int,
  a_xagir float,
  a_xboy float,
  a_xen float,
  a_xrenk nvarchar(100) COLLATE Turkish_CI_AS,
  a_xursur nvarchar(100) COLLATE Turkish_CI_AS,
  a_xyuk float,
  a_yayinevi int,
  a_yazar int,
  a_ykasa nvarchar(100) COLLATE Turkish_CI_AS,
  a_ykfiydeg nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}cari (
  a_aadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_alacak float,
  a_bakiye float,
  a_bakiyetur nvarchar(100) COLLATE Turkish_CI_AS,
  a_barkod nvarchar(100) COLLATE Turkish_CI_AS,
  a_borc float,
  a_cdate smalldatetime,
  a_fadres1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadres2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadres3 nvarchar(100) COLLATE Turkish_CI_AS,
  a_femail nvarchar(100) COLLATE Turkish_CI_AS,
  a_ffax nvarchar(100) COLLATE Turkish_CI_AS,
  a_fgsm nvarchar(100) COLLATE Turkish_CI_AS,
  a_fpkod nvarchar(100) COLLATE Turkish_CI_AS,
  a_fsehir nvarchar(100) COLLATE Turkish_CI_AS,
  a_ftel nvarchar(100) COLLATE Turkish_CI_AS,
  a_fweb nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_grup3 nvarchar(100) COLLATE Turkish_CI_AS,
  a_hgrp nvarchar(100) COLLATE Turkish_CI_AS,
  a_htur nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_ilgili nvarchar(100) COLLATE Turkish_CI_AS,
  a_iskoran float,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_risklim float,
  a_vd nvarchar(100) COLLATE Turkish_CI_AS,
  a_vn nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}personel (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_sirano nvarchar(100) COLLATE Turkish_CI_AS,
  a_statu nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}sube (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}ambar (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}kasa (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_alacak float,
  a_bakiye float,
  a_borc float,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}banka (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_alacak float,
  a_bakiye float,
  a_borc float,
  a_id int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_sadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_skod nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}stoklot (
  a_bartip nvarchar(100) COLLATE Turkish_CI_AS,
  a_bcarp float,
  a_birim nvarchar(100) COLLATE Turkish_CI_AS,
  a_fiyat float,
  a_lotadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_sid int
);

CREATE TABLE IF NOT EXISTS {tfrm}stoktur (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}stoktur1 (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_gid int,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}stoktur2 (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_gid int,
  a_gid1 int,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}stoktur3 (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_gid int,
  a_gid1 int,
  a_gid2 int,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}marka (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}model (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_marka nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}yazar (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}yayinevi (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}carihg (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}cariht (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}kilit (
  a_form nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_saat nvarchar(100) COLLATE Turkish_CI_AS,
  a_sira int,
  a_tarih smalldatetime,
  a_tur int,
  a_user int
);

CREATE TABLE IF NOT EXISTS {tfrm}QprjAjanda (
  a_durum nvarchar(100) COLLATE Turkish_CI_AS,
  a_kperid int,
  a_ksaat int,
  a_ktarih smalldatetime,
  a_notlar nvarchar(100) COLLATE Turkish_CI_AS,
  a_perid int,
  a_saat int,
  a_sira int,
  a_sonuc nvarchar(100) COLLATE Turkish_CI_AS,
  a_tarih smalldatetime,
  a_yer nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}Qprjfaliyet (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_sira int
);

CREATE TABLE IF NOT EXISTS {tfrm}Qprjgsek (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_sira int
);

CREATE TABLE IF NOT EXISTS {tfrm}Qprjongordur (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_sira int
);

CREATE TABLE IF NOT EXISTS {tfrm}muhpln (
  a_id int
);

CREATE TABLE IF NOT EXISTS {tfrm}bordro (
  a_tur nvarchar(255) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tfrm}Teklifmas (
  a_tur nvarchar(255) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tper}stkcmas (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_bloke int,
  a_bno nvarchar(100) COLLATE Turkish_CI_AS,
  a_cari_id int,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_dkatur int,
  a_dkayer int,
  a_dtaksay int,
  a_fadres1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadres2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fattur int,
  a_fcari nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvda nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvno nvarchar(100) COLLATE Turkish_CI_AS,
  a_giskonto float,
  a_harpuan float,
  a_id int,
  a_irsaliye nvarchar(100) COLLATE Turkish_CI_AS,
  a_irsaliyetar smalldatetime,
  a_isktop float,
  a_ka nvarchar(100) COLLATE Turkish_CI_AS,
  a_katur int,
  a_kayer int,
  a_kdvtevora float,
  a_kdvtevtut float,
  a_kdvtop float,
  a_kdvyuv float,
  a_kesin int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_oplan_id int,
  a_otvtop float,
  a_personel nvarchar(255) COLLATE Turkish_CI_AS,
  a_sube_id int,
  a_taksay int,
  a_tarih smalldatetime,
  a_tur int,
  a_tuttop float,
  a_vadetarihi smalldatetime
);

CREATE TABLE IF NOT EXISTS {tper}stkcdet (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_atar smalldatetime,
  a_bloke int,
  a_brmfiy float,
  a_cari_id int,
  a_did int,
  a_dkur float,
  a_dtut float,
  a_durum nvarchar(255) COLLATE Turkish_CI_AS,
  a_fateh nvarchar(255) COLLATE Turkish_CI_AS,
  a_fatfiyat float,
  a_fatid int,
  a_fattur int,
  a_gsisko float,
  a_gsiskt float,
  a_id int,
  a_isk float,
  a_isk1 float,
  a_isk2 float,
  a_isk3 float,
  a_isk4 float,
  a_isk5 float,
  a_isktut float,
  a_kdv float,
  a_kdvtut float,
  a_kesin int,
  a_masmer nvarchar(255) COLLATE Turkish_CI_AS,
  a_masyer nvarchar(255) COLLATE Turkish_CI_AS,
  a_mik float,
  a_otv float,
  a_otvtut float,
  a_perid int,
  a_sbrm nvarchar(100) COLLATE Turkish_CI_AS,
  a_sbrmcrp float,
  a_sbrmfiy float,
  a_sbrmmik float,
  a_sira int,
  a_sirano int,
  a_stok_id int,
  a_sube_id int,
  a_tarih smalldatetime,
  a_tur int,
  a_tutar float
);

CREATE TABLE IF NOT EXISTS {tper}stkgmas (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_bloke int,
  a_bno nvarchar(100) COLLATE Turkish_CI_AS,
  a_cari_id int,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_dkatur int,
  a_dkayer int,
  a_dtaksay int,
  a_fadres1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadres2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fattur int,
  a_fcari nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvda nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvno nvarchar(100) COLLATE Turkish_CI_AS,
  a_giskonto float,
  a_harpuan float,
  a_id int,
  a_irsaliye nvarchar(100) COLLATE Turkish_CI_AS,
  a_irsaliyetar smalldatetime,
  a_isktop float,
  a_ka nvarchar(100) COLLATE Turkish_CI_AS,
  a_katur int,
  a_kayer int,
  a_kdvtevora float,
  a_kdvtevtut float,
  a_kdvtop float,
  a_kdvyuv float,
  a_kesin int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_oplan_id int,
  a_otvtop float,
  a_personel nvarchar(255) COLLATE Turkish_CI_AS,
  a_sube_id int,
  a_taksay int,
  a_tarih smalldatetime,
  a_tur int,
  a_tuttop float,
  a_vadetarihi smalldatetime
);

CREATE TABLE IF NOT EXISTS {tper}stkgdet (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_atar smalldatetime,
  a_bloke int,
  a_brmfiy float,
  a_cari_id int,
  a_did int,
  a_dkur float,
  a_dtut float,
  a_durum nvarchar(255) COLLATE Turkish_CI_AS,
  a_fateh nvarchar(255) COLLATE Turkish_CI_AS,
  a_fatfiyat float,
  a_fatid int,
  a_fattur int,
  a_gsisko float,
  a_gsiskt float,
  a_id int,
  a_isk float,
  a_isk1 float,
  a_isk2 float,
  a_isk3 float,
  a_isk4 float,
  a_isk5 float,
  a_isktut float,
  a_kdv float,
  a_kdvtut float,
  a_kesin int,
  a_masmer nvarchar(255) COLLATE Turkish_CI_AS,
  a_masyer nvarchar(255) COLLATE Turkish_CI_AS,
  a_mik float,
  a_otv float,
  a_otvtut float,
  a_perid int,
  a_sbrm nvarchar(100) COLLATE Turkish_CI_AS,
  a_sbrmcrp float,
  a_sbrmfiy float,
  a_sbrmmik float,
  a_sira int,
  a_stok_id int,
  a_sube_id int,
  a_tarih smalldatetime,
  a_tur int,
  a_tutar float
);

CREATE TABLE IF NOT EXISTS {tper}stkhmas (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_bloke int,
  a_bno nvarchar(100) COLLATE Turkish_CI_AS,
  a_cari_id int,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_dkatur int,
  a_dkayer int,
  a_dtaksay int,
  a_fadres1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadres2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_fattur int,
  a_fcari nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvda nvarchar(100) COLLATE Turkish_CI_AS,
  a_fvno nvarchar(100) COLLATE Turkish_CI_AS,
  a_gc nvarchar(100) COLLATE Turkish_CI_AS,
  a_giskonto float,
  a_harpuan float,
  a_id int,
  a_irsaliye nvarchar(100) COLLATE Turkish_CI_AS,
  a_irsaliyetar smalldatetime,
  a_isktop float,
  a_ka nvarchar(100) COLLATE Turkish_CI_AS,
  a_katur int,
  a_kayer int,
  a_kdvtevora float,
  a_kdvtevtut float,
  a_kdvtop float,
  a_kdvyuv float,
  a_kesin int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_oplan_id int,
  a_otvtop float,
  a_personel nvarchar(255) COLLATE Turkish_CI_AS,
  a_sube_id int,
  a_taksay int,
  a_tarih smalldatetime,
  a_tur int,
  a_tuttop float,
  a_vadetarihi smalldatetime
);

CREATE TABLE IF NOT EXISTS {tper}stkhdet (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_ambar_id int,
  a_atar smalldatetime,
  a_bloke int,
  a_brmfiy float,
  a_cari_id int,
  a_did int,
  a_dkur float,
  a_dtut float,
  a_durum nvarchar(255) COLLATE Turkish_CI_AS,
  a_fateh nvarchar(255) COLLATE Turkish_CI_AS,
  a_fatfiyat float,
  a_fatid int,
  a_fattur int,
  a_gc nvarchar(100) COLLATE Turkish_CI_AS,
  a_gsisko float,
  a_gsiskt float,
  a_id int,
  a_isk float,
  a_isk1 float,
  a_isk2 float,
  a_isktut float,
  a_kdv float,
  a_kdvtut float,
  a_kesin int,
  a_masmer nvarchar(255) COLLATE Turkish_CI_AS,
  a_masyer nvarchar(255) COLLATE Turkish_CI_AS,
  a_mik float,
  a_otv float,
  a_otvtut float,
  a_perid int,
  a_sbrm nvarchar(100) COLLATE Turkish_CI_AS,
  a_sbrmcrp float,
  a_sbrmfiy float,
  a_sbrmmik float,
  a_sira int,
  a_sirano int,
  a_stok_id int,
  a_sube_id int,
  a_tarih smalldatetime,
  a_tur int,
  a_tutar float
);

CREATE TABLE IF NOT EXISTS {tper}faturakapat (
  a_ack nvarchar(100) COLLATE Turkish_CI_AS,
  a_cekimtaksit int,
  a_cekimturu nvarchar(100) COLLATE Turkish_CI_AS,
  a_cihazid int,
  a_cstur nvarchar(100) COLLATE Turkish_CI_AS,
  a_eid int,
  a_etur int,
  a_evrak nvarchar(100) COLLATE Turkish_CI_AS,
  a_fid int,
  a_ftur int,
  a_masterid int,
  a_refid int,
  a_sira int,
  a_tarih smalldatetime,
  a_tutar float
);

CREATE TABLE IF NOT EXISTS {tper}nakitgc (
  a_ack nvarchar(255) COLLATE Turkish_CI_AS,
  a_banka_id int,
  a_belgeno nvarchar(100) COLLATE Turkish_CI_AS,
  a_cari_id int,
  a_cekimtaksit int,
  a_cekimturu nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_islemno nvarchar(100) COLLATE Turkish_CI_AS,
  a_kasa_id int,
  a_kkt_mas int,
  a_mebla float,
  a_personel_id int,
  a_ref_id int,
  a_sube_id int,
  a_tarih smalldatetime,
  a_tur int,
  a_vadetarihi smalldatetime,
  a_yer nvarchar(100) COLLATE Turkish_CI_AS,
  a_yerid int,
  a_yertur int
);

-- Stock by depot, kept by the eyaz stand-in's BG.depo_stok_miktar.
CREATE TABLE IF NOT EXISTS {tfrm}ambarstok (
  a_ambar_id int,
  a_stok_id int,
  a_giren float,
  a_cikan float,
  a_kalan float
);

CREATE TABLE IF NOT EXISTS {tper}maxid (
  a_deger int,
  a_gc nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

-- The movement types the posting writes: a_gc is a voucher's direction (G in, C out), a_deger a
-- stock document's (+1 in, -1 out).
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 10, 'C', -1 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 10);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 12, 'G', 1 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 12);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 88, 'G', 1 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 88);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 28, 'C', 0 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 28);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 29, 'G', 0 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 29);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 30, 'C', 0 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 30);
INSERT INTO {tper}maxid (a_id, a_gc, a_deger) SELECT 65, 'G', 0 WHERE NOT EXISTS (SELECT 1 FROM {tper}maxid WHERE a_id = 65);

CREATE TABLE IF NOT EXISTS {tper}idefter (
  a_tur nvarchar(255) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tper}mizmas (
  a_tur nvarchar(255) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tper}sipmas (
  a_tur nvarchar(255) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS {tper}smm (
  a_id int
);

CREATE TABLE IF NOT EXISTS tbl_user (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_cdate smalldatetime,
  a_ctime smalldatetime,
  a_cuser int,
  a_frmdiz nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS,
  a_mdate smalldatetime,
  a_mtime smalldatetime,
  a_muser int,
  a_perid int,
  a_tur int
);

-- The session's user (eyaz.ini KOD=1) as the sign-in suite would have it: record info names it, and
-- it may change form properties (a_frmdiz).
INSERT INTO tbl_user (a_id, a_kod, a_adi, a_frmdiz, a_perid, a_tur) SELECT 1, 'ADMIN', 'Yönetici', 'Evet', 1, 0 WHERE NOT EXISTS (SELECT 1 FROM tbl_user WHERE a_id = 1);

CREATE TABLE IF NOT EXISTS tbl_user_not (
  a_id int,
  a_not nvarchar(100) COLLATE Turkish_CI_AS,
  a_saat int,
  a_tarih smalldatetime,
  a_userid int
);

CREATE TABLE IF NOT EXISTS tbl_doviz (
  a_id int,
  a_kod nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS tbl_ozellikler (
  a_BackColor nvarchar(100) COLLATE Turkish_CI_AS,
  a_Enabled nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_Font nvarchar(100) COLLATE Turkish_CI_AS,
  a_ForeColor nvarchar(100) COLLATE Turkish_CI_AS,
  a_Location nvarchar(100) COLLATE Turkish_CI_AS,
  a_Name nvarchar(100) COLLATE Turkish_CI_AS,
  a_proje nvarchar(100) COLLATE Turkish_CI_AS,
  a_Size nvarchar(100) COLLATE Turkish_CI_AS,
  a_Text nvarchar(100) COLLATE Turkish_CI_AS,
  a_TextAlign nvarchar(100) COLLATE Turkish_CI_AS,
  a_userid int,
  a_Visible nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS tbl_DGV_COL_SET (
  a_colname nvarchar(100) COLLATE Turkish_CI_AS,
  a_dgvname nvarchar(100) COLLATE Turkish_CI_AS,
  a_form nvarchar(100) COLLATE Turkish_CI_AS,
  a_genislik int,
  a_proje nvarchar(100) COLLATE Turkish_CI_AS,
  a_sira int,
  a_userid int
);

CREATE TABLE IF NOT EXISTS tbl_arasira (
  a_baslik nvarchar(100) COLLATE Turkish_CI_AS,
  a_modul nvarchar(100) COLLATE Turkish_CI_AS,
  a_sira int
);

-- The stock search's field captions (STOK_Y), in the order of its lists; the captions are the ones it compares.
INSERT INTO tbl_arasira (a_modul, a_baslik, a_sira) SELECT 'STOK', x.b, x.s FROM (SELECT 'Kodu' AS b, 1 AS s UNION ALL SELECT 'Adı', 2 UNION ALL SELECT 'Alternatif Adı', 3 UNION ALL SELECT 'Türü', 4 UNION ALL SELECT 'Barkod', 5 UNION ALL SELECT 'Özel Kod', 6 UNION ALL SELECT 'Grup1', 7 UNION ALL SELECT 'Grup2', 8 UNION ALL SELECT 'Grup3', 9 UNION ALL SELECT 'Grup4', 10 UNION ALL SELECT 'Grup5', 11 UNION ALL SELECT 'Grup6', 12 UNION ALL SELECT 'Yayın Evi', 13 UNION ALL SELECT 'Yazar', 14 UNION ALL SELECT 'Raf Yeri', 15 UNION ALL SELECT 'YK Kısım Kodu', 16 UNION ALL SELECT 'Kombine', 17) AS x WHERE NOT EXISTS (SELECT 1 FROM tbl_arasira WHERE a_modul = 'STOK');

CREATE TABLE IF NOT EXISTS tbl_fatklm (
  a_brmfiy float,
  a_gc nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_isk float,
  a_sira int,
  a_stok_id int,
  a_tur int,
  a_user int
);

CREATE TABLE IF NOT EXISTS TBL_FR_RAPOR (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_fadi nvarchar(100) COLLATE Turkish_CI_AS,
  a_file nvarchar(100) COLLATE Turkish_CI_AS,
  a_g1_id int,
  a_g2_id int,
  a_id int,
  a_sinif int,
  a_sql nvarchar(100) COLLATE Turkish_CI_AS
);

CREATE TABLE IF NOT EXISTS TBL_FR_RAPKR (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_bag nvarchar(100) COLLATE Turkish_CI_AS,
  a_bsql nvarchar(100) COLLATE Turkish_CI_AS,
  a_deg1 nvarchar(100) COLLATE Turkish_CI_AS,
  a_deg2 nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int,
  a_kos nvarchar(100) COLLATE Turkish_CI_AS,
  a_sanal nvarchar(255) COLLATE Turkish_CI_AS,
  a_sira int,
  a_tur int
);

CREATE TABLE IF NOT EXISTS TBL_FR_GRUP1 (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS TBL_FR_GRUP2 (
  a_a_id int,
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

CREATE TABLE IF NOT EXISTS TBL_FR_SINIF (
  a_adi nvarchar(100) COLLATE Turkish_CI_AS,
  a_id int
);

-- Report set-up rows nothing in the program writes (rep). The report server row that FR_Goster, Fr_Rapor
-- and Fr_rapor_Sec read first: a_rapyol is the report folder Raporlar beside the exe ({exe}, an absolute
-- path: the code adds folder names with backslashes, which Mono maps in absolute paths only); the table is the one genel.db_create makes, created here first to hold the row.
-- The report classes TBL_FR_SINIF that Fr_Rapor files reports under and Fr_rapor_Sec lists by.
CREATE TABLE IF NOT EXISTS tbl_psraserver (
  a_ip char(20) NOT NULL,
  a_user char(10),
  a_pas char(50),
  a_dataname char(50),
  a_rapyol nvarchar(200)
);

INSERT INTO tbl_psraserver (a_ip, a_user, a_pas, a_dataname, a_rapyol)
SELECT '127.0.0.1', 'sa', '', 'eyaz', '{exe}Raporlar/' WHERE NOT EXISTS (SELECT * FROM tbl_psraserver);

INSERT INTO TBL_FR_SINIF (a_id, a_adi)
SELECT 1, 'Genel' UNION ALL SELECT 2, 'Stok' UNION ALL SELECT 3, 'Cari' UNION ALL SELECT 4, 'Cihaz'
EXCEPT SELECT a_id, a_adi FROM TBL_FR_SINIF;
