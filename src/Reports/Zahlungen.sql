#@von|Von|datetime|firstofcurrentmonth|Zahlungsdatum ab
#@bis|Bis|datetime|lastofcurrentmonth|Zahlungsdatum bis
select f.nrfaktura, f.bezahlt_am, f.betrag, p.name, p.vorname
from faktura f join privat p on p.nrprivat = f.nrprivat
where cast(f.bezahlt_am as date) between '@von' and '@bis'
order by f.bezahlt_am, f.nrfaktura
