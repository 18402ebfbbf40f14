-- BDCnt_<licence>_<year>: accounting and cheques. Columns _Xnn are unused; they keep the ordinals the program reads.
CREATE TABLE CntCat (CntCat_Clave varchar(19) NOT NULL PRIMARY KEY, CntCat_Nom varchar(100) NOT NULL,
 CntCat_Nat varchar(1)) -- nature: '0' debit, '1' credit
GO
CREATE TABLE CntCon (CntCon_Clave varchar(10) NOT NULL PRIMARY KEY, CntCon_Des varchar(150) NOT NULL)
GO
CREATE TABLE CntTipPol (CntTipPol_Clave varchar(2) NOT NULL PRIMARY KEY, CntTipPol_Des varchar(150) NOT NULL,
 CntTipPol_Fol01 int NOT NULL DEFAULT 0, CntTipPol_Fol02 int NOT NULL DEFAULT 0, CntTipPol_Fol03 int NOT NULL DEFAULT 0,
 CntTipPol_Fol04 int NOT NULL DEFAULT 0, CntTipPol_Fol05 int NOT NULL DEFAULT 0, CntTipPol_Fol06 int NOT NULL DEFAULT 0,
 CntTipPol_Fol07 int NOT NULL DEFAULT 0, CntTipPol_Fol08 int NOT NULL DEFAULT 0, CntTipPol_Fol09 int NOT NULL DEFAULT 0,
 CntTipPol_Fol10 int NOT NULL DEFAULT 0, CntTipPol_Fol11 int NOT NULL DEFAULT 0, CntTipPol_Fol12 int NOT NULL DEFAULT 0)
GO
INSERT INTO CntTipPol VALUES ('CH','POLIZA CHEQUE',0,0,0,0,0,0,0,0,0,0,0,0)
GO
CREATE TABLE CntPol (CntPol_Clave varchar(10) NOT NULL PRIMARY KEY, CntPol_Tip varchar(2) NOT NULL, CntPol_Mes varchar(2),
 CntPol_Fol varchar(6), CntPol_Fec datetime NOT NULL, CntPol_Org varchar(3), CntPol_BanOri varchar(3), CntPol_CtaOri varchar(50),
 CntPol_BanDes varchar(3), CntPol_CtaDes varchar(50), CntPol_Rfc varchar(20), CntPol_Benef varchar(250), CntPol_BanExt varchar(150),
 CntPol_Des varchar(150), CntPol_Tc decimal(18,6), CntPol_MetPag varchar(2), CntPol_NalExt varchar(1))
GO
CREATE TABLE CntCdx (CntCdx_Con int IDENTITY(1,1) PRIMARY KEY, CntCdx_Clave varchar(10) NOT NULL, CntCdx_Cta varchar(19) NOT NULL,
 CntCdx_Nom varchar(100), CntCdx_Des varchar(150), CntCdx_Ref varchar(8), CntCdx_Deb decimal(18,2) NOT NULL DEFAULT 0,
 CntCdx_Hab decimal(18,2) NOT NULL DEFAULT 0, CntCdx_Uuid varchar(36), CntCdx_Rfc varchar(20), CntCdx_Tc decimal(18,6))
GO
CREATE TABLE CntPrm (CntPrm_Cve varchar(4) NOT NULL PRIMARY KEY, CntPrm_Emp varchar(100),
 CntPrm_CtaAju varchar(19), -- adjustment account
 CntPrm_VecAud varchar(12) NOT NULL, -- audited months
 CntPrm_X04 int, CntPrm_X05 int, CntPrm_Dom varchar(100), CntPrm_Col varchar(60), CntPrm_Ciu varchar(60), CntPrm_Rfc varchar(20),
 CntPrm_X10 int, CntPrm_X11 int, CntPrm_X12 int, CntPrm_X13 int, CntPrm_X14 int, CntPrm_X15 int, CntPrm_X16 int, CntPrm_X17 int,
 CntPrm_X18 int, CntPrm_X19 int, CntPrm_X20 int, CntPrm_X21 int, CntPrm_X22 int, CntPrm_X23 int, CntPrm_X24 int,
 CntPrm_Imp varchar(1) NOT NULL, -- exhibit voucher
 CntPrm_X26 int, CntPrm_X27 int, CntPrm_X28 int, CntPrm_X29 int, CntPrm_X30 int, CntPrm_X31 int, CntPrm_X32 int, CntPrm_X33 int,
 CntPrm_X34 int, CntPrm_TipCam money, CntPrm_Leyenda varchar(100), CntPrm_VecCnt varchar(100) NOT NULL,
 CntPrm_X38 int, CntPrm_X39 int, CntPrm_X40 int, CntPrm_X41 int, CntPrm_Iva0 money, CntPrm_Iva1 money, CntPrm_Iva2 money,
 CntPrm_Iva3 money)
