-- Schema of the logistics module: the tables the entities of modEntities use, and the rows the program needs to start.
SET NAMES utf8mb4;

CREATE TABLE empresa (id INT AUTO_INCREMENT PRIMARY KEY, razonsocial VARCHAR(150), marca VARCHAR(100), condicion_iva VARCHAR(50), cuit VARCHAR(20));
CREATE TABLE localidad (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100));
CREATE TABLE sucursal (id INT AUTO_INCREMENT PRIMARY KEY, empresa_id INT NOT NULL DEFAULT 0, entidad_id INT NOT NULL DEFAULT 0, nro INT NOT NULL DEFAULT 1,
  nombre VARCHAR(100), direccion VARCHAR(200), localidad_id INT NOT NULL DEFAULT 0, latitud DOUBLE NOT NULL DEFAULT 0, longitud DOUBLE NOT NULL DEFAULT 0);
CREATE TABLE usuario (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100), apellido VARCHAR(100), login VARCHAR(50), activo TINYINT(1) NOT NULL DEFAULT 1,
  superusuario TINYINT(1) NOT NULL DEFAULT 0, sucursal_id INT NOT NULL DEFAULT 0, roles VARCHAR(200) NOT NULL DEFAULT '');
CREATE TABLE usuario_permiso (id INT AUTO_INCREMENT PRIMARY KEY, usuario_id INT NOT NULL, permiso VARCHAR(100) NOT NULL);
CREATE TABLE permiso (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100) NOT NULL UNIQUE, descripcion TEXT, grupo VARCHAR(100));
CREATE TABLE parametro (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100) NOT NULL, valor TEXT, descripcion TEXT, acceso INT NOT NULL DEFAULT 0,
  grupos VARCHAR(100), sucursal_id INT NOT NULL DEFAULT 0, UNIQUE KEY (nombre, sucursal_id));

-- Area sections: each area adds its tables below its own heading.
-- == zonas ==

-- == hoja de ruta ==

-- == liquidacion ==

-- == ventas ==

-- == vehiculos ==

-- == equipos ==

-- == ordenes ==

-- == presupuestos ==

-- == tramites y mapas ==

-- == comunicaciones ==

-- == start rows ==
INSERT INTO empresa (id, razonsocial, marca, condicion_iva, cuit) VALUES (1, 'Empresa de prueba S.A.', 'Prueba', 'RESPONSABLE INSCRIPTO', '30-00000000-0');
INSERT INTO localidad (id, nombre) VALUES (1, 'Córdoba');
INSERT INTO sucursal (id, empresa_id, entidad_id, nro, nombre, direccion, localidad_id, latitud, longitud) VALUES (1, 1, 0, 1, 'Casa central', 'Av. Colón 100', 1, -31.4135, -64.1811);
INSERT INTO usuario (id, nombre, apellido, login, activo, superusuario, sucursal_id, roles) VALUES (1, 'Admin', 'Sistema', 'admin', 1, 1, 1, 'ADMINISTRADOR');
