-- Stand-in schema of the store's Nebim database (not Nebim's own schema): every table and column
-- that NebimToTsoft's SQL names, for PostgreSQL behind the SQL Server stand-in. Where the program
-- inserts with a bare VALUES list, the columns follow the order of its values; an identity column
-- that SQL Server would skip in such a list stands last.

-- T-SQL that PostgreSQL lacks and can define
create function getdate() returns timestamp language sql as 'select localtimestamp(3)';
create function text_plus(text, text) returns text language sql immutable strict as 'select $1 || $2';
create operator + (leftarg = text, rightarg = text, function = text_plus);

create table tbStok (nStokID int primary key, sKodu text unique, sAciklama text, sModel text, sRenk text, sBeden text, sKdvTipi text);
create table tbStokBarkodu (nStokID int, sBarkod text);
create table tbRenk (sRenk text primary key, sRenkAdi text);
create table tbKdv (sKdvTipi text primary key, nKdvOrani numeric(5,2));
create table tbStokFiyati (nStokID int, sFiyatTipi text, lFiyat numeric(18,2), primary key (nStokID, sFiyatTipi));
create table tbStokAciklama (nStokID int primary key, sAciklama1 text, sAciklama2 text, sAciklama3 text, sAciklama4 text, sAciklama5 text,
  sAciklama6 text, sAciklama7 text, sAciklama8 text, sAciklama9 text, sAciklama10 text);
create table tbStokUzunNot (sModel text primary key, sUzunNot text);
create table tbStokSinifi (nStokID int primary key, sSinifKodu1 text, sSinifKodu2 text, sSinifKodu3 text, sSinifKodu4 text, sSinifKodu5 text,
  sSinifKodu6 text, sSinifKodu7 text, sSinifKodu8 text, sSinifKodu9 text, sSinifKodu10 text, sSinifKodu11 text, sSinifKodu12 text,
  sSinifKodu13 text, sSinifKodu14 text, sSinifKodu15 text);
create table tbSSinif1 (sSinifKodu text primary key, sAciklama text);
create table tbSSinif2 (like tbSSinif1 including all);
create table tbSSinif3 (like tbSSinif1 including all);
create table tbSSinif4 (like tbSSinif1 including all);
create table tbSSinif5 (like tbSSinif1 including all);
create table tbSSinif6 (like tbSSinif1 including all);
create table tbSSinif7 (like tbSSinif1 including all);
create table tbSSinif8 (like tbSSinif1 including all);
create table tbSSinif9 (like tbSSinif1 including all);
create table tbSSinif10 (like tbSSinif1 including all);
create table tbSSinif11 (like tbSSinif1 including all);
create table tbSSinif12 (like tbSSinif1 including all);
create table tbSSinif13 (like tbSSinif1 including all);
create table tbSSinif14 (like tbSSinif1 including all);
create table tbSSinif15 (like tbSSinif1 including all);
create table tbOdemeSekli (sOdemeSekli text primary key, sAciklama text);
create table tbAVSiraNo (nSiraIndex int, sDepo text, nSonID int, primary key (nSiraIndex, sDepo));
create table tbStokSiraNo (nSiraIndex int primary key, nSonID int);

create table tbStokFisiDetayi (nStokFisiID int primary key, nStokID int, dteIslemTarihi timestamp, nFirmaID int, nMusteriID int,
  sFisTipi text, dteFisTarihi timestamp, lFisNo text, nGirisCikis int, sDepo text, lReyonFisNo int, sStokIslem text,
  sKasiyerRumuzu text, sSaticiRumuzu text, sOdemeKodu text, dteIrsaliyeTarihi timestamp, lIrsaliyeNo int, nIadeStokFisiID int,
  nKarsiStokFisiID int, nOtvTutari int, lGirisMiktar1 numeric(18,3), lCikisMiktar1 numeric(18,3), lCikisMiktar2 numeric(18,3),
  lBirimFiyat numeric(18,4), lBrutTutar numeric(18,4), sDovizCinsi text, lKdvliBirimFiyat numeric(18,4), lKdvliTutar numeric(18,4),
  nIskontoYuzdesi numeric(18,4), lIskontoTutari numeric(18,4), lDovizFiyati numeric(18,4), nKdvYuzdesi numeric(18,4),
  lKdvTutari numeric(18,4), sAciklama text, nPrim int, nStokFisiIrsaliyeID int, nEkMaliyet int, nHesapID int, nSiparisID int,
  nKdvOrani numeric(18,4), nReyonID int, sStokKodu text, nCarpan int, nTeslimat int, sKaydeden text, dteKayitTarihi timestamp,
  sRenkBeden text, nPaketID int, nPaketMiktar int, sSeriNo text, lEkMaliyet numeric(18,4), lMaliyet numeric(18,4),
  lOzelIndirim numeric(18,4), nKampanyaID int, nAlisverisID int, nFaturaID int, nSatisSiparisID int, sKampanyaKodu text,
  sTeslimatKodu text, nPuan int, nPuanKullanilan int, nPuanBakiye int, nKuponID int, sGuncelleyen text, dteGuncellemeTarihi timestamp);

