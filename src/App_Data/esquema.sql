-- Esquema de la base de datos del servicio de envio de correo
CREATE TABLE IF NOT EXISTS contacto (
    id serial PRIMARY KEY,
    nombre text,
    email text,
    asunto text,
    pagina_origen text,
    comentarios text,
    acepto text,
    fecha timestamp NOT NULL DEFAULT now()
);

CREATE TABLE IF NOT EXISTS comunidad_medica (
    id serial PRIMARY KEY,
    nombre text,
    apellido_paterno text,
    apellido_materno text,
    especialidad text,
    cedula text,
    cedula_esp text,
    cedula_subesp text,
    domicilio_tipo text,
    direccion text,
    colonia text,
    cpostal text,
    ciudad text,
    estado text,
    pais text,
    telefono text,
    fax text,
    email text,
    recibir_informacion text,
    fecha timestamp NOT NULL DEFAULT now()
);
