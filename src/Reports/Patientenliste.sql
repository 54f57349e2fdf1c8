#@ort|Ort|DATATABLE|select distinct ort from privat where nrprivat>0 order by ort|Nur Patienten dieses Ortes (leer: alle)
#@sortierung|Sortierung|TABLE|name;ort;nrprivat|Sortierung der Liste
#@titel|Titel|text|Patientenliste|Titel über der Liste
select nrprivat, name, vorname, strasse, plz, ort, gebdat
from privat
where nrprivat > 0 and ('@ort' = '' or ort = '@ort')
order by @sortierung
