-- The database of the ledger statements (PostgreSQL).
CREATE SEQUENCE instid_seq;

CREATE TABLE settings (
  codditt varchar(12) NOT NULL DEFAULT '', programma varchar(30) NOT NULL, sezione varchar(30) NOT NULL,
  chiave varchar(30) NOT NULL, nome varchar(60) NOT NULL, valore text NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, programma, sezione, chiave, nome));

CREATE TABLE tabgrua (tb_codgrua varchar(12) PRIMARY KEY, tb_desgrua varchar(60) NOT NULL DEFAULT '');

CREATE TABLE tabanaz (
  codditt varchar(12) PRIMARY KEY, tb_azrags varchar(60) NOT NULL DEFAULT '', tb_escomp integer NOT NULL DEFAULT 0,
  tb_azdoppes char(1) NOT NULL DEFAULT 'N', tb_azcodgrua varchar(12) REFERENCES tabgrua,
  tb_moduli integer NOT NULL DEFAULT 0, tb_moduliext integer NOT NULL DEFAULT 0, tb_modulisup integer NOT NULL DEFAULT 0,
  tb_modulisupext integer NOT NULL DEFAULT 0, tb_moduliptn integer NOT NULL DEFAULT 0, tb_moduliptnext integer NOT NULL DEFAULT 0);

CREATE TABLE tabesco (
  codditt varchar(12) REFERENCES tabanaz, tb_codesco integer, tb_desesco varchar(40) NOT NULL DEFAULT '',
  tb_dtiniesco date NOT NULL, tb_dtfinesco date NOT NULL, PRIMARY KEY (codditt, tb_codesco));

CREATE TABLE anagen (an_codanag integer PRIMARY KEY, an_descr1 varchar(60) NOT NULL DEFAULT '');
CREATE TABLE tabvalu (tb_codvalu integer PRIMARY KEY, tb_desvalu varchar(40) NOT NULL DEFAULT '');

CREATE TABLE tabcage (
  codditt varchar(12) REFERENCES tabanaz, tb_codcage integer, tb_descage varchar(40) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codcage));

CREATE TABLE tabstsa (
  codditt varchar(12) REFERENCES tabanaz, tb_codstsa integer, tb_desstsa varchar(40) NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, tb_codstsa));

-- tb_tipmov: movement type (R and Z are left out of P and A statements); tb_stlg: 'S' printed in the
-- general ledger; tb_emeff: 'S' for a registration that issues bills.
CREATE TABLE tabcauc (
  codditt varchar(12) REFERENCES tabanaz, tb_codcauc integer, tb_descauc varchar(40) NOT NULL DEFAULT '',
  tb_tipmov char(1) NOT NULL DEFAULT ' ', tb_stlg char(1) NOT NULL DEFAULT 'S', tb_emeff char(1) NOT NULL DEFAULT 'N',
  PRIMARY KEY (codditt, tb_codcauc));

CREATE TABLE anagra (
  codditt varchar(12) REFERENCES tabanaz, an_conto integer, an_descr1 varchar(60) NOT NULL DEFAULT '',
  an_tipo char(1) NOT NULL DEFAULT 'S', an_partite char(1) NOT NULL DEFAULT 'N', an_codanag integer NOT NULL DEFAULT 0,
  an_valuta integer NOT NULL DEFAULT 0, an_agente integer NOT NULL DEFAULT 0, an_note2 text NOT NULL DEFAULT '',
  PRIMARY KEY (codditt, an_conto));

CREATE TABLE tabbanc (
  codditt varchar(12) REFERENCES tabanaz, tb_codbanc integer, tb_desbanc varchar(60) NOT NULL DEFAULT '',
  tb_conbanc integer NOT NULL DEFAULT 0, PRIMARY KEY (codditt, tb_codbanc));

CREATE TABLE prinot (
  codditt varchar(12) REFERENCES tabanaz, pn_datreg date NOT NULL, pn_numreg integer NOT NULL, pn_riga integer NOT NULL,
  pn_conto integer NOT NULL, pn_causale integer NOT NULL DEFAULT 0, pn_importo numeric(18,2) NOT NULL DEFAULT 0,
  pn_darave char(1) NOT NULL DEFAULT 'D', pn_impval numeric(18,2) NOT NULL DEFAULT 0, pn_codvalu integer NOT NULL DEFAULT 0,
  pn_cambio numeric(18,9) NOT NULL DEFAULT 0, pn_datdoc date, pn_alfdoc varchar(3) NOT NULL DEFAULT '',
  pn_numdoc integer NOT NULL DEFAULT 0, pn_annpar integer NOT NULL DEFAULT 0, pn_alfpar varchar(3) NOT NULL DEFAULT '',
  pn_numpar integer NOT NULL DEFAULT 0, pn_descr varchar(255) NOT NULL DEFAULT '', pn_controp integer NOT NULL DEFAULT 0,
  pn_numpro integer NOT NULL DEFAULT 0, pn_alfpro varchar(3) NOT NULL DEFAULT '', pn_dtvaluta date, pn_datini date,
  pn_datfin date, pn_ultagg timestamp, pn_opnome varchar(20) NOT NULL DEFAULT '', pn_spunta char(1) NOT NULL DEFAULT 'N',
  pn_chiusecb char(1) NOT NULL DEFAULT 'N', pn_dtcomplaf date, pn_dtcomiva date, pn_escomp integer NOT NULL,
  pn_integr char(1) NOT NULL DEFAULT 'N', pn_codiva integer NOT NULL DEFAULT 0, pn_codstsa integer NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, pn_datreg, pn_numreg, pn_riga));

-- The bills a registration issued, and the bank they were presented to (0: not yet).
CREATE TABLE effetti (
  codditt varchar(12) REFERENCES tabanaz, ef_datreg date NOT NULL, ef_numreg integer NOT NULL, ef_conto integer NOT NULL,
  ef_codbanc integer NOT NULL DEFAULT 0, PRIMARY KEY (codditt, ef_datreg, ef_numreg, ef_conto));

-- Temporary rows of one elaboration (instid): the accounts to print with their opening balance.
CREATE TABLE ttstpart (
  instid integer NOT NULL, codditt varchar(12) NOT NULL, tt_conto integer NOT NULL,
  tt_saldop numeric(18,2) NOT NULL DEFAULT 0, tt_saldopval numeric(18,2) NOT NULL DEFAULT 0,
  PRIMARY KEY (instid, codditt, tt_conto));

-- Temporary journal rows merged by account, date, registration and partita.
CREATE TABLE ttprinotx (LIKE prinot);
ALTER TABLE ttprinotx ADD COLUMN instid integer NOT NULL DEFAULT 0;

-- The last consolidated (definitive) print date of each account and fiscal year.
CREATE TABLE partcons (
  codditt varchar(12) NOT NULL, pc_conto integer NOT NULL, pc_escomp integer NOT NULL, pc_dtulel date NOT NULL,
  PRIMARY KEY (codditt, pc_conto, pc_escomp));
