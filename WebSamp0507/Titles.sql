-- The Titles table that the book search reads (WebSamp0507a.aspx.vb builds its query).
CREATE TABLE Titles (
    ISBN        VARCHAR(20)  NOT NULL PRIMARY KEY,
    Title       VARCHAR(200) NOT NULL,
    Authors     VARCHAR(200),
    Translators VARCHAR(200),
    Supervisors VARCHAR(200),
    SalesDate   DATE,
    Price       NUMERIC(8),
    Pages       NUMERIC(6)
);
