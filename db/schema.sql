-- The tables that the pick-list itself reads.
-- Restrictions: findsql is a where-clause fragment; findtyp 限制 marks a restriction of module modbh.
create table tbsysfind (modbh varchar(20), findnam varchar(50), findtyp varchar(20), findsql varchar(2000));
-- Which employee (gh) each restriction is given to.
create table tbsysfindyh (findnam varchar(50), gh varchar(20));
-- Accounting parameters by name; ysnownian and ysnowyue hold the current year and month.
create table tbcwparam (namstr varchar(50), valstr varchar(50));
