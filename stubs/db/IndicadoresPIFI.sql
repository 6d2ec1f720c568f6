-- Stand-in for the institution's SQL Server database, which is not to be had here: the program's
-- tables and the stored procedures that ConsultasSQL and the report adapter call, in MariaDB's
-- dialect, each computing its result from the tables. The school records keep only the columns
-- that the procedures read. Parameters are named as ConsultasSQL names them, without the @;
-- inside a procedure a parameter hides a column of the same name, so columns are always qualified.

DROP VIEW IF EXISTS primer_ciclo;
DROP TABLE IF EXISTS PIFI_ReportexGeneracion, PIFI_Reporte_IndicadoresEducativos, PIFI_Testable, periodo_lectivo,
  alumnos_carreras, ciclos_periodos, kardex, egresados, titulados, becas, movilidad, profesores;

CREATE TABLE PIFI_ReportexGeneracion (id_pifi_reportexgeneracion INT AUTO_INCREMENT PRIMARY KEY, GCOH INT, grado CHAR(1), fecha_cohorte DATE);
CREATE TABLE PIFI_Reporte_IndicadoresEducativos (id_indicador VARCHAR(20), tipo_fecha DATE, tipo_entero INT, tipo_decimal DECIMAL(12,3),
  id_pifi_reportexgeneracion INT, clave_carrera VARCHAR(30), sexo CHAR(1), fecha TINYINT, grado CHAR(1));
CREATE TABLE PIFI_Testable (clave_unica INT, edo CHAR(1), bajaxcohorte INT, tituladoxcohorte INT, egresadoxcohorte INT, grado CHAR(1));
CREATE TABLE periodo_lectivo (grado CHAR(1) PRIMARY KEY, pe_lec INT);
CREATE TABLE alumnos_carreras (clave_unica INT, clave_carrera VARCHAR(30), clave_grado CHAR(1), sexo CHAR(1), generacion INT);
CREATE TABLE ciclos_periodos (clave_ciclo_escolar VARCHAR(10), periodo VARCHAR(5), fecha_inicio DATE, fecha_fin DATE);
CREATE TABLE kardex (clave_unica INT, clave_ciclo_escolar VARCHAR(10), periodo VARCHAR(5));
CREATE TABLE egresados (clave_unica INT, clave_ciclo_escolar VARCHAR(10), periodo VARCHAR(5), fecha_egreso DATE);
CREATE TABLE titulados (clave_unica INT);
-- programa: CONACYT, JALVIVIO, PRONABES or OTROS; destino: N (nacional) or I (internacional)
CREATE TABLE becas (clave_unica INT, programa VARCHAR(10), fecha DATE);
CREATE TABLE movilidad (clave_unica INT, destino CHAR(1), fecha DATE);
CREATE TABLE profesores (clave_carrera VARCHAR(30), area VARCHAR(30), sexo CHAR(1), clave_ciclo_escolar VARCHAR(10), periodo VARCHAR(5));

-- The start of each student's first cycle-period: when the student entered.
CREATE VIEW primer_ciclo AS
  SELECT k.clave_unica, MIN(c.fecha_inicio) AS fecha_inicio FROM kardex k
  JOIN ciclos_periodos c ON c.clave_ciclo_escolar = k.clave_ciclo_escolar AND c.periodo = k.periodo GROUP BY k.clave_unica;

DELIMITER //

CREATE OR REPLACE PROCEDURE Consulta_Periodo_Lectivo(IN grado CHAR(1))
  SELECT p.pe_lec FROM periodo_lectivo p WHERE p.grado = grado//

