-- The tests' MariaDB user: each test run creates and drops its own torrivex_test_* databases.
CREATE USER IF NOT EXISTS 'torrivex_test'@'localhost' IDENTIFIED BY 'torrivex_test';
CREATE USER IF NOT EXISTS 'torrivex_test'@'127.0.0.1' IDENTIFIED BY 'torrivex_test';
GRANT ALL PRIVILEGES ON `torrivex\_test\_%`.* TO 'torrivex_test'@'localhost';
GRANT ALL PRIVILEGES ON `torrivex\_test\_%`.* TO 'torrivex_test'@'127.0.0.1';
-- The program's SQL modes (as start.sh sets them): the code writes '' into numbers and NULL into TIMESTAMP columns.
SET GLOBAL sql_mode = 'NO_ENGINE_SUBSTITUTION';
SET GLOBAL explicit_defaults_for_timestamp = 0;
