-- Esquema y datos de ejemplo de la base de datos de Secciones.
CREATE TABLE SeccionesObjetos (codigo INTEGER, codigo_o_descripcion TEXT, Nombre TEXT, colorfondo TEXT, posicion INTEGER, SIGUE INTEGER);
-- Solo las secciones vivas: las eliminadas salen del panel y vuelven al recuperarlas
CREATE VIEW Secciones AS SELECT * FROM SeccionesObjetos WHERE SIGUE = 1;
INSERT INTO SeccionesObjetos VALUES (1, '1', 'Bebidas', '-16744193', 1, 1);
INSERT INTO SeccionesObjetos VALUES (2, '2', 'Comidas', '-32768', 2, 1);
INSERT INTO SeccionesObjetos VALUES (3, '3', 'Postres', '-8323200', 3, 1);
-- Destino de la migración (aquí en el mismo fichero)
CREATE TABLE SeccionesMigracion (codigo INTEGER, codigo_o_descripcion TEXT, Nombre TEXT, colorfondo TEXT, posicion INTEGER, SIGUE INTEGER);
CREATE TABLE Configuracion (Tabla TEXT, AnadirSeccion INTEGER, EliminarSeccion INTEGER, limitenew INTEGER, ItemsPantalla BIT, Codigo_pantalla TEXT);
INSERT INTO Configuracion VALUES ('General', -1, -1, NULL, NULL, NULL);
INSERT INTO Configuracion VALUES ('Secciones', NULL, NULL, NULL, 1, 'Secciones');
CREATE TABLE General (Arbol TEXT);
INSERT INTO General VALUES ('CENTRO');
CREATE TABLE Monetario (Arbol TEXT, Moneda TEXT, Decimales INTEGER);
INSERT INTO Monetario VALUES ('CENTROCENTRO', 'Euro', 2);
CREATE TABLE Migracion (TipoMigracion TEXT, TablaSecciones TEXT);
INSERT INTO Migracion VALUES ('', 'SeccionesMigracion');
-- Licencia del centro: no se incluye ninguna
CREATE TABLE Licencias (Arbol TEXT, TipoLic TEXT, FechaInicio DATETIME, FechaFin DATETIME);
CREATE TABLE Colores (Indice INTEGER, ColorFondo INTEGER, ColorMarcoBoton INTEGER, ColorFoco INTEGER, ColorTextBox INTEGER);
INSERT INTO Colores VALUES (0, -13619152, -16777216, -256, -1);
INSERT INTO Colores VALUES (1, -14730657, -16776961, -32, -657931);
INSERT INTO Colores VALUES (2, -14791381, -1, -16711681, -2302756);
CREATE TABLE ColoresFormulario (Arbol TEXT, Formulario TEXT, Indice INTEGER);
CREATE TABLE Restricciones (Formulario TEXT, Modificar INTEGER);
CREATE TABLE Traducciones (Idioma TEXT, Texto TEXT, Traduccion TEXT);
INSERT INTO Traducciones VALUES ('en', 'Secciones', 'Sections');
INSERT INTO Traducciones VALUES ('en', 'Nuevo', 'New');
INSERT INTO Traducciones VALUES ('en', 'Buscar', 'Search');
INSERT INTO Traducciones VALUES ('en', 'Eliminar', 'Delete');
INSERT INTO Traducciones VALUES ('en', 'Recuperar', 'Recover');
INSERT INTO Traducciones VALUES ('en', 'Nombre', 'Name');
INSERT INTO Traducciones VALUES ('en', 'Código', 'Code');
INSERT INTO Traducciones VALUES ('en', 'Aceptar', 'OK');
INSERT INTO Traducciones VALUES ('en', 'Cancelar', 'Cancel');
INSERT INTO Traducciones VALUES ('en', 'Salir', 'Exit');