-- Result sets numbered as TABLAS_LIC_COHORTE; 0 to 7 are read by no caller and come back empty.
CREATE OR REPLACE PROCEDURE PIFI_RegresaDatosIniciales2(IN GCOH SMALLINT, IN grado CHAR(1))
BEGIN
  DECLARE i INT DEFAULT 0;
  DECLARE id INT;
  INSERT INTO PIFI_ReportexGeneracion (GCOH, grado) VALUES (GCOH, grado);
  SET id = LAST_INSERT_ID();
  DROP TEMPORARY TABLE IF EXISTS cohorte;
  CREATE TEMPORARY TABLE cohorte AS SELECT a.clave_unica, a.clave_carrera, a.clave_grado, a.sexo
    FROM alumnos_carreras a WHERE a.generacion = GCOH AND a.clave_grado = grado;
  WHILE i < 8 DO
    SELECT NULL AS sin_uso FROM DUAL WHERE FALSE;
    SET i = i + 1;
  END WHILE;
  SELECT * FROM cohorte;
  SELECT e.* FROM egresados e WHERE e.clave_unica IN (SELECT clave_unica FROM cohorte);
  SELECT * FROM ciclos_periodos;
  SELECT k.* FROM kardex k WHERE k.clave_unica IN (SELECT clave_unica FROM cohorte);
  SELECT k.* FROM kardex k JOIN ciclos_periodos c ON c.clave_ciclo_escolar = k.clave_ciclo_escolar AND c.periodo = k.periodo
    WHERE k.clave_unica IN (SELECT clave_unica FROM cohorte) AND c.fecha_inicio = (SELECT MAX(u.fecha_inicio) FROM ciclos_periodos u);
  SELECT t.* FROM titulados t WHERE t.clave_unica IN (SELECT clave_unica FROM cohorte);
  SELECT id AS id;
END//

CREATE OR REPLACE PROCEDURE PIFI_TestTable_Elimina_Datos()
BEGIN
  DELETE FROM PIFI_Testable;
  SELECT 1;
END//

-- Stores the TASAS indicators of report id per career and sex: MIL, MIDL, MIEL, MIRL, MITL and
-- METL from the cohort in PIFI_Testable, MNL, MNLC and MILAN from the students' first cycle,
-- MELAN from the egresos of the year before the entry year.
CREATE OR REPLACE PROCEDURE PIFI_Calcular_MIL_MNLC2(IN GCOH SMALLINT, IN grado CHAR(1), IN FCOH DATE, IN id_pifi_reportexgeneracion INT,
  IN COH DOUBLE, IN ACOH SMALLINT, IN fechamat1 DATE, IN fechamat2 DATE, IN fechamat1_nil DATE, IN fechamat2_nil DATE)
