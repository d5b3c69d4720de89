-- Per Outlook user, the newest received mail the filing rules have run over (its time and entry id),
-- so the next run starts after it.
CREATE TABLE OUTLOOKUSERMASTER (
    USERNAME     VARCHAR(255) NOT NULL PRIMARY KEY,
    OLMAXDATE    TIMESTAMP,
    OLMAXENTRYID VARCHAR(1000)
);
