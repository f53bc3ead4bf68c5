-- A demo company group: DEMO (general registry, CRM and statement modules, double fiscal year) and
-- DEMO2 (neither), fiscal years 2025 and 2026.
INSERT INTO tabgrua VALUES ('G1', 'Gruppo Demo');
INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp, tb_azdoppes, tb_azcodgrua, tb_moduli, tb_moduliext, tb_modulisup) VALUES
  ('DEMO', 'Demo S.p.A.', 2026, 'S', 'G1', 8388609, 5120, 512),
  ('DEMO2', 'Seconda S.r.l.', 2026, 'N', 'G1', 1, 1024, 0);
INSERT INTO tabesco VALUES
  ('DEMO', 2025, 'Esercizio 2025', '2025-01-01', '2025-12-31'), ('DEMO', 2026, 'Esercizio 2026', '2026-01-01', '2026-12-31'),
  ('DEMO2', 2025, 'Esercizio 2025', '2025-01-01', '2025-12-31'), ('DEMO2', 2026, 'Esercizio 2026', '2026-01-01', '2026-12-31');
INSERT INTO anagen VALUES (1, 'Alfa Holding'), (2, 'Beta Group');
INSERT INTO tabvalu VALUES (100, 'Euro'), (200, 'Dollaro USA');
INSERT INTO tabcage VALUES ('DEMO', 1, 'Agente Nord'), ('DEMO', 2, 'Agente Sud');
INSERT INTO tabstsa VALUES ('DEMO', 1, 'Sollecito inviato');
INSERT INTO tabcauc VALUES
  ('DEMO', 1, 'Fattura di vendita', ' ', 'S', 'N'), ('DEMO', 2, 'Incasso', ' ', 'S', 'N'),
  ('DEMO', 3, 'Emissione RiBa', ' ', 'S', 'S'), ('DEMO', 4, 'Apertura conti', 'R', 'N', 'N'),
  ('DEMO', 5, 'Fattura di acquisto', ' ', 'S', 'N'), ('DEMO2', 1, 'Fattura di vendita', ' ', 'S', 'N');
INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_partite, an_codanag, an_valuta, an_agente, an_note2) VALUES
  ('DEMO', 1001, 'Cliente Alfa', 'C', 'S', 1, 0, 1, 'Cliente con fido ridotto: chiedere anticipo.'),
  ('DEMO', 1002, 'Cliente Beta USA', 'C', 'S', 2, 200, 2, ''),
  ('DEMO', 1003, 'Cliente Delta', 'C', 'S', 0, 0, 0, ''),
  ('DEMO', 2001, 'Fornitore Gamma', 'F', 'S', 0, 0, 0, ''),
  ('DEMO', 3001, 'Banca Intesa c/c', 'S', 'N', 0, 0, 0, ''),
  ('DEMO', 3002, 'Ricavi vendite', 'S', 'N', 0, 0, 0, ''),
  ('DEMO', 3003, 'Costi acquisti', 'S', 'N', 0, 0, 0, ''),
  ('DEMO', 3004, 'Cassa', 'S', 'N', 0, 0, 0, ''),
  ('DEMO', 3005, 'Fondo rischi', 'S', 'N', 0, 0, 0, ''),
  ('DEMO2', 1001, 'Cliente Zeta', 'C', 'S', 0, 0, 0, ''),
  ('DEMO2', 3002, 'Ricavi vendite', 'S', 'N', 0, 0, 0, '');
