#@stichtag|Stichtag|datetime|currentdate|Rechnungen, die an diesem Tag offen waren
select f.nrfaktura, f.fakturadatum, f.faelligam, f.betrag, p.name, p.vorname
from faktura f join privat p on p.nrprivat = f.nrprivat
where cast(f.fakturadatum as date) <= '@stichtag' and (f.bezahlt_am is null or cast(f.bezahlt_am as date) > '@stichtag')
order by p.name, p.vorname, f.fakturadatum
