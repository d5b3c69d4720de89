-- The web addresses the portal is reached at; the default one is SERVERSETTINGS WEBHOST.
CREATE TABLE SITEURL (
    SITEURL VARCHAR(500) NOT NULL PRIMARY KEY
);
