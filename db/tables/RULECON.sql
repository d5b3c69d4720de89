-- The conditions of a filing rule: CONDITION is Subject, Body, Sender, To, Cc or Priority; VALU
-- the text looked for (Low, Normal or High for Priority).
CREATE TABLE RULECON (
    RULEID    INTEGER NOT NULL,
    CONDITION VARCHAR(50),
    VALU      VARCHAR(1000)
);
CREATE INDEX RULECON_RULEID ON RULECON (RULEID);