create table tbMusteri (sMagaza text, lKodu text, sAdi text, sSoyadi text, sMusteriTipi text, sCinsiyeti text, dteKayitTarihi timestamp,
  nIskontoYuzdesi int, lKrediLimiti int, sKartNo text, sVergiDairesi text, sVergiNo text, bYazismaEvAdresinemi int, sEmail text,
  sIsYeriAdi text, sIsAdresi1 text, sIsAdresi2 text, sIsSemt text, sIsIl text, sIsPostaKodu text, sIsTelefonu text,
  sEvAdresi1 text, sEvAdresi2 text, sEvSemt text, sEvPostaKodu text, sEvIl text, sEvTelefonu text, sHesapKodu text, bKapali text,
  dteDogumTarihi timestamp, dteEvlilikTarihi timestamp, sMeslek text, sUlke text, sFax text, sUnvan text, sKaydeden text,
  dteGuncellemeTarihi timestamp, sNot1 text, sNot2 text, sNot3 text, sNot4 text, sNot5 text, sTelefon text, sOzelNot text,
  sWebAdresi text, nMusteriID int generated by default as identity primary key);
create table tbMusteriSinifi (nMusteriID int primary key, sSinifKodu1 text, sSinifKodu2 text, sSinifKodu3 text, sSinifKodu4 text,
  sSinifKodu5 text, sSinifKodu6 text, sSinifKodu7 text, sSinifKodu8 text, sSinifKodu9 text, sSinifKodu10 text, sSinifKodu11 text,
  sSinifKodu12 text, sSinifKodu13 text, sSinifKodu14 text, sSinifKodu15 text);
create table tbMusteriKefil1 (nMusteriID int primary key, sAdi text, sSoyadi text, sBabaAdi text, sAnneAdi text, sDogumYeri text,
  sDogumTarihi text, sMeslek text, sIsYeriAdi text, sIsAdresi1 text, sIsAdresi2 text, sIsSemt text, sIsIl text, sIsTelefonu text,
  sEvAdresi1 text, sEvAdresi2 text, sEvSemt text, sEvIl text, nYakinlik int, sEvTelefonu text, sGSM text, sKaydeden text,
  dteKayitTarihi timestamp);
create table tbMusteriKefil2 (like tbMusteriKefil1 including all);
create table tbMusteriNufusu (nMusteriID int primary key, sBabaAdi text, sAnneAdi text, sDogumYeri text, sMedeniHali text,
  sNufusIl text, sNufusIlce text, dteDogumTarihi timestamp, sMahalle text, sCilt text, sAileSiraNo text, sSiraNo text,
  sVerildigiYer text, sVerilisNedeni text, sKayitNo text, sSeriNo text, sCuzdanNo text, sTCKimlikNo text, sKanGrubu text, sDini text,
  sEhliyetNo text);

create table tbAlisVeris (nAlisverisID int primary key, sFisTipi text, dteFaturaTarihi timestamp, nGirisCikis int, lFaturaNo text,
  nMusteriID int, sMagaza text, sKasiyerRumuzu text, sAdi text, sSoyadi text, lMalToplami numeric(18,4), lMalBedeli numeric(18,4),
  lMalIskontoTutari numeric(18,4), nDipIskontoYuzdesi numeric(18,4), lDipIskontoTutari numeric(18,4), nKargoKdvOrani numeric(18,4),
  lKargoTutari numeric(18,4), lKargoKdvTutari numeric(18,4), nKdvOrani1 numeric(18,4), lKdv1 numeric(18,4), lKdvMatrahi1 numeric(18,4),
  nKdvOrani2 numeric(18,4), lKdv2 numeric(18,4), lKdvMatrahi2 numeric(18,4), nKdvOrani3 numeric(18,4), lKdv3 numeric(18,4),
  lKdvMatrahi3 numeric(18,4), nKdvOrani4 numeric(18,4), lKdv4 numeric(18,4), lKdvMatrahi4 numeric(18,4), lNetTutar numeric(18,4),
  lPesinat numeric(18,4), lVadeFarki numeric(18,4), lTaksitTutari numeric(18,4), nTaksitSayisi numeric(18,4), lPuan numeric(18,4),
  sAciklama text, lOdenen numeric(18,4), nOdemeDurumu int, nIadeDurumu int, sKasaKodu text, sKaydeden text, dteKayitTarihi timestamp,
  sYaziIle text);
create table tbOdeme (nOdemeID int primary key, nAlisverisID int, sOdemeSekli text, nOdemeKodu int, sKasiyerRumuzu text,
  dteOdemeTarihi timestamp, dteValorTarihi timestamp, lOdemeTutar numeric(18,4), sDovizCinsi text, lDovizTutar numeric(18,4),
  sAciklama text, nTaksitSayisi int, sKartNo text, sProvizyonKodu text, nBankaID int, sKasaKodu text, sHesapKodu text,
  sKaydeden text, dteKayitTarihi timestamp, sMagaza text);
