-- AI capture per document profile: which index property a prompt fills.
CREATE TABLE AICAPTURESETTINGS (
    PROFILEID  VARCHAR(10) NOT NULL,
    PROPERTYID VARCHAR(10),
    PROMPT     VARCHAR(1000)
);
