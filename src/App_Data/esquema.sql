-- Schema and catalogue rows of the clinic's database. BaseDatos runs this file once, when the
-- database file named by the "baseDatos" setting of web.config does not exist yet.
-- Dates are stored as text: yyyy-MM-dd, and yyyy-MM-dd HH:mm:ss for moments.

CREATE TABLE nacionalidad (idnacionalidad INTEGER PRIMARY KEY, nombre TEXT NOT NULL);
CREATE TABLE profesion (idprofesion INTEGER PRIMARY KEY, nombre TEXT NOT NULL);
CREATE TABLE doctor (iddoctor INTEGER PRIMARY KEY, nombre TEXT NOT NULL);
CREATE TABLE empresa (idempresa INTEGER PRIMARY KEY, nombre TEXT NOT NULL);

CREATE TABLE paciente (
    idpaciente INTEGER PRIMARY KEY AUTOINCREMENT,
    nombre TEXT NOT NULL,
    apellido TEXT NOT NULL,
    estado TEXT,
    direccion TEXT,
    telefono TEXT,
    edad TEXT,
    fechanacimiento TEXT NOT NULL,
    ocupacion TEXT,
    idnacionalidad INTEGER NOT NULL REFERENCES nacionalidad,
    datosextras TEXT,
    correo TEXT,
    nhijos TEXT,
    operaciones TEXT,
    recomendado TEXT,
    genero TEXT,
    foto TEXT,
    idempresa INTEGER NOT NULL REFERENCES empresa,
    alergias TEXT,
    fechacreacion TEXT NOT NULL
);

-- An appointment (fecha). It waits for a consultation until it has a prescription (fechareceta),
-- then waits to be dispensed until fechadespacho is set.
CREATE TABLE consulta (
    idconsulta INTEGER PRIMARY KEY AUTOINCREMENT,
    idpaciente INTEGER NOT NULL REFERENCES paciente ON DELETE CASCADE,
    iddoctor INTEGER NOT NULL REFERENCES doctor,
    fecha TEXT NOT NULL,
    idusuario INTEGER,
    fechareceta TEXT,
    proximaconsulta TEXT,
    fechadespacho TEXT
);

INSERT INTO nacionalidad VALUES (1, 'Guatemalteca'), (2, 'Salvadoreña'), (3, 'Hondureña'),
    (4, 'Nicaragüense'), (5, 'Costarricense'), (6, 'Mexicana');
INSERT INTO profesion (nombre) VALUES ('Abogado'), ('Agricultor'), ('Albañil'), ('Comerciante'),
    ('Contador'), ('Enfermera'), ('Estudiante'), ('Ingeniero'), ('Maestro'), ('Mecánico'),
    ('Secretaria'), ('Ama de casa');
INSERT INTO doctor VALUES (1, 'Dra. Ana Morales'), (2, 'Dr. Luis Herrera');
INSERT INTO empresa VALUES (1, 'Clínica Demo');

-- Consultation catalogues. The page shows a treatment's or medicine's name and sends it back as
-- its id, so names are unique.
CREATE TABLE sintoma (idsintoma INTEGER PRIMARY KEY, nombre TEXT NOT NULL);
CREATE TABLE tratamiento (idtratamiento INTEGER PRIMARY KEY, nombre TEXT NOT NULL UNIQUE);
CREATE TABLE medicina (idmedicina INTEGER PRIMARY KEY, nombre TEXT NOT NULL UNIQUE, existencia INTEGER NOT NULL CHECK (existencia >= 0));

-- The lines of a prescription (a consulta with fechareceta); cantidad is what was dispensed.
CREATE TABLE recetasintoma (
    idconsulta INTEGER NOT NULL REFERENCES consulta ON DELETE CASCADE,
    idsintoma INTEGER NOT NULL REFERENCES sintoma,
    observaciones TEXT
);
CREATE TABLE recetatratamiento (
    idconsulta INTEGER NOT NULL REFERENCES consulta ON DELETE CASCADE,
    idtratamiento INTEGER NOT NULL REFERENCES tratamiento,
    observaciones TEXT
);
CREATE TABLE recetamedicina (
    idconsulta INTEGER NOT NULL REFERENCES consulta ON DELETE CASCADE,
    idmedicina INTEGER NOT NULL REFERENCES medicina,
    observaciones TEXT,
    cantidad INTEGER
);

INSERT INTO sintoma (nombre) VALUES ('Fiebre'), ('Tos'), ('Dolor de cabeza'), ('Dolor de garganta'),
    ('Náuseas'), ('Mareo'), ('Dolor abdominal'), ('Congestión nasal');
INSERT INTO tratamiento (nombre) VALUES ('Reposo en cama'), ('Dieta blanda'), ('Hidratación oral'),
    ('Compresas frías'), ('Nebulizaciones'), ('Curación de herida');
INSERT INTO medicina (nombre, existencia) VALUES ('Acetaminofén 500 mg', 100), ('Amoxicilina 500 mg', 50),
    ('Ibuprofeno 400 mg', 80), ('Loratadina 10 mg', 30), ('Omeprazol 20 mg', 40), ('Salbutamol inhalador', 0);
