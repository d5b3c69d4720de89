-- Index entries to remove: IDPATH is the stored path (id path) of a deleted file or folder whose
-- entry the indexing service takes out of the full-text index.
CREATE TABLE INDEX_DELETE (
    IDPATH VARCHAR(4000) NOT NULL
);
