-- Sample rows for the example host (run after db/schema.sql): company 01 with branches 1 and 2;
-- person types 01 (Empregado) and 02 (Aprendiz); employees 1001 to 1005, number 1001 held in both
-- branches, 1004 dismissed; candidate 2001 approved in selection process PS01; a job and a department.
INSERT INTO FILIAL VALUES ('01', 1, 'Matriz Sao Paulo'), ('01', 2, 'Filial Recife');
INSERT INTO TIPO_PESSOA VALUES ('01', 'Empregado', 1, 1, 'A'), ('02', 'Aprendiz', 1, 1, 'A');
INSERT INTO MATRICULA_EXTERNA VALUES
 ('01', 1, 'A', 0, 1001, 11, 'MARIANA OLIVEIRA SANTOS', 1, '1', NULL),
 ('01', 2, 'A', 0, 1001, 12, 'RAFAEL PEREIRA ALVES', 2, '1', NULL),
 ('01', 1, 'A', 0, 1002, 13, 'JULIANA FERREIRA GOMES', 1, '1', NULL),
 ('01', 2, 'A', 0, 1003, 14, 'LUCAS RIBEIRO CARVALHO', 2, '1', NULL),
 ('01', 1, 'A', 0, 1004, 15, 'PATRICIA MENDES ARAUJO', 1, '3', NULL),
 ('01', 1, 'A', 0, 1005, 16, 'THIAGO BARBOSA MARTINS', 1, '1', NULL),
 ('01', 1, 'A', 1, 2001, 17, 'BEATRIZ CARDOSO LOPES', 1, '1', NULL);
INSERT INTO PESSOA_PESS VALUES (11, '01', 'MARIANA'), (12, '01', 'RAFAEL'), (13, '01', 'JULIANA'),
 (14, '02', 'LUCAS'), (15, '01', 'PATRICIA'), (16, '02', 'THIAGO'), (17, '01', 'BEATRIZ');
INSERT INTO PESSOA_FUNC VALUES (11, 'D01', '2018-03-05'), (12, 'D01', '2019-08-12'), (13, 'D01', '2021-01-18'),
 (14, 'D01', '2023-07-03'), (15, 'D01', '2017-05-22'), (16, 'D01', '2024-02-01');
INSERT INTO PESSOA_FIS_FUNC VALUES (11, 'C01', NULL), (12, 'C01', NULL), (13, 'C01', NULL),
 (14, 'C01', NULL), (15, 'C01', '2022-11-30'), (16, 'C01', NULL);
INSERT INTO PESSOA_FISICA VALUES (11, '12345678909'), (13, '98765432100');
INSERT INTO PESSOA_CANDIDATO VALUES (17, 'PS01', '2025-03-10');
INSERT INTO RES_PROC_SELETIVO VALUES ('01', 'PS01', 'Selecao de analistas 2025', 0);
INSERT INTO EMPRESA_DESCRITOR VALUES ('01', '01', '01');
INSERT INTO CES_CARGO VALUES ('01', 'C01', 'Analista de Recursos Humanos', 0);
INSERT INTO LOTACAO VALUES ('01', 'D01', 'Departamento Pessoal', 0);
