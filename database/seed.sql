-- Rows the product ships with its database, which jobs read and no screen of the programs writes.
-- Loaded after schema.sql by scripts/db-up.sh; each row goes in only when its key is not there yet,
-- so the file can be loaded again and a row the user changed stays as the user left it.

-- CampoEtiqueta: the fields a label layout can hold (GARTATOR Parâmetros\Etiqueta de Material).
-- One a column of the label's selection (003 clrRelatorioMaterialEtiqueta.funMontaSQLCadastro), named
-- by dsIdentificacaoCampo: those both selections give, those only the nota fiscal's gives (the ones
-- GARTATOR leaves out of a label not from notas), and NomeCliente, the entity's name, which
-- funConteudoCampo fills itself. tpCampo A text, N number, D date; vlTamanhoCampo the characters
-- the field takes on the label; idConsistencia N: the screen asks for no description instead.
-- The typed text (9999, Conteúdo Informado) is no row: the screens add it to the list themselves.
INSERT INTO CampoEtiqueta (nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo) VALUES
  (1, 'Código do Material', 'Código do Material', 'N', 6, 0, 'N', 'cdMaterial'),
  (2, 'Descrição Abreviada do Material', 'Descrição Abreviada do Material', 'A', 60, 0, 'N', 'daMaterial'),
  (3, 'Descrição do Material', 'Descrição do Material', 'A', 500, 0, 'N', 'dsMaterial'),
  (4, 'Sigla da Unidade de Medida', 'Sigla da Unidade de Medida', 'A', 6, 0, 'N', 'sgUnidadeMedida'),
  (5, 'Unidade de Medida', 'Unidade de Medida', 'A', 40, 0, 'N', 'dsUnidadeMedida'),
  (6, 'Código do Almoxarifado', 'Código do Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado'),
  (7, 'Almoxarifado', 'Almoxarifado', 'A', 60, 0, 'N', 'dsAlmoxarifado'),
  (8, 'Código do Fornecedor', 'Código do Fornecedor', 'N', 5, 0, 'N', 'cdFornecedor'),
  (9, 'Fornecedor', 'Fornecedor', 'A', 100, 0, 'N', 'nmFornecedor'),
  (10, 'Nome Fantasia do Fornecedor', 'Nome Fantasia do Fornecedor', 'A', 100, 0, 'N', 'nmFantasia'),
  (11, 'Número da Nota Fiscal', 'Número da Nota Fiscal', 'A', 15, 0, 'N', 'nrNota'),
  (12, 'Série da Nota Fiscal', 'Série da Nota Fiscal', 'A', 5, 0, 'N', 'nrSerie'),
  (13, 'Data de Emissão da Nota Fiscal', 'Data de Emissão da Nota Fiscal', 'D', 10, 0, 'N', 'dtEmissao'),
  (14, 'Quantidade Comprada', 'Quantidade Comprada', 'N', 10, 0, 'N', 'qtdeComprada'),
  (15, 'Preço Unitário', 'Preço Unitário', 'N', 13, 2, 'N', 'vlCustoItem'),
  (16, 'Valor Total do Material', 'Valor Total do Material', 'N', 13, 2, 'N', 'vlTotalMaterial'),
  (17, 'Nome da Entidade', 'Nome da Entidade', 'A', 60, 0, 'N', 'NomeCliente')
ON CONFLICT (nrCampoBoletim) DO NOTHING;

-- CampoRelatorioVariavel: the fields of each document kind (GARTATOR Parâmetros\Formulários).

-- ParametrosRelatorio: the reports' settings that the reports read.
-- Report 26, Relatórios\Histórico de Requisição (003 clrRelHistoricoRequisicao): it reads this row's
-- heading and file name ("Relatório não cadastrado !" without the row), sets its own (the values
-- below) while it prints and then writes back the ones it read, so a run stopped halfway leaves the
-- row as shipped.
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, dsCabecalho1, dsNomeArquivo)
VALUES (26, 'Histórico de Requisição', 'HISTÓRICO DE REQUISIÇÕES', 'Rela70.REL')
ON CONFLICT (cdRelatorio) DO NOTHING;
