-- 03_reports.sql: the report tree of frmAuswertung (table reporting: SQL and layout of each report, read
-- from src/Reports/ so that both forms of the tree show the same reports), the CAMT run log and the options
-- of the report window.

create table reporting (nrreport integer primary key, parent integer, sort integer, aktiv boolean default true,
  funktionsstufe integer default 9, bezeichnung text, sql text, reportfile text);

\set Patientenliste_sql `cat :'repo'/src/Reports/Patientenliste.sql`
\set Patientenliste_frx `cat :'repo'/src/Reports/Patientenliste.frx`
\set PatientenNummern_sql `cat :'repo'/src/Reports/PatientenNummern.sql`
\set Krankengeschichte_sql `cat :'repo'/src/Reports/Krankengeschichte.sql`
\set Krankengeschichte_frx `cat :'repo'/src/Reports/Krankengeschichte.frx`
\set Rechnungen_sql `cat :'repo'/src/Reports/Rechnungen.sql`
\set Rechnungen_frx `cat :'repo'/src/Reports/Rechnungen.frx`
\set RechnungenMonat_sql `cat :'repo'/src/Reports/RechnungenMonat.sql`
\set RechnungenMonat_frx `cat :'repo'/src/Reports/RechnungenMonat.frx`
\set OffenePosten_sql `cat :'repo'/src/Reports/OffenePosten.sql`
\set OffenePosten_frx `cat :'repo'/src/Reports/OffenePosten.frx`
\set Zahlungen_sql `cat :'repo'/src/Reports/Zahlungen.sql`
\set Zahlungen_frx `cat :'repo'/src/Reports/Zahlungen.frx`
\set Jahresvergleich_sql `cat :'repo'/src/Reports/Jahresvergleich.sql`
\set Jahresvergleich_frx `cat :'repo'/src/Reports/Jahresvergleich.frx`
\set CamtJournal_sql `cat :'repo'/src/Reports/CamtJournal.sql`
\set CamtJournaleinfach_frx `cat :'repo'/src/Reports/CamtJournaleinfach.frx`

-- Row 0 is the root the top level rows (parent 0) point to; rows filtered out have no children.
insert into reporting values
  (0, null, 0, true, 9, 'Auswertungen', null, null),
  (1, 0, 1, true, 9, 'Patienten', null, null),
  (2, 1, 1, true, 9, 'Patientenliste', :'Patientenliste_sql', :'Patientenliste_frx'),
  (3, 1, 2, true, 9, 'Patienten nach Nummern', :'PatientenNummern_sql', :'Patientenliste_frx'),
  (4, 1, 3, true, 9, 'Krankengeschichte', :'Krankengeschichte_sql', :'Krankengeschichte_frx'),
  (10, 0, 2, true, 9, 'Finanzen', null, null),
  (11, 10, 1, true, 9, 'Rechnungen im Zeitraum', :'Rechnungen_sql', :'Rechnungen_frx'),
  (12, 10, 2, true, 9, 'Rechnungen des Monats', :'RechnungenMonat_sql', :'RechnungenMonat_frx'),
  (13, 10, 3, true, 9, 'Offene Posten per Stichtag', :'OffenePosten_sql', :'OffenePosten_frx'),
  (14, 10, 4, true, 9, 'Zahlungen im Monat', :'Zahlungen_sql', :'Zahlungen_frx'),
  (15, 10, 5, true, 9, 'Jahresvergleich', :'Jahresvergleich_sql', :'Jahresvergleich_frx'),
  (20, 0, 3, true, 9, 'Bank', null, null),
  (21, 20, 1, true, 9, 'CAMT-Journal', :'CamtJournal_sql', :'CamtJournaleinfach_frx'),
  (99, 1, 9, false, 9, 'Patientenliste (alt)', :'Patientenliste_sql', :'Patientenliste_frx');

-- Bank payment files (CAMT.053) read in runs: one row per booking, laufnr groups the bookings of a run
create table camt_run (nreintrag integer primary key, laufnr integer, datum timestamp, datei text, referenz text,
  nrfaktura integer, betrag numeric(12,2), status text);
insert into camt_run values
  (1, 1, now() - interval '65 days', 'camt053_geschaeftskonto_1.xml', 'RF47 0000 0000 0000 0000 0007', 7, 60.00, 'verbucht'),
  (2, 2, now() - interval '1 day', 'camt053_geschaeftskonto_2.xml', 'RF18 0000 0000 0000 0000 0001', 1, 50.00, 'Teilzahlung'),
  (3, 2, now() - interval '1 day', 'camt053_geschaeftskonto_2.xml', 'Zahlung ohne Referenz', null, 35.00, 'nicht zugeordnet');

-- 100 report layouts (the report window deletes the files it wrote there when it closes), 101 SQL files of Reports.txt and the reminder
-- templates (both folders get a copy of src/Reports when the database is made), 102 PDF export,
-- 103 sender shown on the reports, 60000 report of Krankengeschichte, 60010 report tree from table reporting
insert into optionen values
  (100, :'workdir' || '/reports/'),
  (101, :'workdir' || '/templates/'),
  (102, :'workdir' || '/output/'),
  (103, 'Praxis für Dentalhygiene Muster, Bahnhofstrasse 10, 3000 Bern'),
  (60000, '4'),
  (60010, 'TRUE');
