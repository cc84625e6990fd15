-- The tables and columns of the attendance database that both drivers read and write.
CREATE TABLE funcionarios (
    id INTEGER PRIMARY KEY,
    nome TEXT,
    n_pis TEXT,
    n_identificador TEXT,
    invisivel INTEGER NOT NULL DEFAULT 0
);

CREATE TABLE funcionarios_digitais (
    id INTEGER PRIMARY KEY,
    funcionario_id INTEGER NOT NULL REFERENCES funcionarios (id),
    template BLOB,
    dedo INTEGER,
    template_codigo TEXT,
    tipo_biometria INTEGER
);
