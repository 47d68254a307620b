-- A few rows so that the screens have something to show when the program is started by hand.
INSERT INTO EMPRESA VALUES ('01', 'Botiga Demo'), ('02', 'Magatzem Demo');
INSERT INTO IVAS VALUES ('1', 21), ('2', 10), ('3', 4);
INSERT INTO FAMILIAS VALUES ('ALI', 'Alimentació'), ('NET', 'Neteja');
INSERT INTO GRUPCLI VALUES ('MAJ', 'Majoristes'), ('BOT', 'Botigues');
INSERT INTO ARTICULO (CREF, CDETALLE, CCODFAM, CTIPOIVA, NPVP, NPCONIVA, NPREMAYOR, NPMCONIVA) VALUES
  ('A001', 'Oli d''oliva 1 l', 'ALI', '2', 10, 11, 8, 8.8),
  ('A002', 'Arròs 1 kg', 'ALI', '3', 2, 2.08, 1.5, 1.56),
  ('N001', 'Lleixiu 2 l', 'NET', '1', 3, 3.63, 2.5, 3.03),
  ('N002', 'Sabó de rentar', 'NET', '1', 6, 7.26, 5, 6.05);
INSERT INTO ATIPICAS (CCLAVEC, CCODCLI, CCLAVEA, CREF, NMODOP, NPRECIO, NMODOD, DFECINI, DFECFIN, CCODDIV) VALUES
  ('G', 'MAJ', 'P', 'A001', 1, 9.5, 1, '2026-01-01', '2026-12-31', 'EUR'),
  ('G', 'MAJ', 'P', 'N001', 1, 2.8, 1, '2026-01-01', '2026-12-31', 'EUR'),
  ('G', 'BOT', 'P', 'A001', 1, 9.9, 1, '2026-01-01', '2026-12-31', 'EUR');