proc: BEGIN
  IF NOT EXISTS (SELECT 1 FROM PIFI_Testable) THEN
    SELECT '-1';
    SELECT '-1';
    LEAVE proc;
  END IF;
  UPDATE PIFI_ReportexGeneracion r SET r.fecha_cohorte = FCOH WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion;
  DELETE r FROM PIFI_Reporte_IndicadoresEducativos r WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion
    AND r.id_indicador IN ('MIL', 'MIDL', 'MIEL', 'MIRL', 'MNLC', 'MNL', 'MILAN', 'MITL', 'METL', 'MELAN');
  INSERT INTO PIFI_Reporte_IndicadoresEducativos (id_indicador, tipo_fecha, tipo_entero, tipo_decimal, id_pifi_reportexgeneracion, clave_carrera, sexo, fecha, grado)
  SELECT x.ind, FCOH, COUNT(*), -1, id_pifi_reportexgeneracion, x.clave_carrera, x.sexo, 0, grado FROM (
    SELECT i.ind, a.clave_carrera, a.sexo FROM PIFI_Testable t
      JOIN alumnos_carreras a ON a.clave_unica = t.clave_unica AND a.clave_grado = t.grado
      JOIN (SELECT 'MIL' AS ind UNION ALL SELECT 'MIDL' UNION ALL SELECT 'MIEL' UNION ALL SELECT 'MIRL' UNION ALL SELECT 'MITL' UNION ALL SELECT 'METL') i
        ON CASE i.ind WHEN 'MIL' THEN TRUE WHEN 'MIDL' THEN t.bajaxcohorte = 1 WHEN 'MIEL' THEN t.egresadoxcohorte = 1
          WHEN 'MIRL' THEN t.bajaxcohorte = 0 AND t.egresadoxcohorte = 0 WHEN 'MITL' THEN t.tituladoxcohorte = 1
          ELSE t.egresadoxcohorte = 1 AND t.tituladoxcohorte = 1 END
    UNION ALL
    SELECT i.ind, a.clave_carrera, a.sexo FROM alumnos_carreras a JOIN primer_ciclo p ON p.clave_unica = a.clave_unica
      JOIN (SELECT 'MNL' AS ind UNION ALL SELECT 'MNLC' UNION ALL SELECT 'MILAN') i
        ON CASE i.ind WHEN 'MILAN' THEN p.fecha_inicio BETWEEN fechamat1_nil AND fechamat2_nil
          ELSE p.fecha_inicio BETWEEN fechamat1 AND fechamat2 AND (i.ind = 'MNL' OR a.generacion = GCOH) END
      WHERE a.clave_grado = grado
    UNION ALL
    SELECT 'MELAN', a.clave_carrera, a.sexo FROM egresados e JOIN alumnos_carreras a ON a.clave_unica = e.clave_unica
      WHERE a.clave_grado = grado AND e.fecha_egreso BETWEEN fechamat1_nil AND fechamat2_nil
  ) x GROUP BY x.ind, x.clave_carrera, x.sexo;
  SELECT COUNT(*) AS alumnos FROM PIFI_Testable;
  SELECT IFNULL(SUM(IF(r.id_indicador = 'MNLC', r.tipo_entero, 0)), 0) AS MNLC, IFNULL(SUM(IF(r.id_indicador = 'MILAN', r.tipo_entero, 0)), 0) AS MILAN
    FROM PIFI_Reporte_IndicadoresEducativos r WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion;
END//

-- One result set per member of TASAS, in its order.
CREATE OR REPLACE PROCEDURE PIFI_Regresar_Indicadores_Tasas(IN id_pifi_reportexgeneracion INT)
BEGIN
  DECLARE i INT DEFAULT 1;
  WHILE i <= 10 DO
    SELECT r.id_indicador, r.clave_carrera, r.sexo, r.tipo_entero FROM PIFI_Reporte_IndicadoresEducativos r
      WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion
        AND r.id_indicador = SUBSTRING_INDEX(SUBSTRING_INDEX('MIL,MIDL,MIEL,MIRL,MNLC,MNL,MILAN,MITL,METL,MELAN', ',', i), ',', -1);
    SET i = i + 1;
  END WHILE;
END//

-- Per career and sex, the egresados of the current (TAES), previous (TEMA) and next (TEMAE) year
-- over the new students of the last cohort.
CREATE OR REPLACE PROCEDURE PIFI_Calcular_TASAS_APARENTES3(IN ACOH SMALLINT, IN grado CHAR(1), IN fechai_ultima_cohorte DATE,
  IN fechaf_ultima_cohorte DATE, IN fechai_año_actual DATE, IN fechaf_año_actual DATE, IN id_pifi_reportexgeneracion INT,
  IN fechai_año_anterior DATE, IN fechaf_año_anterior DATE, IN fechai_año_sig DATE, IN fechaf_año_sig DATE)
