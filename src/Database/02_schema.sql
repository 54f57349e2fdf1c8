-- 02_schema.sql: tables, views and sample rows the program reads and writes (key = column 0).

create table optionen (nroption integer primary key, wert text);
create table sqlstatements (nrsql integer primary key, sqltext text);
create table tabellenspalten (nrtabellenspalte integer primary key, tabelle text, spalte text, titel text,
  sichtbar boolean default true, reihenfolge integer);

insert into sqlstatements values
  (1, 'select nrfirma, firmenname from arbeitgeber order by firmenname'),
  (10, 'Select top 1 * from privat where nrprivat>0 order by name desc, vorname desc, ort desc, nrprivat desc');

-- Lookup tables of the patient combo boxes
create table anrede (nranrede integer primary key, anrede_d text);
insert into anrede values (1, 'Herr'), (2, 'Frau'), (3, 'Familie');

create table titel (nrtitel integer primary key, titel_d text);
insert into titel values (0, ''), (1, 'Dr.'), (2, 'Prof.'), (3, 'Dr. med.');

create table sprache (sprachcode integer primary key, sprachbezeichnung text);
insert into sprache values (1, 'Deutsch'), (2, 'Französisch'), (3, 'Italienisch'), (4, 'Englisch');

create table status (nrstatus integer primary key, status text);
insert into status values (1, 'Aktiv'), (2, 'Inaktiv'), (3, 'Verstorben');

create table geschlecht (nrgeschlecht integer primary key, geschlecht text);
insert into geschlecht values (1, 'weiblich'), (2, 'männlich');

create table arbeitgeber (nrfirma integer primary key, firmenname text);
insert into arbeitgeber values (0, ''), (1, 'Muster Bau AG'), (2, 'Beispiel Treuhand GmbH'), (3, 'Stadtverwaltung');

create table plz (nrplz integer primary key, plz text, ort text, kanton text);
insert into plz values
  (1, '3000', 'Bern', 'BE'), (2, '8001', 'Zürich', 'ZH'), (3, '4051', 'Basel', 'BS'), (4, '6003', 'Luzern', 'LU'),
  (5, '9000', 'St. Gallen', 'SG'), (6, '1003', 'Lausanne', 'VD'), (7, '6900', 'Lugano', 'TI'), (8, '3600', 'Thun', 'BE');

-- Patients; row 0 is the template copied for a new patient
create table privat (
  nrprivat integer primary key, nranrede integer, nrtitel integer, name text, vorname text, coadresse text,
  strasse text, plz text, ort text, kanton text, briefanrede text, gebdat timestamp, geschlecht integer,
  sprache integer, status integer, nrarbeitgeber integer, beruf text, ahvnr text, telp text, telg text,
  faxp text, faxg text, natel text, e_mail text, web text, zsr text, gln text, mail_kommunikation boolean,
  bemerkung text, gueltigab timestamp, gueltigbis timestamp,
  patient boolean, garant boolean, zahnarzt boolean, gesvertreter boolean, hausarzt boolean, behandler boolean,
  dhpat boolean, nichtannehmen boolean, nichtaufbieten boolean, betreibung boolean,
  aktiv boolean, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);

insert into privat (nrprivat, nranrede, nrtitel, name, vorname, coadresse, strasse, plz, ort, kanton, briefanrede,
  gebdat, geschlecht, sprache, status, nrarbeitgeber, beruf, ahvnr, telp, telg, faxp, faxg, natel, e_mail, web,
  zsr, gln, mail_kommunikation, bemerkung, gueltigab, gueltigbis, patient, garant, zahnarzt, gesvertreter,
  hausarzt, behandler, dhpat, nichtannehmen, nichtaufbieten, betreibung, aktiv, erstellt_am, mutiert_am, mutierer)
