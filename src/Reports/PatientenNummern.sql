#@titel|Titel|text|Ausgewählte Patienten|Titel über der Liste
#@nummern|Nummern (Komma-Getrennt)|number|0|Patientennummern, durch Komma getrennt (Kontextmenü: Patienten-Auswahl)
select nrprivat, name, vorname, strasse, plz, ort, gebdat
from privat
where nrprivat in (@nummern)
order by name, vorname