BEGIN
  DROP TEMPORARY TABLE IF EXISTS aparentes;
  CREATE TEMPORARY TABLE aparentes AS
    SELECT a.clave_carrera, a.sexo,
      IFNULL(SUM(p.fecha_inicio BETWEEN fechai_ultima_cohorte AND fechaf_ultima_cohorte), 0) AS nuevos,
      IFNULL(SUM(e.fecha_egreso BETWEEN fechai_año_actual AND fechaf_año_actual), 0) AS actual,
      IFNULL(SUM(e.fecha_egreso BETWEEN fechai_año_anterior AND fechaf_año_anterior), 0) AS anterior,
      IFNULL(SUM(e.fecha_egreso BETWEEN fechai_año_sig AND fechaf_año_sig), 0) AS siguiente
    FROM alumnos_carreras a LEFT JOIN primer_ciclo p ON p.clave_unica = a.clave_unica LEFT JOIN egresados e ON e.clave_unica = a.clave_unica
    WHERE a.clave_grado = grado GROUP BY a.clave_carrera, a.sexo;
  DELETE r FROM PIFI_Reporte_IndicadoresEducativos r WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion
    AND r.id_indicador IN ('TAES', 'TEMA', 'TEMAE');
  INSERT INTO PIFI_Reporte_IndicadoresEducativos (id_indicador, tipo_fecha, tipo_entero, tipo_decimal, id_pifi_reportexgeneracion, clave_carrera, sexo, fecha, grado)
  SELECT i.ind, fechaf_año_actual, -1, CASE i.ind WHEN 'TAES' THEN x.actual WHEN 'TEMA' THEN x.anterior ELSE x.siguiente END / x.nuevos,
    id_pifi_reportexgeneracion, x.clave_carrera, x.sexo, 0, grado
    FROM aparentes x JOIN (SELECT 'TAES' AS ind UNION ALL SELECT 'TEMA' UNION ALL SELECT 'TEMAE') i WHERE x.nuevos > 0;
  SELECT IF(SUM(x.nuevos) > 0, SUM(x.nuevos), '-1') AS nuevos FROM aparentes x;
  SELECT IF(SUM(x.actual) > 0, SUM(x.actual), '-1') AS egresados FROM aparentes x;
END//

-- Result sets as TABLAS_RECTOR; a "-1" row stands for none in the first two.
CREATE OR REPLACE PROCEDURE PIFI_Calcular_Informe_Rector2(IN grado CHAR(1), IN fechai_rector DATE, IN fechaf_rector DATE,
  IN id_pifi_reportexgeneracion INT, IN nombre_clave VARCHAR(20))
BEGIN
  DELETE r FROM PIFI_Reporte_IndicadoresEducativos r WHERE r.id_pifi_reportexgeneracion = id_pifi_reportexgeneracion AND r.id_indicador = nombre_clave;
  SELECT IFNULL(c.clave_ciclo_escolar, '-1') AS clave_ciclo_escolar, IFNULL(c.periodo, '-1') AS periodo
    FROM (SELECT 1) d LEFT JOIN ciclos_periodos c ON c.fecha_fin BETWEEN fechai_rector AND fechaf_rector;
  SELECT IFNULL(a.clave_unica, '-1') AS clave_unica, a.clave_carrera, a.clave_grado, a.sexo
    FROM (SELECT 1) d LEFT JOIN alumnos_carreras a ON a.clave_grado = grado;
  SELECT e.clave_unica, e.clave_ciclo_escolar, e.periodo, e.fecha_egreso FROM egresados e
    JOIN alumnos_carreras a ON a.clave_unica = e.clave_unica WHERE a.clave_grado = grado;
END//

-- Students per career and sex of licenciatura (L) or of posgrado (any other grado).
CREATE OR REPLACE PROCEDURE PIFI_Matricula(IN licenciatura BOOLEAN)
  SELECT a.clave_carrera, a.sexo, COUNT(*) AS no_alumnos FROM alumnos_carreras a
    WHERE (a.clave_grado = 'L') = licenciatura GROUP BY a.clave_carrera, a.sexo//

-- Result sets as BECAS: becas of the year up to fecha_cohorte per program and level, then the matricula.
CREATE OR REPLACE PROCEDURE PIFI_Regresa_BecasOtorgadas(IN fecha_cohorte DATE)
BEGIN
  DECLARE n INT DEFAULT 0;
  DECLARE programa VARCHAR(10);
  WHILE n < 12 DO
    IF n >= 10 THEN
      CALL PIFI_Matricula(n = 10);
    ELSE
      SET programa = SUBSTRING_INDEX(SUBSTRING_INDEX('CONACYT,JALVIVIO,PRONABES,OTROS,TOTALES', ',', n MOD 5 + 1), ',', -1);
      SELECT a.clave_carrera, a.sexo, COUNT(*) AS no_becas FROM becas b JOIN alumnos_carreras a ON a.clave_unica = b.clave_unica
        WHERE (a.clave_grado = 'L') = (n < 5) AND (b.programa = programa OR programa = 'TOTALES')
          AND b.fecha > fecha_cohorte - INTERVAL 1 YEAR AND b.fecha <= fecha_cohorte
        GROUP BY a.clave_carrera, a.sexo;
    END IF;
    SET n = n + 1;
  END WHILE;
