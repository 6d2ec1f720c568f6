-- Sample for the stand-in database: licenciatura careers LAE and LCP (generation 2009: bajas,
-- egresados, titulados and one still enrolled, with a student of 2008 and an egresado of an
-- earlier generation), the posgrado grade M (generation 2012), becas of each program, national
-- and international movilidad, and the professors of cycle 2014, periodo B.
-- With año de cohorte 2015, licenciatura (8 semesters, cohort 6) gives generation 2009.
DELETE FROM PIFI_ReportexGeneracion; DELETE FROM PIFI_Reporte_IndicadoresEducativos; DELETE FROM PIFI_Testable;
DELETE FROM periodo_lectivo; DELETE FROM alumnos_carreras; DELETE FROM ciclos_periodos; DELETE FROM kardex;
DELETE FROM egresados; DELETE FROM titulados; DELETE FROM becas; DELETE FROM movilidad; DELETE FROM profesores;

INSERT INTO periodo_lectivo VALUES ('L', 8), ('M', 4);
INSERT INTO ciclos_periodos VALUES ('2008', 'A', '2008-08-11', '2008-12-12'), ('2009', 'A', '2009-08-10', '2009-12-11'),
  ('2012', 'A', '2012-08-13', '2012-12-14'), ('2013', 'B', '2014-01-20', '2014-06-13'),
  ('2014', 'A', '2014-08-11', '2014-12-12'), ('2014', 'B', '2015-01-19', '2015-06-12');
INSERT INTO alumnos_carreras VALUES (1001, 'LAE', 'L', 'F', 2009), (1002, 'LAE', 'L', 'M', 2009), (1003, 'LAE', 'L', 'F', 2009),
  (1004, 'LCP', 'L', 'M', 2009), (1005, 'LCP', 'L', 'F', 2009), (1006, 'LCP', 'L', 'M', 2009), (1007, 'LAE', 'L', 'M', 2008),
  (1008, 'LCP', 'L', 'F', 2004), (2001, 'MAE', 'M', 'F', 2012), (2002, 'MAE', 'M', 'M', 2012);
INSERT INTO kardex VALUES (1001, '2009', 'A'), (1002, '2009', 'A'), (1003, '2009', 'A'), (1004, '2009', 'A'), (1004, '2014', 'B'),
  (1005, '2009', 'A'), (1006, '2009', 'A'), (1007, '2008', 'A'), (2001, '2012', 'A'), (2002, '2012', 'A'), (2002, '2014', 'B');
INSERT INTO egresados VALUES (1001, '2014', 'B', '2015-06-20'), (1002, '2013', 'B', '2014-06-20'), (1005, '2014', 'B', '2015-06-20'),
  (1007, '2013', 'B', '2014-06-20'), (1008, '2008', 'B', '2009-06-19'), (2001, '2014', 'B', '2015-06-20');
INSERT INTO titulados VALUES (1001), (1005), (2001);
INSERT INTO becas VALUES (1001, 'CONACYT', '2014-09-01'), (1005, 'JALVIVIO', '2015-02-01'), (1004, 'PRONABES', '2014-09-01'),
  (1002, 'OTROS', '2014-05-01'), (1003, 'PRONABES', '2010-09-01'), (2001, 'CONACYT', '2014-09-01'), (2002, 'OTROS', '2015-01-10');
INSERT INTO movilidad VALUES (1004, 'N', '2014-09-15'), (1005, 'I', '2015-02-10'), (2001, 'I', '2015-02-10'), (2002, 'N', '2014-10-01');
INSERT INTO profesores VALUES ('LAE', 'ECONOMICO-ADMINISTRATIVA', 'F', '2014', 'B'), ('LAE', 'ECONOMICO-ADMINISTRATIVA', 'M', '2014', 'B'),
  ('LCP', 'ECONOMICO-ADMINISTRATIVA', 'M', '2014', 'B'), ('MAE', 'POSGRADO', 'F', '2014', 'B'), ('LCP', 'ECONOMICO-ADMINISTRATIVA', 'F', '2013', 'B');
