-- Alumnos de las pruebas, uno por prueba, sobre los grupos de stubs/DatosMuestra.sql.
-- 900002 no tiene materias preinscritas; el ciclo 2012-2013 tiene cupo TOTAL y su grupo M101 01 está lleno.

INSERT INTO alumnos (clave_unica, nombre, clave_carrera, plan_estudios, generacion) VALUES
  ('900001', 'ALUMNO CARGA', '005', 2007, '2008'), ('900002', 'ALUMNO SIN PREINSCRITAS', '005', 2007, '2008'),
  ('900003', 'ALUMNO PAQUETES', '005', 2007, '2008'), ('900004', 'ALUMNO INSCRIBE', '005', 2007, '2008'),
  ('900005', 'ALUMNO BORRA', '005', 2007, '2008'), ('900006', 'ALUMNO CUPO', '005', 2007, '2008'),
  ('900007', 'ALUMNO CUPO TOTAL', '005', 2007, '2008'), ('900008', 'ALUMNO EMPALME', '005', 2007, '2008');

INSERT INTO preinscripciones (clave_unica, ciclo, periodo, clave_materia)
  SELECT a.clave_unica, '2011-2012', 'S2', m.clave_materia FROM alumnos a, materias m
  WHERE a.clave_unica IN ('900001', '900003', '900004', '900005', '900006', '900008');

INSERT INTO ciclos (ciclo, periodo, tipo_cupo) VALUES ('2012-2013', 'S2', 0);
INSERT INTO grupos (ciclo, periodo, clave_carrera, plan_estudios, generacion, clave_materia, clave_grupo, rpe, paquete, nivel, dias, hora_inicio, hora_final, capacidad, cupo_intermedio) VALUES
  ('2012-2013', 'S2', '005', 2007, '2008', 'M101', '01', 1001, 1, 1, 'LMX', 7, 9, 1, 25);
INSERT INTO preinscripciones (clave_unica, ciclo, periodo, clave_materia) VALUES ('900007', '2012-2013', 'S2', 'M101');

INSERT INTO inscripciones (clave_unica, ciclo, periodo, clave_carrera, clave_materia, clave_grupo, rpe, nivel) VALUES
  ('900001', '2011-2012', 'S2', '005', 'M102', '01', 1002, 1),
  ('900003', '2011-2012', 'S2', '005', 'M102', '01', 1002, 1),
  ('900005', '2011-2012', 'S2', '005', 'M102', '01', 1002, 1),
  ('900008', '2011-2012', 'S2', '005', 'M202', '02', 1002, 2),
  ('186449', '2012-2013', 'S2', '005', 'M101', '01', 1001, 1);

-- 900009: la base de datos rechaza sus inscripciones (disparador de SQLite, solo en el sustituto).
INSERT INTO alumnos (clave_unica, nombre, clave_carrera, plan_estudios, generacion) VALUES ('900009', 'ALUMNO RECHAZADO', '005', 2007, '2008');
INSERT INTO preinscripciones (clave_unica, ciclo, periodo, clave_materia) VALUES ('900009', '2011-2012', 'S2', 'M101');
CREATE TRIGGER rechaza_900009 BEFORE INSERT ON inscripciones WHEN NEW.clave_unica = '900009'
BEGIN SELECT RAISE(ABORT, 'inscripcion rechazada'); END;
