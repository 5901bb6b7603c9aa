-- Rows for the tests: company 0001, its excise settings, two customers, two articles, the rates,
-- one shipped document with two lines (November 2026), one received document and one release.
INSERT INTO TABHHDIBE (codditt, tb_coddibe, tb_codacc, tb_tipodeposito, tb_cauzione, tb_saldoprec, tb_saldo, tb_saldoprecc, tb_saldoprecs, tb_progacc)
  VALUES ('0001', 1, 'IT00ABC12345X', '1', 5000, 1000, 300, 0, 0, 40);
INSERT INTO TABSTAT VALUES ('IT', 'IT');
INSERT INTO TABSTAT VALUES ('DE', 'DE');
INSERT INTO ANAGRA VALUES ('0001', 100, 'Enoteca Rossi', 'srl', 'Verona', 'RSSMRA80A01L781X', '01234567890', 'IT', 'IT00XYZ99999Y', '1');
INSERT INTO ANAGRA VALUES ('0001', 200, 'Weinhaus Berg', '', 'Munchen', 'DE123', 'DE123', 'DE', 'DE00WH', '6');
INSERT INTO ARTICO VALUES ('0001', 'VINO75', ' ', ' ', 'CRT', 'W200', '2204.21.79', '00', '0000', 12.5, '2', 0.75, 0.75, 6, 1.3);
INSERT INTO ARTICO VALUES ('0001', 'SFUSO', ' ', ' ', 'LT', 'W200', '2204.29', '00', '0000', 5, '1', 1, 1, 1, 1);
INSERT INTO ARTICO VALUES ('0001', 'BLOCCATO', 'S', ' ', 'LT', 'W200', '2204.29', '00', '0000', 12, '1', 1, 1, 1, 1);
INSERT INTO ARTICO VALUES ('0001', 'KIT', ' ', 'K', 'LT', 'W200', '2204.29', '00', '0000', 12, '1', 1, 1, 1, 1);
INSERT INTO TABHHAL (codditt, tb_codstat, tb_desstat, tb_iniz, tb_fine, tb_alvt, tb_alvt4, tb_alvt15)
  VALUES ('0001', 'IT', 'Italia', '2026-01-01 00:00:00', '2026-12-31 00:00:00', 10, 1.5, 25);
INSERT INTO TESTHHDAA VALUES ('0001', 'B', 2026, 'A', 7, 'ARC0000000000000000007', 'D7', '2026-11-12 00:00:00');
INSERT INTO MOVHHDAA (codditt, mm_hhtipork, mm_hhanno, mm_hhserie, mm_hhnumdoc, mm_riga, mm_dataspedizione, mm_tiporecord, mm_tiporichiesta,
  mm_datadocumento, mm_conto, mm_descr1, mm_tipomovimentazione, mm_causalemovimentazione, mm_codart, mm_quant, mm_tipodocumento, mm_accisaerariale, mm_progressivorecord)
  VALUES ('0001', 'B', 2026, 'A', 7, 1, '2026-11-10 00:00:00', 'C', 'I', '2026-11-10 00:00:00', 100, 'Enoteca Rossi', 'S', 16, 'VINO75', 120, 'EAD', 200, 1),
         ('0001', 'B', 2026, 'A', 7, 2, '2026-11-10 00:00:00', 'C', 'I', '2026-11-10 00:00:00', 100, 'Enoteca Rossi', 'S', 16, 'SFUSO', 50, 'EAD', 30, 2),
         ('0001', 'B', 2026, 'A', 7, 3, '2026-11-10 00:00:00', 'C', 'I', '2026-11-10 00:00:00', 100, 'Enoteca Rossi', 'G', 0, 'SFUSO', 5, 'DDT', 0, 0),
         ('0001', 'B', 2026, 'A', 8, 1, '2026-11-20 00:00:00', 'C', 'I', '2026-11-20 00:00:00', 100, 'Enoteca Rossi', 'S', 16, 'SFUSO', 10, 'EAD', 50, 1);
INSERT INTO TESTHHDAA VALUES ('0001', 'B', 2026, 'A', 8, 'ARC0000000000000000008', 'D8', '2026-11-21 00:00:00');
INSERT INTO TESTMAG VALUES ('0001', 'L', 2026, 'A', 3, '2026-11-05 00:00:00', 100, 0, '', 'N', 0, '', NULL, '2026-11-04 00:00:00');
INSERT INTO TESTHHDAA VALUES ('0001', 'L', 2026, 'A', 3, 'ARC0000000000000000003', 'D3', '2026-11-06 00:00:00');
INSERT INTO MOVMAG VALUES ('0001', 'L', 2026, 'A', 3, 1, 'VINO75', 60, 'ricevuto');
INSERT INTO TESTMAG VALUES ('0001', 'B', 2026, 'A', 9, '2026-11-15 00:00:00', 100, 0, 'DAA9', 'N', 9, 'A', '2026-11-15 00:00:00', NULL);
INSERT INTO MOVMAG VALUES ('0001', 'B', 2026, 'A', 9, 1, 'VINO75', 150, NULL);
INSERT INTO MOVMAG VALUES ('0001', 'B', 2026, 'A', 9, 2, 'SFUSO', 100, NULL);
INSERT INTO TABHHLC VALUES ('0001', 'DAA9', '2026-11-25 00:00:00', 'N');
INSERT INTO MOVHHCONF VALUES ('0001', 100, 2026, 700), ('0001', 100, 2026, 300), ('0001', 100, 2025, 99);
INSERT INTO TABHHVISO VALUES (100, 2.5);
