-- Tables of the excise register and the ERP tables its SQL reads, with only the columns that the
-- program reads or writes. The host applies this script when the database file is new.
CREATE TABLE TABHHDIBE (codditt VARCHAR(12), tb_coddibe INTEGER, tb_codacc VARCHAR(16), tb_tipodeposito VARCHAR(2),
  tb_cauzione DECIMAL, tb_saldoprec DECIMAL, tb_saldo DECIMAL, tb_saldoprecc DECIMAL, tb_saldoprecs DECIMAL,
  tb_progacc INTEGER, tb_dataacc DATETIME, tb_garanzia1 VARCHAR(50), tb_garanzia2 VARCHAR(50), tb_garanzia3 VARCHAR(50));
CREATE TABLE TABHHACCISA (codditt VARCHAR(12), tb_progr INTEGER, tb_datareg DATETIME, tb_numdaa VARCHAR(30), tb_nrifer VARCHAR(30),
  tb_drifer DATETIME, tb_destin VARCHAR(50), tb_stato VARCHAR(50), tb_hlitri DECIMAL, tb_aliquota DECIMAL,
  tb_movimento VARCHAR(1), tb_liberato VARCHAR(1), tb_prova VARCHAR(1), tb_stampato VARCHAR(1));
CREATE TABLE TABHHAL (codditt VARCHAR(12), tb_codstat VARCHAR(3), tb_desstat VARCHAR(50), tb_iniz DATETIME, tb_fine DATETIME,
  tb_alvt DECIMAL, tb_alvt1 DECIMAL, tb_alvt2 DECIMAL, tb_alvt3 DECIMAL, tb_alvt4 DECIMAL, tb_alvt5 DECIMAL,
  tb_alvt6 DECIMAL, tb_alvt7 DECIMAL, tb_alvt8 DECIMAL, tb_alvt9 DECIMAL, tb_alvt10 DECIMAL, tb_alvt11 DECIMAL,
  tb_alvt12 DECIMAL, tb_alvt13 DECIMAL, tb_alvt14 DECIMAL, tb_alvt15 DECIMAL, tb_alvt16 DECIMAL,
  tb_alvs DECIMAL, tb_alvs1 DECIMAL, tb_alvs2 DECIMAL, tb_alvs3 DECIMAL, tb_alvs4 DECIMAL, tb_alvs5 DECIMAL,
  tb_alvs6 DECIMAL, tb_alvs7 DECIMAL, tb_alvs8 DECIMAL, tb_alvs9 DECIMAL, tb_alvs10 DECIMAL, tb_alvs11 DECIMAL,
  tb_alvs12 DECIMAL, tb_alvs13 DECIMAL, tb_alvs14 DECIMAL, tb_alvs15 DECIMAL, tb_alvs16 DECIMAL);
CREATE TABLE TABHHLC (codditt VARCHAR(12), tb_codhhdaa VARCHAR(30), tb_data DATETIME, tb_staracc VARCHAR(1));
CREATE TABLE TABHHVISO (vs_conto INTEGER, vs_supvitata DECIMAL);
CREATE TABLE TTHHST33 (instid INTEGER, codditt VARCHAR(12), tt_conto INTEGER, tt_descr1 VARCHAR(50), tt_descr2 VARCHAR(50), tt_citta VARCHAR(50),
  tt_codfis VARCHAR(16), tt_pariva VARCHAR(16), tt_netto DECIMAL, tt_supvitata DECIMAL);
