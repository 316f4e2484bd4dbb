-- The tropical library: a few feeds of warm climates. The compositions are made up for the
-- program, not taken from any published feed table. A feed library of SRNS as plain SQL text.
-- install-feed-libraries.sh turns it into the SQLite file "CNCPS Tropical Feed Library.mdb" in
-- the Feed Library folder under the user's Documents, where the program's OLE DB stand-in
-- (stubs/OleDb.vb) opens it; FeedLibrary.table makes its table first.
BEGIN TRANSACTION;
-- Columns in the same order as in CNCPS Feed Library.sql.
INSERT INTO FeedLibrary ([Feed Name], [Read Only], [Category], [IFN], [Cost ($/Ton)], [Forage (%DM)], [DM (%AF)], [NDF (%DM)], [Lignin (%NDF)], [CP (%DM)], [Starch (%NSC)], [Fat (%DM)], [Ash (%DM)], [eNDF (%NDF)], [Sol-P (%CP)], [NPN (%Sol-P)], [NDFIP (%CP)], [ADFIP (%CP)], [CHO-A (%/hr)], [CHO-B1 (%/hr)], [CHO-B2 (%/hr)], [Protein-A (%/hr)], [Protein-B1 (%/hr)], [Protein-B2 (%/hr)], [Protein-B3 (%/hr)], [ID-CHO-A (%)], [ID-CHO-B1 (%)], [ID-CHO-B2 (%)], [ID-Protein-A (%)], [ID-Protein-B1 (%)], [ID-Protein-B2 (%)], [ID-Protein-B3 (%)], [ID-Fat (%)], [ID-Ash (%)], [Ca (%)], [P (%)]) VALUES
('Tropical Grass Hay, Late Cut', 1, 'Grass Forage', '1-91-001', 90, 100, 90, 72, 8, 6.5, 5, 1.8, 9, 98, 25, 90, 45, 12, 200, 18, 4, 10000, 120, 7, 0.1, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.35, 0.18),
('Tropical Legume, Fresh', 1, 'Legume Forage', '2-91-002', 60, 100, 25, 45, 14, 22, 8, 3.5, 9, 60, 30, 80, 25, 10, 250, 25, 6, 10000, 140, 8, 0.12, 100, 75, 20, 100, 100, 100, 80, 95, 50, 1.6, 0.25),
('Tree Legume Leaf Meal', 1, 'Protein Concentrate', '1-91-003', 180, 0, 90, 35, 15, 25, 10, 4, 9, 30, 28, 60, 30, 15, 250, 25, 5, 10000, 130, 6, 0.1, 100, 75, 20, 100, 100, 100, 70, 95, 50, 1.8, 0.22),
('Cassava Root Meal', 1, 'Energy Concentrate', '4-91-004', 150, 0, 88, 8, 3, 3, 85, 0.8, 4, 30, 40, 60, 10, 3, 300, 25, 5, 10000, 130, 6, 0.12, 100, 85, 20, 100, 100, 100, 80, 95, 50, 0.15, 0.1),
('Palm Kernel Cake', 1, 'By-Product Feed', '5-91-005', 140, 0, 90, 68, 12, 16, 5, 8, 4.5, 20, 15, 30, 50, 12, 200, 15, 4, 10000, 120, 6, 0.1, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.25, 0.6);
COMMIT;
