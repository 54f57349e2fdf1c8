#@nreintrag|CAMT-Lauf|DATATABLE|select nreintrag, datei from camt_run order by nreintrag desc|Ein Eintrag des Laufs, dessen Journal gezeigt wird
select c.nreintrag, c.laufnr, c.datum, c.datei, c.referenz, c.nrfaktura, c.betrag, c.status, p.name, p.vorname
from camt_run c left join faktura f on f.nrfaktura = c.nrfaktura left join privat p on p.nrprivat = f.nrprivat
where c.laufnr = (select laufnr from camt_run where cast(nreintrag as varchar(10)) = '@nreintrag')
order by c.nreintrag
