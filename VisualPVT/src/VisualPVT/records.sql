-- The update database's one table, one row per release. Updater reads the newest row (the
-- highest ID): its version in column 2 and its release notes, lines separated by "||", in
-- column 3. Each check adds one to Count of the row of the version that runs.
CREATE TABLE IF NOT EXISTS records (
    ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    Released DATE NULL,
    Version VARCHAR(32) NOT NULL,
    Notes TEXT NOT NULL,
    Count INT NOT NULL DEFAULT 0
);
