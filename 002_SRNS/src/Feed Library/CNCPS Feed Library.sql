-- The main library: feeds of every category the Add Feeds dialog lists. The compositions are made
-- up for the program, not taken from any published feed table. A feed library of SRNS as plain
-- SQL text. install-feed-libraries.sh turns it into the SQLite file "CNCPS Feed Library.mdb" in
-- the Feed Library folder under the user's Documents, where the program's OLE DB stand-in
-- (stubs/OleDb.vb) opens it; FeedLibrary.table makes its table first.
BEGIN TRANSACTION;
-- Columns in order: name, read only, category, IFN, cost, forage, DM, NDF, lignin, CP, starch,
-- fat, ash, eNDF, Sol-P, NPN, NDFIP, ADFIP, CHO rates A B1 B2, protein rates A B1 B2 B3,
-- intestinal digestibilities CHO A B1 B2, protein A B1 B2 B3, fat, ash, Ca, P.
INSERT INTO FeedLibrary ([Feed Name], [Read Only], [Category], [IFN], [Cost ($/Ton)], [Forage (%DM)], [DM (%AF)], [NDF (%DM)], [Lignin (%NDF)], [CP (%DM)], [Starch (%NSC)], [Fat (%DM)], [Ash (%DM)], [eNDF (%NDF)], [Sol-P (%CP)], [NPN (%Sol-P)], [NDFIP (%CP)], [ADFIP (%CP)], [CHO-A (%/hr)], [CHO-B1 (%/hr)], [CHO-B2 (%/hr)], [Protein-A (%/hr)], [Protein-B1 (%/hr)], [Protein-B2 (%/hr)], [Protein-B3 (%/hr)], [ID-CHO-A (%)], [ID-CHO-B1 (%)], [ID-CHO-B2 (%)], [ID-Protein-A (%)], [ID-Protein-B1 (%)], [ID-Protein-B2 (%)], [ID-Protein-B3 (%)], [ID-Fat (%)], [ID-Ash (%)], [Ca (%)], [P (%)]) VALUES
('Grass Hay, Mid Maturity', 1, 'Grass Forage', '1-90-001', 140, 100, 88, 63, 7.5, 10.5, 6, 2.6, 7.8, 98, 32, 88, 38, 9, 250, 22, 5.5, 10000, 140, 9, 0.15, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.42, 0.24),
('Pasture Grass, Vegetative', 1, 'Grass Forage', '2-90-002', 40, 100, 22, 50, 4, 20, 8, 4, 10, 40, 38, 85, 22, 5, 300, 25, 8, 10000, 160, 11, 0.2, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.55, 0.38),
('Legume Hay, Early Bloom', 1, 'Legume Forage', '1-90-003', 190, 100, 90, 42, 16, 19.5, 10, 2.4, 9.5, 92, 35, 85, 18, 7.5, 280, 28, 6.5, 10000, 150, 10, 0.13, 100, 75, 20, 100, 100, 100, 80, 95, 50, 1.45, 0.28),
('Cereal Silage, Whole Plant', 1, 'Grain Type Forage', '3-90-004', 55, 100, 35, 44, 6.5, 8.2, 70, 3.1, 4.3, 80, 48, 92, 15, 7, 10, 30, 4.5, 10000, 130, 9, 0.12, 100, 80, 20, 100, 100, 100, 80, 95, 50, 0.26, 0.23),
('Cereal Grain, Ground', 1, 'Energy Concentrate', '4-90-005', 210, 0, 88, 10, 2.5, 9.2, 88, 4, 1.6, 40, 15, 70, 10, 2.5, 300, 18, 5, 10000, 135, 5, 0.12, 100, 90, 20, 100, 100, 100, 80, 95, 50, 0.04, 0.3),
('Oilseed Meal, Solvent Extracted', 1, 'Protein Concentrate', '5-90-006', 380, 0, 89, 14, 3, 49, 15, 1.6, 7, 25, 20, 12, 6, 1.5, 300, 30, 6, 10000, 230, 11, 0.2, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.35, 0.7),
('Cereal Bran', 1, 'By-Product Feed', '4-90-007', 160, 0, 89, 42, 9, 17, 60, 4.5, 6.5, 30, 30, 40, 20, 4, 250, 20, 7, 10000, 180, 8, 0.15, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.12, 1.1),
('Beet Pulp, Dried', 1, 'By-Product Feed', '4-90-008', 200, 0, 90, 45, 4, 9.5, 5, 1, 6.5, 33, 28, 50, 45, 8, 250, 30, 6, 10000, 150, 7, 0.12, 100, 75, 20, 100, 100, 100, 80, 95, 50, 0.8, 0.09),
('Sheep Pellet, 16% CP', 1, 'Commercial Feed', '4-90-009', 320, 0, 90, 25, 5, 16, 55, 3.5, 8, 20, 30, 50, 12, 4, 280, 25, 6, 10000, 170, 9, 0.15, 100, 80, 20, 100, 100, 100, 80, 95, 50, 1, 0.5),
('Limestone, Ground', 1, 'Mineral', '6-90-010', 90, 0, 99, 0, 0, 0, 0, 0, 100, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 50, 36, 0.02),
('Dicalcium Phosphate', 1, 'Mineral', '6-90-011', 650, 0, 97, 0, 0, 0, 0, 0, 100, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 50, 22, 18.5);
COMMIT;