GO
INSERT INTO CntPrm (CntPrm_Cve, CntPrm_VecAud, CntPrm_Imp, CntPrm_TipCam, CntPrm_Leyenda, CntPrm_VecCnt, CntPrm_Iva0, CntPrm_Iva1,
 CntPrm_Iva2, CntPrm_Iva3) VALUES ('0001', '000000000000', '0', 1, 'PARA ABONO EN CUENTA DEL BENEFICIARIO',
 '00000000000000000000', 16, 11, 0, 0)
GO
CREATE TABLE CntSeg (CntSeg_Fecha datetime NOT NULL, CntSeg_Usuario varchar(20), CntSeg_Tipo varchar(1), CntSeg_Actividad varchar(200))
GO
CREATE TABLE ChpMon (Chp_Mon varchar(1) NOT NULL PRIMARY KEY, Chp_Des varchar(30) NOT NULL)
GO
INSERT INTO ChpMon VALUES ('0', 'PESOS'), ('1', 'DOLARES')
GO
CREATE TABLE ChpBan (ChpBan_Num varchar(2) NOT NULL PRIMARY KEY, ChpBan_Nom varchar(60), ChpBan_Suc varchar(100),
 ChpBan_Cta varchar(50), ChpBan_CtaCnt varchar(19),
 ChpBan_Fol int NOT NULL DEFAULT 0, -- last cheque number
 ChpBan_Mon varchar(1) NOT NULL DEFAULT '0', ChpBan_CtaCom varchar(19),
 ChpBan_Dig int NOT NULL DEFAULT 0, -- folio digits, 0 = 8
 ChpBan_Logo varchar(100), ChpBan_For varchar(3),
 ChpBan_MaxMov int NOT NULL DEFAULT 30, -- voucher lines
 ChpBan_BanSat varchar(3), ChpBan_NalExt varchar(1) DEFAULT 'N')
GO
CREATE TABLE ChpChe (ChpChe_Clave varchar(10) NOT NULL PRIMARY KEY, ChpChe_Folio varchar(8), ChpChe_Fec datetime NOT NULL,
 ChpChe_Ban varchar(2), ChpChe_NomBan varchar(60), ChpChe_Prv varchar(5), ChpChe_Nombre varchar(250), ChpChe_Imp decimal(18,2),
 ChpChe_CveCgo varchar(10), ChpChe_Concepto varchar(150), ChpChe_Leyenda varchar(100), ChpChe_Mon varchar(1))
GO
CREATE VIEW vwPolCdx AS SELECT CntCdx_Clave aCve, CntCdx_Cta aCta, ISNULL(CntCdx_Nom, '') aNom, ISNULL(CntCdx_Des, '') aDes,
 CntCdx_Deb aDeb, CntCdx_Hab aHab, CntCdx_Ref aRef, CntCdx_Uuid aUuidCdx, CntCdx_Rfc aRfcCdx, CntCdx_Tc aTcCdx
 FROM CntCdx WHERE CntCdx_Clave <> '0000000000'