INSERT INTO tabbanc VALUES ('DEMO', 1, 'Banca Intesa - Filiale centro', 3001);
INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_causale, pn_importo, pn_darave, pn_impval, pn_codvalu, pn_cambio,
                    pn_annpar, pn_alfpar, pn_numpar, pn_descr, pn_controp, pn_spunta, pn_chiusecb, pn_escomp, pn_datdoc, pn_numdoc) VALUES
  ('DEMO', '2025-11-10', 1, 1, 1001, 1, 1220, 'D', 0, 0, 0, 2025, 'A', 1, 'Fattura 1/A', 3002, 'S', 'S', 2025, '2025-11-10', 1),
  ('DEMO', '2025-11-10', 1, 2, 3002, 1, 1220, 'A', 0, 0, 0, 0, '', 0, 'Fattura 1/A', 1001, 'N', 'N', 2025, '2025-11-10', 1),
  ('DEMO', '2025-12-15', 2, 1, 3005, 2, 500, 'A', 0, 0, 0, 0, '', 0, 'Accantonamento', 3001, 'N', 'N', 2025, NULL, 0),
  ('DEMO', '2025-12-15', 2, 2, 3001, 2, 500, 'D', 0, 0, 0, 0, '', 0, 'Accantonamento', 3005, 'N', 'N', 2025, NULL, 0),
  ('DEMO', '2026-01-01', 9, 1, 3004, 4, 200, 'D', 0, 0, 0, 0, '', 0, 'Apertura cassa', 3001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-01-01', 9, 2, 3001, 4, 200, 'A', 0, 0, 0, 0, '', 0, 'Apertura cassa', 3004, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-01-15', 1, 1, 1001, 1, 610, 'D', 0, 0, 0, 2026, 'A', 5, 'Fattura 5/A', 3002, 'N', 'N', 2026, '2026-01-15', 5),
  ('DEMO', '2026-01-15', 1, 2, 3002, 1, 610, 'A', 0, 0, 0, 0, '', 0, 'Fattura 5/A', 1001, 'N', 'N', 2026, '2026-01-15', 5),
  ('DEMO', '2026-02-10', 2, 1, 1001, 2, 1220, 'A', 0, 0, 0, 2025, 'A', 1, 'Incasso fattura 1/A', 3001, 'S', 'N', 2026, NULL, 0),
  ('DEMO', '2026-02-10', 2, 2, 3001, 2, 1220, 'D', 0, 0, 0, 0, '', 0, 'Incasso fattura 1/A', 1001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-02-20', 3, 1, 1001, 3, 610, 'A', 0, 0, 0, 2026, 'A', 5, 'RiBa fattura 5/A', 3001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-02-20', 3, 2, 3001, 3, 610, 'D', 0, 0, 0, 0, '', 0, 'RiBa fattura 5/A', 1001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-03-05', 4, 1, 1002, 1, 1000, 'D', 1100, 200, 1.1, 2026, 'B', 7, 'Fattura 7/B in dollari', 3002, 'N', 'N', 2026, '2026-03-05', 7),
  ('DEMO', '2026-03-05', 4, 2, 3002, 1, 1000, 'A', 0, 0, 0, 0, '', 0, 'Fattura 7/B in dollari', 1002, 'N', 'N', 2026, '2026-03-05', 7),
  ('DEMO', '2026-03-10', 5, 1, 2001, 5, 800, 'A', 0, 0, 0, 2026, '', 9, 'Fattura fornitore 9', 3003, 'N', 'N', 2026, '2026-03-08', 9),
  ('DEMO', '2026-03-10', 5, 2, 3003, 5, 800, 'D', 0, 0, 0, 0, '', 0, 'Fattura fornitore 9', 2001, 'N', 'N', 2026, '2026-03-08', 9),
  ('DEMO', '2026-03-10', 5, 3, 3003, 5, 50, 'D', 0, 0, 0, 0, '', 0, 'Spese di trasporto', 3001, 'N', 'N', 2026, '2026-03-08', 9),
  ('DEMO', '2026-03-10', 5, 4, 3001, 5, 50, 'A', 0, 0, 0, 0, '', 0, 'Spese di trasporto', 3003, 'N', 'N', 2026, '2026-03-08', 9),
  ('DEMO', '2026-03-20', 6, 1, 1003, 1, 300, 'D', 0, 0, 0, 0, '', 0, 'Fattura senza partita', 3002, 'N', 'N', 2026, '2026-03-20', 11),
  ('DEMO', '2026-03-20', 6, 2, 3002, 1, 300, 'A', 0, 0, 0, 0, '', 0, 'Fattura senza partita', 1003, 'N', 'N', 2026, '2026-03-20', 11),
  ('DEMO', '2026-04-01', 7, 1, 3001, 99, 50, 'D', 0, 0, 0, 0, '', 0, 'Giroconto causale mancante', 3004, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-04-01', 7, 2, 3004, 99, 50, 'A', 0, 0, 0, 0, '', 0, 'Giroconto causale mancante', 3001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-04-15', 8, 1, 1002, 3, 500, 'A', 550, 200, 1.1, 2026, 'B', 7, 'RiBa fattura 7/B', 3001, 'N', 'N', 2026, NULL, 0),
  ('DEMO', '2026-04-15', 8, 2, 3001, 3, 500, 'D', 0, 0, 0, 0, '', 0, 'RiBa fattura 7/B', 1002, 'N', 'N', 2026, NULL, 0),
  ('DEMO2', '2026-01-20', 1, 1, 1001, 1, 100, 'D', 0, 0, 0, 2026, '', 1, 'Fattura 1', 3002, 'N', 'N', 2026, '2026-01-20', 1),
  ('DEMO2', '2026-01-20', 1, 2, 3002, 1, 100, 'A', 0, 0, 0, 0, '', 0, 'Fattura 1', 1001, 'N', 'N', 2026, '2026-01-20', 1);
-- The bill of registration 3 was presented to bank 1; the one of registration 8 not yet.
INSERT INTO effetti VALUES ('DEMO', '2026-02-20', 3, 1001, 1), ('DEMO', '2026-04-15', 8, 1002, 0);
