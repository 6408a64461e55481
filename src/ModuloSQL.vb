''' <summary>
''' Holds MySQL CREATE TABLE statements as public strings for other code to run; nothing here
''' executes them. producaoarc is keyed by the pair idProducaoarc and Etiqueta, with most numeric
''' columns defaulting to 0 or 1. estoquevendido and producaozpl are keyed by Etiqueta alone.
''' producaozpl pairs each label with its ZPL text in a utf8 table, whereas the other two tables use
''' latin1. No statement uses IF NOT EXISTS, so running one against a database that already has that
''' table raises an error, and the vbNewLine breaks are plain whitespace to MySQL.
''' </summary>
Module ModuloSQL

    '2018-08-01 - Tabela Arc
    Public xSqlProducaoArc As String = "CREATE TABLE  `producaoarc` (" & vbNewLine & _
                                        "  `idProducaoarc` int(10) unsigned NOT NULL AUTO_INCREMENT," & vbNewLine & _
                                        "  `idProducao` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `DataHora` datetime DEFAULT NULL," & vbNewLine & _
                                        "  `Etiqueta` varchar(50) NOT NULL DEFAULT ''," & vbNewLine & _
                                        "  `Quant` int(10) unsigned DEFAULT '1'," & vbNewLine & _
                                        "  `NoLeitura` int(1) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `Temperatura` int(10) unsigned DEFAULT '2'," & vbNewLine & _
                                        "  `SerialLido` varchar(50) DEFAULT NULL," & vbNewLine & _
                                        "  `Conferido` int(1) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `Mercado` varchar(1) DEFAULT '3'," & vbNewLine & _
                                        "  `LeituraBarcode` varchar(255) DEFAULT NULL," & vbNewLine & _
                                        "  `PesoBalanca` double DEFAULT '0'," & vbNewLine & _
                                        "  `RG` varchar(50) DEFAULT NULL," & vbNewLine & _
                                        "  `InputDados` longtext," & vbNewLine & _
                                        "  `Aplicador` int(10) unsigned DEFAULT '1'," & vbNewLine & _
                                        "  `IdOrdemProd` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `QtEmbalagem` double DEFAULT '1'," & vbNewLine & _
                                        "  `IdPallet` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `PalletFechado` int(1) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `idProduto` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `Vendido` int(1) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `IdClientes` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `idLocale` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `Utente` varchar(50) DEFAULT NULL," & vbNewLine & _
                                        "  `idTerminal` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `DataHoraLeitura` datetime DEFAULT NULL," & vbNewLine & _
                                        "  `CodZPL` longtext," & vbNewLine & _
                                        "  `LoteProd` varchar(20) DEFAULT NULL," & vbNewLine & _
                                        "  `VencProd` varchar(20) DEFAULT NULL," & vbNewLine & _
                                        "  `xCodigo` varchar(20) DEFAULT NULL," & vbNewLine & _
                                        "  `xLinhaMecalux` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `VistoMecalux` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                        "  `Processor_ZPL` varchar(30) DEFAULT NULL," & vbNewLine & _
                                        "  PRIMARY KEY (`idProducaoarc`,`Etiqueta`) USING BTREE" & vbNewLine & _
                                        ") ENGINE=InnoDB AUTO_INCREMENT=1 DEFAULT CHARSET=latin1;"

    ''' <summary>
    ''' Sold-stock table with one row per label: Etiqueta is the NOT NULL primary key, so inserting
    ''' a label twice fails on the key. Its Etiqueta is varchar(20), narrower than the varchar(50)
    ''' in producaoarc, so a label longer than 20 characters copied from there is rejected or cut,
    ''' depending on the server's SQL mode. Peso defaults to NULL, unlike the double columns of
    ''' producaoarc, which default to 0 or 1. IdPallet and IdExpedicao default to 0 rather than
    ''' NULL.
    ''' </summary>
    Public xSQLEstoqueVendido As String = "CREATE TABLE  `estoquevendido` (" & vbNewLine & _
                                            "  `Etiqueta` varchar(20) NOT NULL," & vbNewLine & _
                                            "  `IdLocale` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                            "  `idProduto` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                            "  `DataHora` datetime DEFAULT NULL," & vbNewLine & _
                                            "  `Peso` double DEFAULT NULL," & vbNewLine & _
                                            "  `IdPallet` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                            "  `IdExpedicao` int(10) unsigned DEFAULT '0'," & vbNewLine & _
                                            "  PRIMARY KEY (`Etiqueta`)" & vbNewLine & _
                                            ") ENGINE=InnoDB DEFAULT CHARSET=latin1;"


    'Tabela para ZPL
    Public xSQLProducaoZPL As String = "CREATE TABLE  `producaozpl` (" & vbNewLine & _
                                        "  `Etiqueta` varchar(20) NOT NULL," & vbNewLine & _
                                        "  `CodZPL` longtext," & vbNewLine & _
                                        "  PRIMARY KEY (`Etiqueta`)" & vbNewLine & _
                                        ") ENGINE=InnoDB DEFAULT CHARSET=utf8;"


End Module
