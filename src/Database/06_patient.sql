-- 06_patient.sql: tables of the patient window's tabs (Abrechnung uses faktura from 02_schema.sql)
-- and the options the patient window reads.

-- Behandlungen
create table behandlung (nrbehandlung integer primary key, nrprivat integer, datum timestamp, behandlung text,
  nrbehandler integer, betrag numeric(12,2), bemerkung text,
  aktiv boolean default true, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);
insert into behandlung values
  (1, 1, now() - interval '90 days', 'Dentalhygiene', 1, 180.50, '', true, now(), now(), 1),
  (2, 1, now() - interval '5 days', 'Kontrolle', 1, 120.00, '', true, now(), now(), 1),
  (3, 2, now() - interval '80 days', 'Füllung 36', 1, 95.00, 'Marcoumar beachten', true, now(), now(), 1),
  (4, 4, now() - interval '120 days', 'Extraktion 48', 1, 240.00, '', true, now(), now(), 1);

-- Finanzen: payments of the patient
create table zahlung (nrzahlung integer primary key, nrprivat integer, nrfaktura integer, datum timestamp,
  betrag numeric(12,2), zahlungsart text, bemerkung text,
  aktiv boolean default true, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);
insert into zahlung values
  (1, 2, 7, now() - interval '65 days', 60.00, 'Bank', '', true, now(), now(), 1),
  (2, 1, 1, now() - interval '20 days', 50.00, 'Bar', 'Anzahlung', true, now(), now(), 1);

-- Recall: the next check-up of the patient
create table recall (nrrecall integer primary key, nrprivat integer, datum timestamp, nrbehandler integer,
  bemerkung text, erledigt boolean default false,
  aktiv boolean default true, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);
insert into recall values
  (1, 1, now() + interval '150 days', 1, 'Dentalhygiene', false, true, now(), now(), 1),
  (2, 3, now() + interval '30 days', 1, 'Kontrolle', false, true, now(), now(), 1);

-- Dokumente
create table dokument (nrdokument integer primary key, nrprivat integer, datum timestamp, bezeichnung text,
  dateiname text, aktiv boolean default true, erstellt_am timestamp, mutiert_am timestamp, mutierer integer);
insert into dokument values
  (1, 1, now() - interval '400 days', 'Anamnesebogen', 'anamnese_1.pdf', true, now(), now(), 1);

-- 9998 imaging exchange folder, 9999 imaging program (empty hides the imaging buttons), 60020 patient window
insert into optionen values
  (9998, :'workdir' || '/imaging/'),
  (9999, '/bin/true'),
  (60020, 'True');
