-- AccountNotes: the tables and columns that the library reads and writes (SQLite).
CREATE TABLE Panel (
    GUID TEXT PRIMARY KEY,
    PanelType INTEGER
);
CREATE TABLE PanelNotes (
    PanelGUID TEXT NOT NULL,
    NoteTypeID INTEGER NOT NULL,
    NoteHeader TEXT,
    Memo TEXT
);