values
  (0, 2, 0, '', '', '', '', '', '', '', '', null, 1, 1, 1, 0, '', '', '', '', '', '', '', '', '', '', '', false, '',
   null, null, true, false, false, false, false, false, false, false, false, false, false, now(), now(), 1),
  (1, 2, 0, 'Muster', 'Anna', '', 'Bahnhofstrasse 1', '3000', 'Bern', 'BE', 'Sehr geehrte Frau Muster',
   '1980-04-12', 1, 1, 1, 1, 'Lehrerin', '756.1234.5678.97', '031 111 11 11', '', '', '', '079 111 11 11',
   'anna.muster@example.ch', '', '', '', true, '', '2020-01-01', null,
   true, true, false, false, false, false, true, false, false, false, true, now(), now(), 1),
  (2, 1, 1, 'Beispiel', 'Hans', '', 'Seestrasse 5', '8001', 'Zürich', 'ZH', 'Sehr geehrter Herr Dr. Beispiel',
   '1965-09-30', 2, 1, 1, 2, 'Treuhänder', '756.2345.6789.01', '044 222 22 22', '044 222 22 20', '', '', '',
   'hans.beispiel@example.ch', '', '', '', false, 'Bitte morgens aufbieten', '2020-01-01', null,
   true, true, false, false, false, false, false, false, false, false, true, now(), now(), 1),
  (3, 2, 0, 'Meier', 'Laura', 'c/o Meier Peter', 'Rheinweg 12', '4051', 'Basel', 'BS', 'Sehr geehrte Frau Meier',
   '2010-02-03', 1, 1, 1, 0, 'Schülerin', '', '061 333 33 33', '', '', '', '', '', '', '', '', false, '',
   '2021-06-01', null, true, false, false, false, false, false, true, false, false, false, true, now(), now(), 1),
  (4, 1, 0, 'Keller', 'Peter', '', 'Pilatusstrasse 7', '6003', 'Luzern', 'LU', 'Sehr geehrter Herr Keller',
   '1972-11-20', 2, 1, 1, 3, 'Beamter', '756.3456.7890.12', '041 444 44 44', '', '', '', '', '', '', '', '', false,
   '', '2019-03-15', null, true, true, false, false, false, false, false, false, false, true, true, now(), now(), 1),
  (5, 2, 0, 'Weber', 'Sophie', '', 'Marktgasse 3', '9000', 'St. Gallen', 'SG', 'Sehr geehrte Frau Weber',
   '1990-07-08', 1, 2, 1, 0, 'Pflegefachfrau', '', '071 555 55 55', '', '', '', '078 555 55 55',
   'sophie.weber@example.ch', '', '', '', true, '', '2022-09-01', null,
   true, true, false, false, false, false, true, false, false, false, true, now(), now(), 1);

create table padm_ansprechpartner (nransprechpartner integer primary key, nrprivat integer, name text, vorname text,
  funktion text, telefon text, e_mail text, bemerkung text, aktiv boolean default true);
insert into padm_ansprechpartner values
  (1, 3, 'Meier', 'Peter', 'Vater', '061 333 33 30', 'peter.meier@example.ch', 'Gesetzlicher Vertreter', true),
  (2, 2, 'Beispiel', 'Eva', 'Sekretariat', '044 222 22 21', '', '', true),
  (3, 2, 'Alt', 'Otto', 'früherer Kontakt', '', '', '', false);

-- Krankengeschichte
create table kg (nrkg integer primary key, nrprivat integer, nrbehandlung integer, datum timestamp,
  beschreibung text, bemerkung text, aktiv boolean, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);
insert into kg values
  (1, 1, 0, now() - interval '400 days', 'Erstuntersuchung', 'Keine Allergien', true, now(), now(), 1),
  (2, 1, 0, now() - interval '30 days', 'Dentalhygiene', 'Zahnfleisch leicht gereizt', true, now(), now(), 1),
  (3, 2, 0, now() - interval '90 days', 'Blutverdünner (Marcoumar)', 'Vor Eingriffen Arzt fragen', true, now(), now(), 1),
  (4, 4, 0, now() - interval '10 days', 'Penicillin-Allergie', '', true, now(), now(), 1);