GO
CREATE VIEW vwPro AS SELECT aCve aPol, ISNULL(aRef, '0') aNum, aCta, aNom, aDes, aDeb, aHab FROM vwPolCdx
GO
CREATE VIEW vwPol AS SELECT p.CntPol_Clave aCve, p.CntPol_Tip + p.CntPol_Fol aPol, p.CntPol_Fec aFec, p.CntPol_Tip aTip,
 p.CntPol_Mes aMes, ISNULL(SUM(c.CntCdx_Deb), 0) aDeb, ISNULL(SUM(c.CntCdx_Hab), 0) aHab
 FROM CntPol p LEFT JOIN CntCdx c ON c.CntCdx_Clave = p.CntPol_Clave
 GROUP BY p.CntPol_Clave, p.CntPol_Tip, p.CntPol_Fol, p.CntPol_Fec, p.CntPol_Mes
GO
CREATE VIEW vwDiaGrl AS SELECT p.CntPol_Clave aCve, p.CntPol_Tip aTip, p.CntPol_Fol aFol, p.CntPol_Fec aFec, c.CntCdx_Cta aCta,
 c.CntCdx_Nom aNom, c.CntCdx_Des aDes, c.CntCdx_Deb aDeb, c.CntCdx_Hab aHab, c.CntCdx_Ref aRef
 FROM CntPol p INNER JOIN CntCdx c ON c.CntCdx_Clave = p.CntPol_Clave
GO
CREATE VIEW vwCheques AS SELECT h.ChpChe_Folio aFol, LEFT(h.ChpChe_Clave, 2) + RIGHT(h.ChpChe_Clave, 6) aPol, h.ChpChe_Fec aFec,
 h.ChpChe_Imp aImp, UPPER(m.Chp_Des) aMon, ISNULL(h.ChpChe_Nombre, '') aNom, h.ChpChe_Concepto aCon, ISNULL(h.ChpChe_Ban, '') aBan,
 h.ChpChe_NomBan aNba, h.ChpChe_Prv aPrv, h.ChpChe_CveCgo aCgo, h.ChpChe_Clave aCve, h.ChpChe_Mon aPod
 FROM ChpChe h INNER JOIN ChpMon m ON m.Chp_Mon = h.ChpChe_Mon
GO
CREATE PROCEDURE sp_NomMayor @Cta varchar(19) = NULL AS SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = LEFT(@Cta, 4)
GO
CREATE PROCEDURE sp_NomSub @Cta varchar(19) = NULL AS SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = @Cta
GO
CREATE PROCEDURE sp_NomSubSub @Cta varchar(19) = NULL AS SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = LEFT(@Cta, 14)
GO
CREATE PROCEDURE sp_NomSubSubSub @Cta varchar(19) = NULL AS SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = @Cta
GO
CREATE PROCEDURE sp_NatMayor @Cta varchar(19) = NULL AS
SELECT ISNULL(CntCat_Nat, '0') FROM CntCat WHERE CntCat_Clave = LEFT(@Cta, 4)
GO
CREATE PROCEDURE sp_Folio01Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol01 = CntTipPol_Fol01 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol01 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio02Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol02 = CntTipPol_Fol02 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol02 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio03Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol03 = CntTipPol_Fol03 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol03 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio04Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol04 = CntTipPol_Fol04 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol04 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio05Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol05 = CntTipPol_Fol05 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol05 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio06Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol06 = CntTipPol_Fol06 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol06 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio07Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol07 = CntTipPol_Fol07 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol07 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio08Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol08 = CntTipPol_Fol08 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol08 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio09Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol09 = CntTipPol_Fol09 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol09 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio10Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol10 = CntTipPol_Fol10 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol10 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio11Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol11 = CntTipPol_Fol11 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol11 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE sp_Folio12Cnt @Tip varchar(2) = NULL AS
UPDATE CntTipPol SET CntTipPol_Fol12 = CntTipPol_Fol12 + 1 WHERE CntTipPol_Clave = @Tip;
SELECT CntTipPol_Fol12 FROM CntTipPol WHERE CntTipPol_Clave = @Tip
GO
CREATE PROCEDURE FolioCnt @Tip varchar(2) = NULL AS SELECT 0
GO
CREATE PROCEDURE sp_FolioChp @Ban varchar(2) = NULL AS
UPDATE ChpBan SET ChpBan_Fol = ChpBan_Fol + 1 WHERE ChpBan_Num = @Ban;
SELECT ChpBan_Fol FROM ChpBan WHERE ChpBan_Num = @Ban
GO
