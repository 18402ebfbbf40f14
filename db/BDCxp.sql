-- BDCxp_<licence>_<year>: payables. Columns _Xnn are unused; they keep the ordinals the program reads.
CREATE TABLE CxpTip (CxpTip_Tip varchar(3) NOT NULL PRIMARY KEY, CxpTip_Des varchar(60) NOT NULL)
GO
INSERT INTO CxpTip VALUES ('021', 'PAGO CON CHEQUE')
GO
CREATE TABLE CxpPrm (CxpPrm_Cve varchar(4) NOT NULL PRIMARY KEY, CxpPrm_X01 int, CxpPrm_VecCxp varchar(100) NOT NULL,
 CxpPrm_X03 int, CxpPrm_X04 int, CxpPrm_X05 int, CxpPrm_X06 int, CxpPrm_X07 int, CxpPrm_X08 int, CxpPrm_X09 int, CxpPrm_X10 int,
 CxpPrm_X11 int, CxpPrm_X12 int,
 CxpPrm_CtaIva varchar(19), CxpPrm_NomIva varchar(100), -- pending VAT, credited on payment
 CxpPrm_Piva money, CxpPrm_X16 int, CxpPrm_X17 int, CxpPrm_Alm varchar(3),
 CxpPrm_CtaIva2 varchar(19), CxpPrm_NomIva2 varchar(100), -- paid VAT, debited on payment
 CxpPrm_X21 int, CxpPrm_Cta3 varchar(19), CxpPrm_Nom3 varchar(100), CxpPrm_Cta4 varchar(19), CxpPrm_Nom4 varchar(100),
 CxpPrm_Cta5 varchar(19), CxpPrm_Nom5 varchar(100))
GO
INSERT INTO CxpPrm (CxpPrm_Cve, CxpPrm_VecCxp) VALUES ('0001', '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000')
GO
CREATE TABLE CxpCdx (CxpCdx_Con int IDENTITY(1,1) PRIMARY KEY,
 CxpCdx_Cve varchar(30) NOT NULL, -- document: supplier + number + '01'
 CxpCdx_Doc varchar(20), CxpCdx_Num varchar(5), CxpCdx_Prv varchar(5), CxpCdx_Nom varchar(250), CxpCdx_Nat varchar(1),
 CxpCdx_Deb decimal(18,2) NOT NULL DEFAULT 0, -- payments
 CxpCdx_Hab decimal(18,2) NOT NULL DEFAULT 0, -- charges
 CxpCdx_Fec datetime NOT NULL, CxpCdx_Ven datetime NOT NULL, CxpCdx_Des varchar(150), CxpCdx_Tca decimal(18,6) NOT NULL DEFAULT 1,
 CxpCdx_Tip varchar(3), CxpCdx_Pol varchar(10), CxpCdx_Ban varchar(2))
GO
CREATE VIEW vwDoc AS SELECT c.CxpCdx_Con aCon, c.CxpCdx_Cve aCve, c.CxpCdx_Doc aDoc, c.CxpCdx_Num aNum, c.CxpCdx_Prv aPrv,
 c.CxpCdx_Nom aNom, c.CxpCdx_Fec aFec, c.CxpCdx_Hab aImp, ISNULL(SUM(p.CxpCdx_Deb), 0) aAbo,
 c.CxpCdx_Hab - ISNULL(SUM(p.CxpCdx_Deb), 0) aSal, c.CxpCdx_Ven aVen, c.CxpCdx_Des aDes, c.CxpCdx_Tca aTca, c.CxpCdx_Tip aTip,
 c.CxpCdx_Pol aPol
 FROM CxpCdx c LEFT JOIN CxpCdx p ON p.CxpCdx_Cve = c.CxpCdx_Cve AND p.CxpCdx_Tip = '021'
 WHERE c.CxpCdx_Tip <> '021'
 GROUP BY c.CxpCdx_Con, c.CxpCdx_Cve, c.CxpCdx_Doc, c.CxpCdx_Num, c.CxpCdx_Prv, c.CxpCdx_Nom, c.CxpCdx_Fec, c.CxpCdx_Hab,
 c.CxpCdx_Ven, c.CxpCdx_Des, c.CxpCdx_Tca, c.CxpCdx_Tip, c.CxpCdx_Pol
GO