-- Invoices and the open reminders
create table faktura (nrfaktura integer primary key, nrprivat integer, fakturadatum timestamp, faelligam timestamp,
  betrag numeric(12,2), bezahlt_am timestamp,
  mahndatum1 timestamp, mahnfaelligkeit1 timestamp, mahngebuehr1 numeric(12,2) default 0,
  mahndatum2 timestamp, mahnfaelligkeit2 timestamp, mahngebuehr2 numeric(12,2) default 0,
  mahndatum3 timestamp, mahnfaelligkeit3 timestamp, mahngebuehr3 numeric(12,2) default 0,
  mahnstop boolean default false, aktiv boolean default true,
  erstellt_am timestamp default now(), mutiert_am timestamp default now(), mutierer integer default 1);
insert into faktura (nrfaktura, nrprivat, fakturadatum, faelligam, betrag, bezahlt_am, mahndatum1, mahnfaelligkeit1,
  mahngebuehr1, mahndatum2, mahnfaelligkeit2, mahngebuehr2, mahndatum3, mahnfaelligkeit3, mahngebuehr3, mahnstop)
values
  (1, 1, now() - interval '90 days', now() - interval '60 days', 180.50, null, null, null, 0, null, null, 0, null, null, 0, false),
  (2, 2, now() - interval '80 days', now() - interval '50 days', 95.00, null, null, null, 0, null, null, 0, null, null, 0, true),
  (3, 4, now() - interval '120 days', now() - interval '90 days', 240.00, null,
   now() - interval '60 days', now() - interval '30 days', 10, null, null, 0, null, null, 0, false),
  (4, 5, now() - interval '150 days', now() - interval '120 days', 320.75, null,
   now() - interval '90 days', now() - interval '60 days', 10, now() - interval '55 days', now() - interval '25 days', 20,
   null, null, 0, false),
  (5, 3, now() - interval '200 days', now() - interval '170 days', 75.40, null,
   now() - interval '140 days', now() - interval '110 days', 10, now() - interval '100 days', now() - interval '70 days', 20,
   now() - interval '60 days', now() - interval '30 days', 30, false),
  (6, 1, now() - interval '5 days', now() + interval '25 days', 120.00, null, null, null, 0, null, null, 0, null, null, 0, false),
  (7, 2, now() - interval '100 days', now() - interval '70 days', 60.00, now() - interval '65 days',
   null, null, 0, null, null, 0, null, null, 0, false);

create view view_offene_mahnungen as
  select f.nrfaktura, f.nrprivat, p.name, p.vorname, p.strasse, p.plz, p.ort, p.briefanrede,
    f.fakturadatum, f.faelligam, f.betrag, f.mahndatum1, f.mahnfaelligkeit1, f.mahngebuehr1,
    f.mahndatum2, f.mahnfaelligkeit2, f.mahngebuehr2, f.mahndatum3, f.mahnfaelligkeit3, f.mahngebuehr3, f.mahnstop
  from faktura f join privat p on p.nrprivat = f.nrprivat
  where f.bezahlt_am is null and f.aktiv;

-- Master data tabs of frmProgrammeinstellungen
create table tarif (nrtarif integer primary key, bezeichnung text, taxpunktwert numeric(12,2), aktiv boolean default true);
insert into tarif values (1, 'Privat', 1.00, true), (2, 'SUVA', 3.10, true), (3, 'Minimal', 0.90, true),
  (4, 'Maximal', 1.20, true), (5, 'Dentotar', 3.10, true);

create table mailtexte (nrmailtext integer primary key, bezeichnung text, betreff text, mailtext text, aktiv boolean default true);
insert into mailtexte values
  (1, 'Rechnung', 'Ihre Rechnung', 'Sehr geehrte Damen und Herren, in der Beilage erhalten Sie unsere Rechnung.', true),
  (2, 'Recall', 'Ihre nächste Kontrolle', 'Es ist Zeit für Ihre nächste Kontrolle. Bitte vereinbaren Sie einen Termin.', true),
  (3, 'Mahnung', 'Zahlungserinnerung', 'Leider haben wir für die beiliegende Rechnung noch keine Zahlung erhalten.', true);

create table konto (nrkonto integer primary key, bezeichnung text, bank text, iban text, aktiv boolean default true);
insert into konto values (1, 'Geschäftskonto', 'Beispielbank Bern', 'CH93 0076 2011 6238 5295 7', true),
  (2, 'Postkonto', 'PostFinance', 'CH44 3199 9123 0008 8901 2', true);
