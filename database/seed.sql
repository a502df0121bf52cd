-- Rows the product ships with its database, which jobs read and no screen of the programs writes.
-- Loaded after schema.sql by scripts/db-up.sh; each row goes in only when its key is not there yet,
-- so the file can be loaded again and a row the user changed stays as the user left it.

-- CampoEtiqueta: the fields a label layout can hold (GARTATOR Parâmetros\Etiqueta de Material).

-- CampoRelatorioVariavel: the fields of each document kind (GARTATOR Parâmetros\Formulários).

-- ParametrosRelatorio: the reports' settings that the reports read.
-- Report 26, Relatórios\Histórico de Requisição (003 clrRelHistoricoRequisicao): it reads this row's
-- heading and file name ("Relatório não cadastrado !" without the row), sets its own (the values
-- below) while it prints and then writes back the ones it read, so a run stopped halfway leaves the
-- row as shipped.
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, dsCabecalho1, dsNomeArquivo)
VALUES (26, 'Histórico de Requisição', 'HISTÓRICO DE REQUISIÇÕES', 'Rela70.REL')
ON CONFLICT (cdRelatorio) DO NOTHING;
