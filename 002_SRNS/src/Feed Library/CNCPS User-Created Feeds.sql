-- The user-created library: the table alone. Save Feed to Personal Library adds feeds to it. A
-- feed library of SRNS as plain SQL text. install-feed-libraries.sh turns it into the SQLite file
-- "CNCPS User-Created Feeds.mdb" in the Feed Library folder under the user's Documents, where the
-- program's OLE DB stand-in (stubs/OleDb.vb) opens it. Table FeedLibrary has the columns
-- frmAddFeeds.vb and frmSheep.5.vb read and write. [Read Only] is a yes/no column; every other
-- value after [IFN] is a number.
CREATE TABLE FeedLibrary (
    [Feed Name] TEXT,
    [Read Only] BIT,
    [Category] TEXT,
    [IFN] TEXT,
    [Cost ($/Ton)] REAL,
    [Forage (%DM)] REAL,
    [DM (%AF)] REAL,
    [NDF (%DM)] REAL,
    [Lignin (%NDF)] REAL,
    [CP (%DM)] REAL,
    [Starch (%NSC)] REAL,
    [Fat (%DM)] REAL,
    [Ash (%DM)] REAL,
    [eNDF (%NDF)] REAL,
    [Sol-P (%CP)] REAL,
    [NPN (%Sol-P)] REAL,
    [NDFIP (%CP)] REAL,
    [ADFIP (%CP)] REAL,
    [CHO-A (%/hr)] REAL,
    [CHO-B1 (%/hr)] REAL,
    [CHO-B2 (%/hr)] REAL,
    [Protein-A (%/hr)] REAL,
    [Protein-B1 (%/hr)] REAL,
    [Protein-B2 (%/hr)] REAL,
    [Protein-B3 (%/hr)] REAL,
    [ID-CHO-A (%)] REAL,
    [ID-CHO-B1 (%)] REAL,
    [ID-CHO-B2 (%)] REAL,
    [ID-Protein-A (%)] REAL,
    [ID-Protein-B1 (%)] REAL,
    [ID-Protein-B2 (%)] REAL,
    [ID-Protein-B3 (%)] REAL,
    [ID-Fat (%)] REAL,
    [ID-Ash (%)] REAL,
    [Ca (%)] REAL,
    [P (%)] REAL
);
