#@von|Von|datetime|01.01.2000|Einträge ab diesem Datum
#@bis|Bis|datetime|now|Einträge bis zu diesem Datum
#@nrprivat|Patient|number|0|Nummer des Patienten
select k.nrkg, k.datum, k.beschreibung, k.bemerkung, p.nrprivat, p.name, p.vorname, p.gebdat
from kg k join privat p on p.nrprivat = k.nrprivat
where k.nrprivat = @nrprivat and cast(k.datum as date) between '@von' and '@bis'
order by k.datum
