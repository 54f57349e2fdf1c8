-- 04_mahnung.sql: options of the reminders and the column titles of the Krankengeschichte and Mahnungen grids.

-- 10002 days the cutoff of the Mahnungen lists lies back; per stage n: 10010+n payment deadline in days,
-- 10020+n reminder fee
insert into optionen values
  (10002, '10'),
  (10011, '30'), (10012, '20'), (10013, '10'),
  (10021, '10.00'), (10022, '20.00'), (10023, '30.00');

insert into tabellenspalten (nrtabellenspalte, tabelle, spalte, titel, sichtbar, reihenfolge) values
  (4001, 'kg', 'nrkg', 'KG Nr.', false, 1),
  (4002, 'kg', 'nrprivat', 'Patient Nr.', false, 2),
  (4003, 'kg', 'nrbehandlung', 'Behandlung Nr.', false, 3),
  (4004, 'kg', 'datum', 'Datum', true, 4),
  (4005, 'kg', 'beschreibung', 'Beschreibung', true, 5),
  (4006, 'kg', 'bemerkung', 'Bemerkung', true, 6),
  (4007, 'kg', 'aktiv', 'Aktiv', true, 7),
  (4008, 'kg', 'erstellt_am', 'Erstellt am', false, 8),
  (4009, 'kg', 'mutiert_am', 'Mutiert am', false, 9),
  (4010, 'kg', 'mutierer', 'Mutierer', false, 10),
  (4101, 'view_offene_mahnungen', 'nrfaktura', 'Rechnung Nr.', true, 1),
  (4102, 'view_offene_mahnungen', 'nrprivat', 'Patient Nr.', false, 2),
  (4103, 'view_offene_mahnungen', 'name', 'Name', true, 3),
  (4104, 'view_offene_mahnungen', 'vorname', 'Vorname', true, 4),
  (4105, 'view_offene_mahnungen', 'strasse', 'Strasse', true, 5),
  (4106, 'view_offene_mahnungen', 'plz', 'PLZ', true, 6),
  (4107, 'view_offene_mahnungen', 'ort', 'Ort', true, 7),
  (4108, 'view_offene_mahnungen', 'briefanrede', 'Briefanrede', false, 8),
  (4109, 'view_offene_mahnungen', 'fakturadatum', 'Rechnungsdatum', true, 9),
  (4110, 'view_offene_mahnungen', 'faelligam', 'Fällig am', true, 10),
  (4111, 'view_offene_mahnungen', 'betrag', 'Betrag', true, 11),
  (4112, 'view_offene_mahnungen', 'mahndatum1', '1. Mahnung', true, 12),
  (4113, 'view_offene_mahnungen', 'mahnfaelligkeit1', 'Frist 1. Mahnung', true, 13),
  (4114, 'view_offene_mahnungen', 'mahngebuehr1', 'Gebühr 1. Mahnung', true, 14),
  (4115, 'view_offene_mahnungen', 'mahndatum2', '2. Mahnung', true, 15),
  (4116, 'view_offene_mahnungen', 'mahnfaelligkeit2', 'Frist 2. Mahnung', true, 16),
  (4117, 'view_offene_mahnungen', 'mahngebuehr2', 'Gebühr 2. Mahnung', true, 17),
  (4118, 'view_offene_mahnungen', 'mahndatum3', '3. Mahnung', true, 18),
  (4119, 'view_offene_mahnungen', 'mahnfaelligkeit3', 'Frist 3. Mahnung', true, 19),
  (4120, 'view_offene_mahnungen', 'mahngebuehr3', 'Gebühr 3. Mahnung', true, 20),
  (4121, 'view_offene_mahnungen', 'mahnstop', 'Mahnstop', true, 21);
