#@von|Von|datetime|firstofcurrentyear|Rechnungsdatum ab
#@bis|Bis|datetime|lastofcurrentyear|Rechnungsdatum bis
#@status|Status|TABLE|alle;offen;bezahlt|Alle, nur offene oder nur bezahlte Rechnungen
select f.nrfaktura, f.fakturadatum, f.betrag, f.bezahlt_am, p.name, p.vorname
from faktura f join privat p on p.nrprivat = f.nrprivat
where cast(f.fakturadatum as date) between '@von' and '@bis'
and ('@status' = 'alle' or ('@status' = 'offen' and f.bezahlt_am is null) or ('@status' = 'bezahlt' and f.bezahlt_am is not null))
order by f.fakturadatum, f.nrfaktura
