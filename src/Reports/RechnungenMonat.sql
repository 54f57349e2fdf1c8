#@monat|Monat|text|monthtable|Monat des Rechnungsdatums
select f.nrfaktura, f.fakturadatum, f.betrag, f.bezahlt_am, p.name, p.vorname
from faktura f join privat p on p.nrprivat = f.nrprivat
where left(cast(cast(f.fakturadatum as date) as varchar(10)), 7) = substring('@monat', 4, 4) + '-' + substring('@monat', 1, 2)
order by f.fakturadatum, f.nrfaktura
