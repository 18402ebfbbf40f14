-- BDOpe_<licence>: suppliers, zones, VAT rates, warehouses. Columns _Xnn are unused; they keep the ordinals the program reads.
CREATE TABLE OpePrv (OpePrv_Cve varchar(5) NOT NULL PRIMARY KEY, OpePrv_Rfc varchar(13), OpePrv_Nom varchar(250),
 OpePrv_X03 int, OpePrv_X04 int, OpePrv_X05 int, OpePrv_X06 int, OpePrv_X07 int, OpePrv_X08 int, OpePrv_X09 int, OpePrv_X10 int,
 OpePrv_X11 int, OpePrv_X12 int, OpePrv_X13 int, OpePrv_X14 int, OpePrv_X15 int, OpePrv_Cta varchar(19), OpePrv_X17 int,
 OpePrv_CtaCom varchar(19), OpePrv_X19 int, OpePrv_Zon varchar(5))
GO
CREATE TABLE OpeZon (OpeZon_Cve varchar(5) NOT NULL PRIMARY KEY, OpeZon_Nom varchar(60), OpeZon_X02 int, OpeZon_X03 int,
 OpeZon_Iva varchar(3)) -- OpeIva key
GO
CREATE TABLE OpeIva (OpeIva_Clave varchar(3) NOT NULL PRIMARY KEY, OpeIva_Tasa money NOT NULL)
GO
CREATE TABLE OpeAlm (OpeAlm_Clave varchar(3) NOT NULL PRIMARY KEY, OpeAlm_Nom varchar(60), OpeAlm_Cta varchar(19),
 OpeAlm_NomCta varchar(100))
GO
