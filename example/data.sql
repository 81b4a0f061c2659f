-- Sample data for the example: three partners, each with documents in more than one node.
INSERT INTO dbo.applikationsdaten VALUES ('ColdGui', 'COLDSYS', 'colduser', 'coldpw');
INSERT INTO dbo.partner VALUES (1001, 'Zürcher Bank'), (1002, 'Alpha Broker'), (1003, 'Mittelland AG');
INSERT INTO dbo.struktur VALUES (1, 1001, NULL, 'Börsenabrechnungen'), (2, 1001, 1, 'Kauf'), (3, 1001, 1, 'Verkauf'),
    (4, 1002, NULL, 'Börsenabrechnungen'), (5, 1002, 4, 'Kauf'), (6, 1002, NULL, 'Korrespondenz'),
    (7, 1003, NULL, 'Abrechnungen'), (8, 1003, NULL, 'Verträge');
INSERT INTO dbo.dokument VALUES
    (1, 1001, 2, 'Kauf_Nestle.pdf', 'Abrechnung', 'Kundenoutput Börse', NULL),
    (2, 1001, 3, 'Verkauf_ABB.pdf', 'Abrechnung', NULL, NULL),
    (3, 1001, 2, 'Uebersicht.txt', 'Office', NULL, convert_to('Übersicht der Käufe 2026', 'UTF8')),
    (4, 1002, 5, 'Kauf_UBS.pdf', 'Abrechnung', 'Kundenoutput Börse', NULL),
    (5, 1002, 6, 'Brief.txt', 'Office', NULL, convert_to('Sehr geehrte Damen und Herren', 'UTF8')),
    (6, 1003, 7, 'Abrechnung_Q1.pdf', 'Abrechnung', 'Kundenoutput Börse', NULL),
    (7, 1003, 8, 'Vertrag.txt', 'Office', NULL, convert_to('Vertrag', 'UTF8'));
INSERT INTO dbo.colddokument VALUES (1, 0, 'SCA0000120260105093000123'), (2, 0, '20260210101500'),
    (3, 0, 'Office'), (4, 0, '20260302141500'), (5, 0, 'Office'), (6, 0, '20260401080000'), (7, 0, 'Office');
