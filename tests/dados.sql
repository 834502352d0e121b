-- Rows of the tests: company 01 with branches 1 and 2, company 02 with one branch; person types 01
-- and 02; employees (number 100 held in both branches of 01, 103 dismissed); candidates 500 (approved
-- in PS1) and 501; a user RESTRITO granted type 01 and 02 and branch 2 x department L1.
INSERT INTO FILIAL VALUES ('01', 1, 'Matriz'), ('01', 2, 'Filial Sul'), ('02', 1, 'Outra Matriz');
INSERT INTO TIPO_PESSOA VALUES ('01', 'Empregado', 1, 1, 'A'), ('02', 'Estagiario', 1, 1, 'A');
INSERT INTO MATRICULA_EXTERNA VALUES
 ('01', 1, 'A', 0, 100, 1, 'ANA SILVA', 1, '1', 'R1'),
 ('01', 1, 'A', 0, 101, 2, 'BRUNO COSTA', 1, '1', NULL),
 ('01', 2, 'A', 0, 102, 3, 'CARLA DIAS', 2, '1', NULL),
 ('01', 1, 'A', 0, 103, 4, 'DANIEL SILVA', 1, '3', NULL),
 ('01', 2, 'A', 0, 100, 5, 'EDUARDO LIMA', 2, '1', NULL),
 ('01', 1, 'A', 0, 104, 6, 'FABIO NUNES', 1, '1', NULL),
 ('01', 1, 'A', 1, 500, 7, 'GABRIELA ROCHA', 1, '1', NULL),
 ('01', 1, 'A', 1, 501, 8, 'HELENA MOURA', 1, '1', NULL),
 ('02', 1, 'A', 0, 100, 9, 'IVO PRADO', 1, '1', NULL);
INSERT INTO PESSOA_PESS VALUES (1, '01', 'ANA'), (2, '01', 'BRUNO'), (3, '02', 'CARLA'), (4, '01', 'DANI'),
 (5, '01', 'EDU'), (6, '02', 'FABIO'), (7, '01', 'GABI'), (8, '01', 'LENA'), (9, '01', 'IVO');
INSERT INTO PESSOA_FUNC VALUES (1, 'L1', '2020-01-10'), (2, 'L2', '2021-05-01'), (3, 'L1', '2022-03-15'),
 (4, 'L2', '2019-07-01'), (5, 'L2', '2020-01-10'), (6, 'L1', '2023-02-01'), (9, 'L1', '2020-01-10');
INSERT INTO PESSOA_FIS_FUNC VALUES (1, '1', NULL), (2, '2', NULL), (3, '1', NULL), (4, '1', '2023-06-30'),
 (5, '2', NULL), (6, '2', NULL), (9, '1', NULL);
INSERT INTO PESSOA_FISICA VALUES (1, '11111111111'), (2, '22222222222');
INSERT INTO PESSOA_CANDIDATO VALUES (7, 'PS1', '2024-02-01'), (8, 'PS1', NULL);
INSERT INTO EMPRESA_DESCRITOR VALUES ('01', '01', '01');
INSERT INTO CES_CARGO VALUES ('01', '1', 'Analista', 0), ('01', '2', 'Gerente', 0);
INSERT INTO LOTACAO VALUES ('01', 'L1', 'Vendas', 0), ('01', 'L2', 'Financeiro', 0);
INSERT INTO RES_PROC_SELETIVO VALUES ('01', 'PS1', 'Processo 2024', 0);
INSERT INTO PARAMETRO_GLOBAL VALUES (6, ''), (38, '2');
INSERT INTO PARAMETRO_EMPRESA VALUES ('01', 609, '01');
INSERT INTO SIS_USUARIO_PERFIL VALUES ('RESTRITO', 'P1');
INSERT INTO SIS_PERFIL_TIPOPESSOA VALUES ('P1', '01'), ('P1', '02');
INSERT INTO SIS_PERFIL_LOTACAO VALUES ('P1', '01', 2, 'L1');
