-- The example's data: items to pick from, their categories, an employee restriction, the current
-- period, and the plan (250020) and receipt (120140) tables whose columns the imports fill.
insert into tbcwparam values ('ysnownian', '2026 '), ('ysnowyue', ' 12');
insert into tbsysfind values ('100', '本工种材料', '限制', '工种 in (select 工种 from tbemp where gh=''@EmpNo'')');
insert into tbsysfindyh values ('本工种材料', 'E001');
create table tbemp (gh varchar(20), empnam varchar(50), 工种 varchar(20));
insert into tbemp values ('E001', '张三', '钢筋工');
-- Category tree, three levels deep (parentbh 0 is the top).
create table tbcltyp (sysbh bigint, parentbh bigint, typnam varchar(50));
insert into tbcltyp values (1, 0, '原材料'), (2, 1, '钢材'), (3, 2, '螺纹钢'), (4, 1, '木材'), (5, 0, '五金');
create table tbitem (sysbh bigint, 材料编号 varchar(20), 材料名称 varchar(50), 常用规格 varchar(50), 材料分类 varchar(50),
  工种 varchar(20), 单位 varchar(10), 分类序号 bigint, 分类编号 varchar(20), 计划价格 numeric(12,2), 总仓库存剩余 numeric(12,2));
insert into tbitem values
  (11, 'GC-001', '圆钢', 'Φ12', '钢材', '钢筋工', '吨', 2, '0102', 4200.00, 12.5),
  (12, 'GC-002', '螺纹钢', 'HRB400*Φ16', '螺纹钢', '钢筋工', '吨', 3, '010201', 4350.00, 30.0),
  (13, 'MC-001', '松木方', '50*100', '木材', '木工', '方', 4, '0103', 1800.00, 8.0),
  (14, 'WJ-001', '铁钉', '2寸', '五金', '木工', '公斤', 5, '02', 9.50, 200.0);
-- Each item's category.
create table tbitemtyp (sysbh bigint, typid bigint);
insert into tbitemtyp select sysbh, 分类序号 from tbitem;
create table tbcgjh (sysbh bigint, typid varchar(20), typbh varchar(20), typnam varchar(50), qthsxm varchar(20),
  kmbh varchar(20), kmmc varchar(50), memo varchar(200), dwz varchar(50), easycode varchar(20), yefx varchar(10),
  jdbh int, hswb varchar(10), hswbmc varchar(20), isqmth boolean, iswlhs boolean, issjhs boolean, isxjkm boolean,
  isyhkm boolean, isrjz boolean, isdjxj boolean, dwzdw varchar(10), dwrate varchar(20), iskhwl boolean,
  isbmwl boolean, isrywl boolean, iswlwl boolean, isckwl boolean, isxjll boolean, isgyswl boolean, yer varchar(10),
  dat01 numeric, dat02 numeric, dat03 numeric, dat04 numeric, dat05 numeric, dat06 numeric,
  dat11 numeric, dat12 numeric, dat13 numeric, dat14 numeric, dat15 numeric, dat16 numeric,
  dat21 numeric, dat22 numeric, dat23 numeric, dat24 numeric, dat25 numeric, dat26 numeric,
  dat31 numeric, dat32 numeric, dat33 numeric, dat34 numeric, dat35 numeric, dat36 numeric,
  tmp1 numeric, tmp2 numeric, tmp3 numeric, tmp4 numeric, tmp5 numeric,
  pxid1 int, pxid2 int, pxid3 int, pxid4 int, pxid5 int,
  px1 varchar(10), px2 varchar(10), px3 varchar(10), px4 varchar(10), px5 varchar(10),
  dat01n numeric, dat02n numeric, dat03n numeric, dat04n numeric, dat05n numeric, dat06n bigint, dat07n bigint,
  txt01n numeric, txt02n numeric, txt03n numeric, txt04n numeric, txt05n numeric,
  crtgh varchar(20), crtnam varchar(50), crtdat varchar(20), shjg int, shzt varchar(10), shgh varchar(20),
  shnam varchar(50), shdat varchar(20), exp1 varchar(20), exp2 varchar(20), exp3 varchar(20));
create table tbcgrk (bh bigint, 進貨項次 int, 料品編號 varchar(20), dzrnam varchar(50), 領用單位 varchar(50),
  供商料號 varchar(50), 供商批號 varchar(20), 領用數量 varchar(20), 採購單位 varchar(10), 數量 numeric, exp2 numeric,
  入庫量 numeric, 單價 numeric, yjkl numeric, 庫存單位 varchar(10), 採購單號 varchar(20), 採購項次 varchar(10),
  存入倉 varchar(20), cw varchar(20), cghm bigint, rkhm bigint, ygrk bigint, isdz boolean, isfk boolean,
  memo varchar(200), dzdat varchar(20), modh1 varchar(10), dzrgh varchar(20), itxh1 bigint, modh2 varchar(10),
  itxh2 varchar(10), dat1 varchar(20), dat2 varchar(20), num1 numeric, num2 numeric, 入庫日期 varchar(10),
  fsl numeric, fdw varchar(10));
