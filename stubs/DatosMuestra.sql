-- Datos de muestra para el sustituto de SQL Server: el alumno 186448 de la carrera 005, plan 2007,
-- ciclo 2011-2012, periodo S2, con dos niveles de dos paquetes, una materia inscrita, un grupo lleno
-- (M103 grupo 02, con cupo intermedio de 1) y dos grupos empalmados (M201 y M203 del nivel 2, paquete 1).

INSERT INTO carreras (clave_carrera, nombre) VALUES ('005', 'INGENIERIA EN COMPUTACION');

INSERT INTO alumnos (clave_unica, nombre, clave_carrera, plan_estudios, generacion) VALUES
  ('186448', 'JUAN PEREZ LOPEZ', '005', 2007, '2008'),
  ('186449', 'MARIA GOMEZ RUIZ', '005', 2007, '2008');

INSERT INTO materias (clave_materia, nombre) VALUES
  ('M101', 'CALCULO I'), ('M102', 'ALGEBRA'), ('M103', 'PROGRAMACION'),
  ('M201', 'CALCULO II'), ('M202', 'ESTRUCTURAS DE DATOS'), ('M203', 'FISICA');

INSERT INTO profesores (rpe, nombre) VALUES
  (1001, 'ANA TORRES'), (1002, 'LUIS MORA'), (1003, 'EVA SOTO'), (1004, 'RAUL DIAZ');

INSERT INTO ciclos (ciclo, periodo, tipo_cupo) VALUES ('2011-2012', 'S2', 1);

INSERT INTO grupos (ciclo, periodo, clave_carrera, plan_estudios, generacion, clave_materia, clave_grupo, rpe, paquete, nivel, dias, hora_inicio, hora_final, capacidad, cupo_intermedio) VALUES
  ('2011-2012', 'S2', '005', 2007, '2008', 'M101', '01', 1001, 1, 1, 'LMX', 7, 9, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M102', '01', 1002, 1, 1, 'JV', 7, 9, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M103', '01', 1003, 1, 1, 'LMX', 9, 11, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M101', '02', 1001, 2, 1, 'LMX', 11, 13, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M102', '02', 1002, 2, 1, 'JV', 11, 13, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M103', '02', 1003, 2, 1, 'LMX', 13, 15, 30, 1),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M201', '01', 1004, 1, 2, 'LMX', 16, 18, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M202', '01', 1002, 1, 2, 'JV', 16, 18, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M203', '01', 1003, 1, 2, 'LMX', 17, 19, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M201', '02', 1004, 2, 2, 'JV', 9, 11, 30, 25),
  ('2011-2012', 'S2', '005', 2007, '2008', 'M202', '02', 1002, 2, 2, 'LMX', 15, 16, 30, 25);

INSERT INTO preinscripciones (clave_unica, ciclo, periodo, clave_materia) VALUES
  ('186448', '2011-2012', 'S2', 'M101'), ('186448', '2011-2012', 'S2', 'M102'), ('186448', '2011-2012', 'S2', 'M103'),
  ('186448', '2011-2012', 'S2', 'M201'), ('186448', '2011-2012', 'S2', 'M202'), ('186448', '2011-2012', 'S2', 'M203');

INSERT INTO inscripciones (clave_unica, ciclo, periodo, clave_carrera, clave_materia, clave_grupo, rpe, nivel) VALUES
  ('186448', '2011-2012', 'S2', '005', 'M102', '01', 1002, 1),
  ('186449', '2011-2012', 'S2', '005', 'M103', '02', 1003, 1);
