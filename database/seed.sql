-- Rows the product ships with its database, which jobs read and no screen of the programs writes.
-- Loaded after schema.sql by scripts/db-up.sh; each row goes in only when its key is not there yet,
-- so the file can be loaded again and a row the user changed stays as the user left it.

-- CampoEtiqueta: the fields a label layout can hold (GARTATOR Parâmetros\Etiqueta de Material).
-- One a column of the label's selection (CMINFORM clrRelatorioMaterialEtiqueta.funMontaSQLCadastro), named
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
-- Printing by layout (CM.Comum.modRELATVAR) fills each placed field from the column of the document
-- (its header) or of each item that dsIdentificacaoCampo names, or from an internal field
-- (modCMFD.funFDCamposInternos); item fields repeat (idRepeticao 'S'). Kind Q, label layouts, takes
-- its fields from CampoEtiqueta.
-- R Requisição: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('R', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('R', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('R', 3, 'Número da Requisição', 'Requisição', 'A', 15, 0, 'N', 'nrRequisicao', 'N'),
('R', 4, 'Data da Requisição', 'Data da Requisição', 'D', 10, 0, 'N', 'dtRequisicao', 'N'),
('R', 5, 'Código do Requisitante', 'Requisitante', 'N', 6, 0, 'N', 'cdLocalReduzido', 'N'),
('R', 6, 'Nome do Requisitante', 'Nome do Requisitante', 'A', 50, 0, 'N', 'dsLocalizacao', 'N'),
('R', 7, 'Código do Projeto', 'Projeto', 'N', 6, 0, 'N', 'cdProjeto', 'N'),
('R', 8, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('R', 9, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('R', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('R', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('R', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('R', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('R', 25, 'Quantidade Requisitada', 'Quantidade Requisitada', 'N', 12, 2, 'N', 'qtdeRequisitada', 'S'),
('R', 26, 'Quantidade Entregue', 'Quantidade Entregue', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('R', 27, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('R', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('R', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('R', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('R', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- E Recibo de Entrega: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('E', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('E', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('E', 3, 'Número do Recibo', 'Recibo', 'A', 20, 0, 'N', 'nrRecibo', 'N'),
('E', 4, 'Número da Requisição', 'Requisição', 'A', 15, 0, 'N', 'nrRequisicao', 'N'),
('E', 5, 'Data da Entrega', 'Data da Entrega', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('E', 6, 'Código do Requisitante', 'Requisitante', 'N', 6, 0, 'N', 'cdOrgaoReduzido', 'N'),
('E', 7, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('E', 8, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('E', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('E', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('E', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('E', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('E', 25, 'Quantidade Requisitada', 'Quantidade Requisitada', 'N', 12, 2, 'N', 'qtdeRequisitada', 'S'),
('E', 26, 'Quantidade Entregue', 'Quantidade Entregue', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('E', 27, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('E', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('E', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('E', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('E', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- D Devolução de Requisição: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('D', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('D', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('D', 3, 'Número da Devolução', 'Devolução', 'A', 20, 0, 'N', 'nrDocumento', 'N'),
('D', 4, 'Data da Devolução', 'Data da Devolução', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('D', 5, 'Código do Requisitante', 'Requisitante', 'N', 6, 0, 'N', 'cdOrgaoReduzido', 'N'),
('D', 6, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('D', 7, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('D', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('D', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('D', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('D', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('D', 25, 'Quantidade Devolvida', 'Quantidade Devolvida', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('D', 26, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('D', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('D', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('D', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('D', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- N Devolução da Nota: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('N', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('N', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('N', 3, 'Número da Devolução', 'Devolução', 'A', 20, 0, 'N', 'nrDocumento', 'N'),
('N', 4, 'Data da Devolução', 'Data da Devolução', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('N', 5, 'Código do Fornecedor', 'Fornecedor', 'N', 8, 0, 'N', 'cdFornecedor', 'N'),
('N', 6, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('N', 7, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('N', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('N', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('N', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('N', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('N', 25, 'Número da Nota Fiscal', 'Nota Fiscal', 'A', 20, 0, 'N', 'nrNota', 'S'),
('N', 26, 'Quantidade Devolvida', 'Quantidade Devolvida', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('N', 27, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('N', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('N', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('N', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('N', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- T Transferência de Almoxarifado: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('T', 1, 'Código do Almoxarifado de Origem', 'Almoxarifado de Origem', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('T', 2, 'Descrição do Almoxarifado de Origem', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('T', 3, 'Número da Transferência', 'Transferência', 'A', 20, 0, 'N', 'nrDocumento', 'N'),
('T', 4, 'Data da Transferência', 'Data da Transferência', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('T', 5, 'Código do Almoxarifado de Destino', 'Almoxarifado de Destino', 'N', 4, 0, 'N', 'cdAlmoxarifadoDestino', 'N'),
('T', 6, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('T', 7, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('T', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('T', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('T', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('T', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('T', 25, 'Quantidade Transferida', 'Quantidade Transferida', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('T', 26, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('T', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('T', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('T', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('T', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- P Pedido de Compra: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('P', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('P', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('P', 3, 'Número do Pedido', 'Pedido', 'A', 15, 0, 'N', 'nrPedido', 'N'),
('P', 4, 'Data do Pedido', 'Data do Pedido', 'D', 10, 0, 'N', 'dtPedido', 'N'),
('P', 5, 'Número do Processo', 'Processo', 'N', 8, 0, 'N', 'nrProcesso', 'N'),
('P', 6, 'Ano do Processo', 'Ano do Processo', 'N', 4, 0, 'N', 'dtAnoProcesso', 'N'),
('P', 7, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('P', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('P', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('P', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('P', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('P', 25, 'Código do Requisitante', 'Requisitante', 'N', 6, 0, 'N', 'cdLocalReduzido', 'S'),
('P', 26, 'Número da Requisição', 'Requisição', 'A', 15, 0, 'N', 'nrRequisicao', 'S'),
('P', 27, 'Quantidade Pedida', 'Quantidade Pedida', 'N', 12, 2, 'N', 'qtdePedida', 'S'),
('P', 28, 'Quantidade Recebida', 'Quantidade Recebida', 'N', 12, 2, 'N', 'qtdeRecebida', 'S'),
('P', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('P', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('P', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('P', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- A Acerto do Inventário: the header (modRELATVAR.SelecionaDocumentos, with the items' count and value), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('A', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('A', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('A', 3, 'Número do Acerto', 'Acerto', 'A', 10, 0, 'N', 'nrDocumento', 'N'),
('A', 4, 'Data do Acerto', 'Data do Acerto', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('A', 5, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('A', 6, 'Valor Total do Documento', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalDocumento', 'N'),
('A', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('A', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('A', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('A', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('A', 25, 'Quantidade de Entrada', 'Quantidade de Entrada', 'N', 12, 2, 'N', 'qtdeEntrada', 'S'),
('A', 26, 'Quantidade de Saída', 'Quantidade de Saída', 'N', 12, 2, 'N', 'qtdeSaida', 'S'),
('A', 27, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('A', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('A', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('A', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('A', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- O Nota de Recebimento: the header (the nota, NotaFiscal, as modCMFD.SQL_CABECALHO_NOTA_RECEBIMENTO gives it, with the items' count), the items (idRepeticao 'S'), the internal fields.
INSERT INTO CampoRelatorioVariavel (tpRelatorio, nrCampoBoletim, dsLabelTela, dsLabelRelatorio, tpCampo, vlTamanhoCampo, vlDecimaisCampo, idConsistencia, dsIdentificacaoCampo, idRepeticao) VALUES
('O', 1, 'Código do Almoxarifado', 'Almoxarifado', 'N', 4, 0, 'N', 'cdAlmoxarifado', 'N'),
('O', 2, 'Descrição do Almoxarifado', 'Descrição do Almoxarifado', 'A', 50, 0, 'N', 'dsAlmoxarifado', 'N'),
('O', 3, 'Número da Nota Fiscal', 'Nota Fiscal', 'A', 20, 0, 'N', 'nrNota', 'N'),
('O', 4, 'Data do Recebimento', 'Data do Recebimento', 'D', 10, 0, 'N', 'dtMovimento', 'N'),
('O', 5, 'Código do Fornecedor', 'Fornecedor', 'N', 8, 0, 'N', 'cdFornecedor', 'N'),
('O', 6, 'Quantidade de Itens', 'Quantidade de Itens', 'N', 4, 0, 'N', 'qtdeItens', 'N'),
('O', 7, 'Valor Total da Nota', 'Valor Total', 'N', 14, 2, 'N', 'vlTotalNota', 'N'),
('O', 8, 'Série da Nota Fiscal', 'Série', 'A', 10, 0, 'N', 'nrSerie', 'N'),
('O', 9, 'Ordem de Entrada da Nota', 'Ordem', 'N', 6, 0, 'N', 'nrOrdemNota', 'N'),
('O', 10, 'Data de Emissão da Nota Fiscal', 'Emissão da Nota', 'D', 10, 0, 'N', 'dtEmissao', 'N'),
('O', 11, 'Valor Total dos Produtos', 'Valor dos Produtos', 'N', 14, 2, 'N', 'vlTotalProduto', 'N'),
('O', 21, 'Número do Item', 'Item', 'N', 3, 0, 'N', 'nrItem', 'S'),
('O', 22, 'Código do Material', 'Material', 'N', 8, 0, 'N', 'cdMaterial', 'S'),
('O', 23, 'Descrição do Material', 'Descrição do Material', 'A', 50, 0, 'N', 'dsMaterial', 'S'),
('O', 24, 'Unidade de Medida', 'Unidade', 'A', 6, 0, 'N', 'sgUnidadeMedida', 'S'),
('O', 25, 'Quantidade Recebida', 'Quantidade Recebida', 'N', 12, 2, 'N', 'qtdeMaterial', 'S'),
('O', 26, 'Custo Unitário', 'Custo Unitário', 'N', 14, 4, 'N', 'vlCustoItem', 'S'),
('O', 41, 'Nome da Entidade', 'Entidade', 'A', 60, 0, 'N', 'NomeCliente', 'N'),
('O', 42, 'Nome do Usuário', 'Usuário', 'A', 30, 0, 'N', 'nmUsuario', 'N'),
('O', 43, 'Data de Emissão', 'Data de Emissão', 'D', 10, 0, 'N', 'DataAtual', 'N'),
('O', 44, 'Hora de Emissão', 'Hora de Emissão', 'A', 8, 0, 'N', 'HoraAtual', 'N')
ON CONFLICT (tpRelatorio, nrCampoBoletim) DO NOTHING;

-- ParametrosRelatorio: the reports' settings that the reports read.
-- Report 26, Relatórios\Histórico de Requisição (CMINFORM clrRelHistoricoRequisicao): it reads this row's
-- heading and file name ("Relatório não cadastrado !" without the row), sets its own (the values
-- below) while it prints and then writes back the ones it read, so a run stopped halfway leaves the
-- row as shipped.
INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, dsCabecalho1, dsNomeArquivo)
VALUES (26, 'Histórico de Requisição', 'HISTÓRICO DE REQUISIÇÕES', 'Rela70.REL')
ON CONFLICT (cdRelatorio) DO NOTHING;
