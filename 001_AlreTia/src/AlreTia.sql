-- The program's empty database (layout and version 2015.0.0), in plain SQLite DDL:
-- sqlite3 AlreTia.mdb < AlreTia.sql. The file keeps Jet's .mdb name and is read through the
-- OleDb stand-in in stubs/Jet. Column order matters: the code inserts without a column list.
-- The declared types decide the .NET types read back (TINYINT Byte, INT Int32, BIT Boolean,
-- DATETIME DateTime, TEXT String, BLOB Byte()); booleans hold Jet's -1 and 0. Names sort and
-- compare without case, as in Jet.

CREATE TABLE Sistema (
    Codigo TINYINT PRIMARY KEY,
    Nome TEXT,
    Version_Major TEXT,
    Version_Minor TEXT,
    Version_Revision TEXT,
    Developer TEXT,
    Registro TEXT
);

CREATE TABLE Passaporte (
    Codigo TINYINT PRIMARY KEY,
    Passaporte TEXT,
    Lembrete TEXT,
    Email TEXT,
    Code TEXT COLLATE NOCASE,
    Data DATETIME,
    Editar BIT NOT NULL DEFAULT 0
);

CREATE TABLE Contatos (
    Codigo INT PRIMARY KEY,
    Nome TEXT COLLATE NOCASE,
    Tipo TINYINT,
    CNPJCPF TEXT,
    IERG TEXT,
    Categoria INT,
    DataNascimento DATETIME,
    Endereco TEXT,
    Numero TEXT,
    Cidade TEXT,
    Bairro TEXT,
    UF TEXT,
    CEP TEXT,
    Site TEXT,
    Observacoes TEXT,
    Foto BLOB,
    UltimoAcesso DATETIME,
    Acessos INT,
    Favorito BIT NOT NULL DEFAULT 0
);

CREATE TABLE ContatosTelefones (
    Contato INT,
    Item TINYINT,
    Nome TEXT(100) COLLATE NOCASE,
    Telefone TEXT(100),
    Email TEXT,
    Cargo TEXT(50)
);

CREATE TABLE Categorias (
    Codigo INT PRIMARY KEY,
    Descricao TEXT(30) COLLATE NOCASE,
    Cor TINYINT,
    Status BIT
);

CREATE TABLE Backups (
    Data DATETIME,
    Tipo TINYINT,
    Arquivo TEXT,
    Computador TEXT
);

INSERT INTO Sistema VALUES (1, 'AlreTia PRO', '2015', '0', '0', 'SIC', '');
