#@jahr|Jahr|number|currentyear|Auswertungsjahr
#@vorjahr|Vorjahr|number|lastyear|Vergleichsjahr
-SQL-
select count(*) as anzahl, coalesce(sum(betrag), 0) as summe
from faktura where cast(fakturadatum as date) between '@jahr-01-01' and '@jahr-12-31'
-SQL-
select count(*) as anzahl, coalesce(sum(betrag), 0) as summe
from faktura where cast(fakturadatum as date) between '@vorjahr-01-01' and '@vorjahr-12-31'
