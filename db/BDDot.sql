-- BDDot_<licence>_<year>: DIOT documents
CREATE TABLE DotDoc (DotDoc_Cve varchar(30) NOT NULL, DotDoc_Tip varchar(1), DotDoc_Prv varchar(5), DotDoc_Doc varchar(20),
 DotDoc_Fec datetime, DotDoc_Ded money, DotDoc_Va15 money, DotDoc_Iva15 money, DotDoc_IvaNa15 money, DotDoc_Va10 money,
 DotDoc_Iva10 money, DotDoc_IvaNa10 money, DotDoc_Va0 money, DotDoc_Iva0 money, DotDoc_IvaNa0 money, DotDoc_VaEx money,
 DotDoc_IvaEx money, DotDoc_IvaNaEx money, DotDoc_VaTot money, DotDoc_IvaTot money, DotDoc_IvaNaTot money, DotDoc_IvaRet money,
 DotDoc_OtrRet money, DotDoc_VaIm15 money, DotDoc_IvaIm15 money, DotDoc_IvaNaIm15 money, DotDoc_VaIm10 money,
 DotDoc_IvaIm10 money, DotDoc_IvaNaIm10 money, DotDoc_VaIm0 money, DotDoc_IvaIm0 money, DotDoc_IvaNaIm0 money,
 DotDoc_VaImEx money, DotDoc_IvaImEx money, DotDoc_IvaNaImEx money, DotDoc_VaImTot money, DotDoc_IvaImTot money,
 DotDoc_IvaNaImTot money, DotDoc_IvaDevDsc money, DotDoc_Org varchar(3), DotDoc_Pol varchar(10))
GO