CREATE TABLE MOVHHCONF (codditt VARCHAR(12), cu_conto INTEGER, cu_anno INTEGER, cu_netto DECIMAL);
CREATE TABLE MOVHHDAA (codditt VARCHAR(12), mm_hhtipork VARCHAR(1), mm_hhanno INTEGER, mm_hhserie VARCHAR(3), mm_hhnumdoc INTEGER,
  mm_hhnumdaa VARCHAR(22), mm_riga INTEGER, mm_dataspedizione DATETIME, mm_progressivorecord INTEGER, mm_tiporecord VARCHAR(1),
  mm_tiporichiesta VARCHAR(1), mm_tiporegistro VARCHAR(1), mm_codiceufficio VARCHAR(8), mm_annoprotocollo INTEGER, mm_numeroprotocollo VARCHAR(10),
  mm_datadocumento DATETIME, mm_conto INTEGER, mm_descr1 VARCHAR(50), mm_codfis VARCHAR(16), mm_accisaintestatario VARCHAR(16),
  mm_siglacee VARCHAR(2), mm_note VARCHAR(800), mm_tipomovimentazione VARCHAR(1), mm_causalemovimentazione VARCHAR(3), mm_codart VARCHAR(50),
  mm_quant DECIMAL, mm_prodotto_cpa VARCHAR(4), mm_prodotto_nc VARCHAR(8), mm_prodotto_taric VARCHAR(2), mm_prodotto_cadd VARCHAR(4),
  mm_qta_kg DECIMAL, mm_qta_lt_anidri DECIMAL, mm_qta_lt_idrati DECIMAL, mm_gradoalcolico DECIMAL,
  mm_tipostoccaggio VARCHAR(1), mm_volumeconfezioni DECIMAL, mm_numeroconfezioni INTEGER, mm_tipodocumento VARCHAR(3),
  mm_numerodocumento VARCHAR(22), mm_mostolitriiniziale DECIMAL, mm_mostolitrifinale DECIMAL, mm_ettogrado DECIMAL,
  mm_numerodas VARCHAR(21), mm_posizionefiscale VARCHAR(1), mm_accisaerariale DECIMAL, mm_sezioneregistro VARCHAR(1),
  mm_descrizione VARCHAR(21), mm_numprogressivodaa INTEGER, mm_numlocaledaa VARCHAR(22), mm_progressivodettaglidaa INTEGER,
  mm_nomefile VARCHAR(12), idelaborazione INTEGER, mm_dataemissione DATETIME);
CREATE TABLE MOVHHACC (codditt VARCHAR(12), ma_datagaranzia DATETIME, ma_tiporecord VARCHAR(1), ma_tiporichiesta VARCHAR(1),
  ma_tipogaranzia VARCHAR(1), ma_impegnato DECIMAL, ma_svincolato DECIMAL, ma_accettato DECIMAL, ma_scaduto DECIMAL,
  ma_disponibile DECIMAL, ma_cogarante VARCHAR(16), ma_note VARCHAR(800), ma_nomefile VARCHAR(12));
CREATE TABLE TESTHHDAA (codditt VARCHAR(12), tm_hhtipork VARCHAR(1), tm_hhanno INTEGER, tm_hhserie VARCHAR(3), tm_hhnumdoc INTEGER,
  tm_hhnumeroarc VARCHAR(22), tm_hhnumdaa VARCHAR(22), tm_hhdatachiusura DATETIME);
CREATE TABLE TESTMAG (codditt VARCHAR(12), tm_tipork VARCHAR(1), tm_anno INTEGER, tm_serie VARCHAR(3), tm_numdoc INTEGER, tm_datdoc DATETIME,
  tm_conto INTEGER, tm_coddest2 INTEGER, tm_hhdaa VARCHAR(30), tm_hhstaracc VARCHAR(1), tm_numfat INTEGER, tm_alffat VARCHAR(3),
  tm_datfat DATETIME, tm_datpar DATETIME);
CREATE TABLE MOVMAG (codditt VARCHAR(12), mm_tipork VARCHAR(1), mm_anno INTEGER, mm_serie VARCHAR(3), mm_numdoc INTEGER, mm_riga INTEGER,
  mm_codart VARCHAR(50), mm_quant DECIMAL, mm_note VARCHAR(800));
CREATE TABLE ANAGRA (codditt VARCHAR(12), an_conto INTEGER, an_descr1 VARCHAR(50), an_descr2 VARCHAR(50), an_citta VARCHAR(50),
  an_codfis VARCHAR(16), an_pariva VARCHAR(16), an_stato VARCHAR(3), an_hhaccisa VARCHAR(16), an_hhtipodestinazione VARCHAR(1));
CREATE TABLE ARTICO (codditt VARCHAR(12), ar_codart VARCHAR(50), ar_blocco VARCHAR(1), ar_tipoopz VARCHAR(1), ar_unmis VARCHAR(3),
  ar_hhcpa VARCHAR(4), ar_codnomc VARCHAR(12), ar_hhtaric VARCHAR(2), ar_hhcadd VARCHAR(4), ar_hhgradalc DECIMAL,
  ar_hhcodstatofisico VARCHAR(1), ar_conver DECIMAL, ar_hhconver DECIMAL, ar_qtacon2 DECIMAL, ar_pesolor DECIMAL);
CREATE TABLE DESTDIV (codditt VARCHAR(12), dd_conto INTEGER, dd_coddest INTEGER, dd_stato VARCHAR(3), dd_nomdest VARCHAR(50));
CREATE TABLE TABSTAT (tb_codstat VARCHAR(3), tb_siglacee VARCHAR(2));