END//

-- Result sets as MOVILIDAD: students moving in the year up to fecha_cohorte (no_becas) per level,
-- all, national and international, and the matricula.
CREATE OR REPLACE PROCEDURE PIFI_Regresa_MovilidadAcademica(IN fecha_cohorte DATE)
BEGIN
  DECLARE n INT DEFAULT 0;
  WHILE n < 8 DO
    IF n IN (2, 3) THEN
      CALL PIFI_Matricula(n = 2);
    ELSE
      SELECT a.clave_carrera, a.sexo, COUNT(DISTINCT m.clave_unica) AS no_becas FROM movilidad m JOIN alumnos_carreras a ON a.clave_unica = m.clave_unica
        WHERE (a.clave_grado = 'L') = (n MOD 2 = 0) AND (n < 4 OR m.destino = IF(n < 6, 'N', 'I'))
          AND m.fecha > fecha_cohorte - INTERVAL 1 YEAR AND m.fecha <= fecha_cohorte
        GROUP BY a.clave_carrera, a.sexo;
    END IF;
    SET n = n + 1;
  END WHILE;
END//

-- Professors of the cycle-period per career (PROF_PE) and per area (PROF_AREA) and sex.
CREATE OR REPLACE PROCEDURE PIFI_Regresa_Datos_ProfesoresxProgramaxArea(IN ciclo VARCHAR(10), IN periodo VARCHAR(5), IN fecha DATE)
  SELECT IF(x.por_area, 'PROF_AREA', 'PROF_PE') AS id_indicador, IF(x.por_area, p.area, p.clave_carrera) AS clave_carrera, p.sexo,
      COUNT(*) AS no_profesores
    FROM profesores p JOIN (SELECT FALSE AS por_area UNION ALL SELECT TRUE) x
    WHERE p.clave_ciclo_escolar = ciclo AND p.periodo = periodo
    GROUP BY x.por_area, 2, p.sexo//

CREATE OR REPLACE PROCEDURE PIFI_Reporte_IndicadoresEducativos_Inserta2(IN id_indicador VARCHAR(20), IN tipo_fecha DATE, IN tipo_entero INT,
  IN tipo_decimal DECIMAL(12,3), IN id INT, IN clave_carrera VARCHAR(30), IN sexo CHAR(1), IN fecha TINYINT, IN grado CHAR(1))
BEGIN
  INSERT INTO PIFI_Reporte_IndicadoresEducativos (id_indicador, tipo_fecha, tipo_entero, tipo_decimal, id_pifi_reportexgeneracion, clave_carrera, sexo, fecha, grado)
    VALUES (id_indicador, tipo_fecha, tipo_entero, tipo_decimal, id, clave_carrera, sexo, fecha, grado);
  SELECT 1;
END//

-- The indicator rows of the latest report with these three values.
CREATE OR REPLACE PROCEDURE PIFI_RegresaDatosReporte(IN GCOH INT, IN grado CHAR(1), IN fecha_cohorte DATE)
  SELECT i.id_indicador, i.clave_carrera, i.sexo, i.tipo_entero, i.tipo_decimal, i.tipo_fecha, i.fecha, i.grado
    FROM PIFI_Reporte_IndicadoresEducativos i
    WHERE i.id_pifi_reportexgeneracion = (SELECT MAX(r.id_pifi_reportexgeneracion) FROM PIFI_ReportexGeneracion r
      WHERE r.GCOH = GCOH AND r.grado = grado AND r.fecha_cohorte = fecha_cohorte)//

DELIMITER ;
