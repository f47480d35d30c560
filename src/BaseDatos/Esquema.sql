-- Esquema de la base de datos de inscripciones: las tablas que leen y escriben las consultas de
-- Funciones_BD_Inscripciones_Irregulares. SQL simple que corre en SQL Server y en el sustituto de stubs/.
-- dias: letras de los días de clase (L M X J V S); hora_inicio y hora_final: horas del día (7 a 22).
-- tipo_cupo: 0 cupo TOTAL (capacidad), 1 cupo INTERMEDIO (cupo_intermedio).

CREATE TABLE carreras (
  clave_carrera VARCHAR(5) NOT NULL PRIMARY KEY,
  nombre VARCHAR(100) NOT NULL
);

CREATE TABLE alumnos (
  clave_unica VARCHAR(10) NOT NULL PRIMARY KEY,
  nombre VARCHAR(100) NOT NULL,
  clave_carrera VARCHAR(5) NOT NULL,
  plan_estudios INT NOT NULL,
  generacion VARCHAR(10) NOT NULL
);

CREATE TABLE materias (
  clave_materia VARCHAR(10) NOT NULL PRIMARY KEY,
  nombre VARCHAR(100) NOT NULL
);

CREATE TABLE profesores (
  rpe INT NOT NULL PRIMARY KEY,
  nombre VARCHAR(100) NOT NULL
);

CREATE TABLE ciclos (
  ciclo VARCHAR(10) NOT NULL,
  periodo VARCHAR(5) NOT NULL,
  tipo_cupo INT NOT NULL,
  PRIMARY KEY (ciclo, periodo)
);

CREATE TABLE grupos (
  ciclo VARCHAR(10) NOT NULL,
  periodo VARCHAR(5) NOT NULL,
  clave_carrera VARCHAR(5) NOT NULL,
  plan_estudios INT NOT NULL,
  generacion VARCHAR(10) NOT NULL,
  clave_materia VARCHAR(10) NOT NULL,
  clave_grupo VARCHAR(10) NOT NULL,
  rpe INT NOT NULL,
  paquete INT NOT NULL,
  nivel INT NOT NULL,
  dias VARCHAR(6) NOT NULL,
  hora_inicio INT NOT NULL,
  hora_final INT NOT NULL,
  capacidad INT NOT NULL,
  cupo_intermedio INT NOT NULL,
  PRIMARY KEY (ciclo, periodo, clave_materia, clave_grupo)
);

CREATE TABLE preinscripciones (
  clave_unica VARCHAR(10) NOT NULL,
  ciclo VARCHAR(10) NOT NULL,
  periodo VARCHAR(5) NOT NULL,
  clave_materia VARCHAR(10) NOT NULL,
  PRIMARY KEY (clave_unica, ciclo, periodo, clave_materia)
);

CREATE TABLE inscripciones (
  clave_unica VARCHAR(10) NOT NULL,
  ciclo VARCHAR(10) NOT NULL,
  periodo VARCHAR(5) NOT NULL,
  clave_carrera VARCHAR(5) NOT NULL,
  clave_materia VARCHAR(10) NOT NULL,
  clave_grupo VARCHAR(10) NOT NULL,
  rpe INT NOT NULL,
  nivel INT NOT NULL,
  PRIMARY KEY (clave_unica, ciclo, periodo, clave_materia, clave_grupo)
);
