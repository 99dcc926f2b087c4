-- Sample data for the Nebim database stand-in: a few models in colours and sizes, a cargo item,
-- stock movements in depots D1, D2 and D3, prices, classes, payment types, one customer and the
-- counters of store D1.
insert into tbKdv values ('K20', 20), ('K10', 10);
insert into tbRenk values ('SYH', 'Siyah'), ('BYZ', 'Beyaz'), ('KRM', 'Kırmızı'), ('LCV', 'Lacivert'), ('YSL', 'Yeşil');
insert into tbStok values
  (1, 'MDL100SYHS', 'Basic Tişört', 'MDL100', 'SYH', 'S', 'K20'), (2, 'MDL100SYHM', 'Basic Tişört', 'MDL100', 'SYH', 'M', 'K20'),
  (3, 'MDL100SYHL', 'Basic Tişört', 'MDL100', 'SYH', 'L', 'K20'), (4, 'MDL100BYZS', 'Basic Tişört', 'MDL100', 'BYZ', 'S', 'K20'),
  (5, 'MDL100BYZM', 'Basic Tişört', 'MDL100', 'BYZ', 'M', 'K20'), (6, 'MDL100BYZL', 'Basic Tişört', 'MDL100', 'BYZ', 'L', 'K20'),
  (7, 'ELBISE2026AKRM S', 'Yazlık Elbise', 'ELBISE2026A', 'KRM', 'S', 'K10'), (8, 'ELBISE2026AKRM M', 'Yazlık Elbise', 'ELBISE2026A', 'KRM', 'M', 'K10'),
  (9, 'ELBISE2026AKRM L', 'Yazlık Elbise', 'ELBISE2026A', 'KRM', 'L', 'K10'), (10, 'ELBISE2026ALCV S', 'Yazlık Elbise', 'ELBISE2026A', 'LCV', 'S', 'K10'),
  (11, 'ELBISE2026ALCV M', 'Yazlık Elbise', 'ELBISE2026A', 'LCV', 'M', 'K10'), (12, 'ELBISE2026ALCV L', 'Yazlık Elbise', 'ELBISE2026A', 'LCV', 'L', 'K10'),
  (13, 'MDL300YSLS', 'Keten Gömlek', 'MDL300', 'YSL', 'S', 'K20'), (14, 'MDL300YSLM', 'Keten Gömlek', 'MDL300', 'YSL', 'M', 'K20'),
  (15, 'MDL300YSLL', 'Keten Gömlek', 'MDL300', 'YSL', 'L', 'K20'), (16, 'KARGOBEDELI1', 'Kargo Bedeli', 'KARGOBEDELI1', '', '', 'K20');
insert into tbStokBarkodu select nStokID, '8690000' || lpad(nStokID::text, 6, '0') from tbStok;
insert into tbStokFiyati select nStokID, 'PSF', case sModel when 'MDL100' then 60 when 'ELBISE2026A' then 220 else 90 end from tbStok where nStokID < 16;
insert into tbStokFiyati select nStokID, 'LST', case sModel when 'MDL100' then 75 when 'ELBISE2026A' then 280 else 110 end from tbStok where nStokID < 16;
insert into tbSSinif1 values ('WEB', 'Web Ürünleri'), ('MGZ', 'Sadece Mağaza'), ('HZM', 'Hizmet');
insert into tbSSinif2 values ('TSR', 'Tişört'), ('ELB', 'Elbise'), ('GML', 'Gömlek');
insert into tbSSinif4 values ('TLR', 'Telreno Tekstil');
insert into tbSSinif8 values ('8', 'Yeni Sezon'), ('9', 'İndirim'), ('0', 'Standart');
insert into tbStokSinifi (nStokID, sSinifKodu1, sSinifKodu2, sSinifKodu4, sSinifKodu8)
  select nStokID, case sModel when 'MDL300' then 'MGZ' when 'KARGOBEDELI1' then 'HZM' else 'WEB' end,
    case sModel when 'MDL100' then 'TSR' when 'ELBISE2026A' then 'ELB' when 'MDL300' then 'GML' end, 'TLR',
    case sModel when 'MDL100' then '8' when 'ELBISE2026A' then '9' else '0' end from tbStok;
insert into tbStokAciklama (nStokID, sAciklama1, sAciklama2, sAciklama4, sAciklama5)
  select nStokID, sAciklama, '0.3', 'Pamuk', 'TD-' || sModel from tbStok;
insert into tbStokUzunNot values ('MDL100', '%100 pamuk basic tişört;Rahat kesim'), ('ELBISE2026A', 'Yazlık viskon elbise;Askılı, diz boyu');
-- every size: D1 gets id + 2, D2 gets 2 and D3 gets 10; one of MDL100SYHS was sold in D1
insert into tbStokFisiDetayi (nStokFisiID, nStokID, dteFisTarihi, sDepo, lGirisMiktar1, lCikisMiktar1)
  select nStokID * 10 + 1, nStokID, date '2026-11-01', 'D1', nStokID + 2, 0 from tbStok where nStokID < 16
  union all select nStokID * 10 + 2, nStokID, '2026-11-01', 'D2', 2, 0 from tbStok where nStokID < 16
  union all select nStokID * 10 + 3, nStokID, '2026-11-01', 'D3', 10, 0 from tbStok where nStokID < 16
  union all select 1000, 1, date '2026-11-20', 'D1', 0, 1;
insert into tbOdemeSekli values ('K', 'Kredi Kartı'), ('PY', 'PAYU KREDİ KARTI'), ('H', 'Havale');
insert into tbMusteri (sMagaza, lKodu, sAdi, sSoyadi, sEmail, sEvAdresi1, sEvIl, sTelefon, dteKayitTarihi)
  values ('D1', '501', 'Mehmet', 'Demir', 'eski@example.com', 'Eski Adres 1', 'Ankara', '05334445566', '2025-01-10');
insert into tbMusteriSinifi (nMusteriID, sSinifKodu1) select nMusteriID, 'PRK' from tbMusteri where lKodu = '501';
insert into tbAVSiraNo values (1, 'D1', 1000), (2, 'D1', 5000);
insert into tbStokSiraNo values (1, 20000);
